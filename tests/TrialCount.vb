''' <summary>
''' Puts a stored run count (value "s") under the program's key for one test, and puts back what
''' was there before on Dispose.
''' </summary>
Friend Class TrialCount
	Implements IDisposable

	Friend Const Key As String = "SOFTWARE\Microsoft\Windows CE Services\sb"
	' The outermost key on the path that is not there yet, or Nothing when the whole path is.
	Private ReadOnly m_firstNewKey As String = FirstNewKey()
	Private ReadOnly m_old As String = Stored()

	''' <summary>
	''' Nothing leaves no count, as on a fresh machine.
	''' </summary>
	Friend Sub New(ByVal value As String)
		Dim k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Key)
		If value Is Nothing Then
			k.DeleteValue("s", False)
		Else
			k.SetValue("s", value)
		End If
		k.Close()
	End Sub

	Friend Shared Function Stored(Optional ByVal valueName As String = "s") As String
		Return New Registry().QueryStringValue(Registry.tagRegistryRootKeys.HkeyLocalMachine, Key, valueName)
	End Function

	Private Shared Function FirstNewKey() As String
		Dim parts() As String = Key.Split("\"c)
		For i As Integer = 1 To parts.Length
			Dim path As String = String.Join("\", parts, 0, i)
			If Microsoft.Win32.Registry.LocalMachine.OpenSubKey(path) Is Nothing Then
				Return path
			End If
		Next
		Return Nothing
	End Function

	Public Sub Dispose() Implements IDisposable.Dispose
		If m_firstNewKey IsNot Nothing Then
			Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(m_firstNewKey, False)
		ElseIf m_old Is Nothing Then
			Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key, True).DeleteValue("s", False)
		Else
			Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Key, True).SetValue("s", m_old)
		End If
	End Sub
End Class
