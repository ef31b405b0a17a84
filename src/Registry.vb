Imports Microsoft.Win32

''' <summary>
''' Reads and writes registry keys and values on the framework's registry classes. A root is the
''' Win32 HKEY value, so &amp;H80000002 is HKEY_LOCAL_MACHINE.
''' </summary>
Public Class Registry

	Public Enum tagRegistryRootKeys
		HkeyLocalMachine = &H80000002
	End Enum

	Private Function OpenRoot(ByVal root As tagRegistryRootKeys) As RegistryKey
		Return RegistryKey.OpenBaseKey(CType(root, RegistryHive), RegistryView.Default)
	End Function

	Public Function CreateNewKey(ByVal root As tagRegistryRootKeys, ByVal key As String) As Boolean
		Dim k As RegistryKey = OpenRoot(root).CreateSubKey(key)
		k.Close()
		Return True
	End Function

	''' <summary>
	''' type is the Win32 value type, 1 (REG_SZ) for a string. False when the key does not exist.
	''' </summary>
	Public Function SetKeyValue(ByVal root As tagRegistryRootKeys, ByVal key As String, ByVal valueName As String, ByVal value As Object, ByVal type As Integer) As Boolean
		Dim k As RegistryKey = OpenRoot(root).OpenSubKey(key, True)
		If k Is Nothing Then
			Return False
		End If
		k.SetValue(valueName, value, CType(type, RegistryValueKind))
		k.Close()
		Return True
	End Function

	''' <summary>
	''' Nothing when the key or the value is missing.
	''' </summary>
	Public Function QueryStringValue(ByVal root As tagRegistryRootKeys, ByVal key As String, ByVal valueName As String) As String
		Dim k As RegistryKey = OpenRoot(root).OpenSubKey(key)
		If k Is Nothing Then
			Return Nothing
		End If
		Dim value As Object = k.GetValue(valueName)
		k.Close()
		If value Is Nothing Then
			Return Nothing
		End If
		Return value.ToString
	End Function
End Class
