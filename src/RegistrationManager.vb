' Manages a trial-run counter and a device-bound registration key, both kept as string values
' under the registry path given to the constructor. The run count is hidden at two fixed digit
' positions among random digits. Each read lowers it by one and writes it back. The key is derived
' from the device ID that KernelIoControl returns: part of the ID is reversed, its bytes are
' shifted according to frmMain.strAssemblyName, it is hashed with MD5 and trimmed, then compared
' with the stored "r" value.
Imports System.Text

Public Class RegistrationManager

	Private Const ERROR_NOT_SUPPORTED As Integer = 50
	Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122

	Declare Ansi Function KernelIoControl Lib "CoreDll.dll" ( _
											ByVal dwIoControlCode As Integer, _
											ByVal lpInBuf As IntPtr, _
											ByVal nInBufSize As Integer, _
											ByVal lpOutBuf As Byte(), _
											ByVal nOutBufSize As Integer, _
											ByRef lpBytesReturned As Integer) As Boolean

	Private Shared METHOD_BUFFERED As Integer = 0
	Private Shared FILE_ANY_ACCESS As Integer = 0
	Private Shared FILE_DEVICE_HAL As Integer = &H101

	''' <summary>
	''' 65536 * &amp;H101 Or 0 Or 84 Or 0 evaluates to &amp;H01010054.
	''' </summary>
	Private Shared IOCTL_HAL_GET_DEVICEID As Integer = (65536 * FILE_DEVICE_HAL) Or (16384 * FILE_ANY_ACCESS) Or 84 Or METHOD_BUFFERED

	Private m_regPath As String
	Public Sub New(ByVal RegPath As String)
		m_regPath = RegPath
	End Sub
	
	''' <summary>
	''' Each read queries the registry and recomputes the key; nothing is cached.
	''' </summary>
	Friend ReadOnly Property IsR() As Boolean
		Get
			Return CheckIfRegistered()
		End Get
	End Property
	''' <summary>
	''' Each read consumes a run, because GetRunTimesLeft saves the count minus one before returning
	''' the unreduced value.
	''' </summary>
	Friend ReadOnly Property RunTimesLeft() As Integer
		Get
			Return GetRunTimesLeft()
		End Get
	End Property
	Friend Shared ReadOnly Property UniqueID() As String
		Get
			Return GetUniqueID()
		End Get
	End Property

	Private Function CheckIfRegistered() As Boolean
		Dim rgstr As New Registry
		Dim strRegisteredValue As String = rgstr.QueryStringValue(&H80000002, m_regPath, "r")
		rgstr = Nothing

		If strRegisteredValue Is Nothing OrElse strRegisteredValue = "" Then
			Return False
		Else
			Return CheckRValidity(strRegisteredValue)
		End If
	End Function
	Private Function GetRunTimesLeft() As Integer
		Dim rgstr As New Registry
		Dim strRT As String = rgstr.QueryStringValue(&H80000002, m_regPath, "s")
		rgstr = Nothing


		' A missing value compares equal to "" in Visual Basic, so it also yields 0.
		If strRT = "" Then
			Return 0
		ElseIf Not (Char.IsNumber(strRT, 2) And Char.IsNumber(strRT, 4)) Then
			Return 0
		Else
			' The tens digit sits at index 4 and the units digit at index 2; for "5362" & "04817",
			' "0" & "6" gives 6. Values above 20 count as 0.
			Dim iRunTimesLeft As Integer = Convert.ToInt32(strRT.Substring(4, 1) + strRT.Substring(2, 1))
			If iRunTimesLeft < 0 Or iRunTimesLeft > 20 Then
				Return 0
			Else
				SaveRunTimesLeft(iRunTimesLeft - 1)
				Return iRunTimesLeft
			End If
		End If
	End Function
	Private Sub SaveRunTimesLeft(ByVal reducedRunTimesLeft As Integer)
		Dim rand As New Random(Environment.TickCount)
		Dim RemainMessage As String
		Dim RemainedRuns As String
		RemainMessage = reducedRunTimesLeft.ToString("00")
		' Random.Next excludes its upper bound, so the layout is two random digits (10–98), the
		' units digit, one random digit (1–8), the tens digit, then four random digits. A count of
		' -1 formats as "-01", which puts "-" at index 4, so the next read returns 0.
		RemainedRuns = rand.Next(10, 99).ToString
		RemainedRuns = RemainedRuns & RemainMessage.Substring(1, 1)
		RemainedRuns = RemainedRuns & rand.Next(1, 9).ToString
		RemainedRuns = RemainedRuns & RemainMessage.Substring(0, 1)
		RemainedRuns = RemainedRuns & rand.Next(1000, 9999).ToString

		Dim rgstr As New Registry
		rgstr.SetKeyValue(&H80000002, m_regPath, "s", RemainedRuns, 1)
		rgstr = Nothing
	End Sub
	''' <summary>
	''' The device ID needs at least 36 characters. The format in GetDeviceID fills the first 24, so
	''' characters 24 to 35 are the hex of the first 6 bytes of the second ID part. The 32-character
	''' digest keeps characters 0–9 and 22–31, and this 20-character key is compared
	''' case-insensitively.
	''' </summary>
	Friend Shared Function CheckRValidity(ByVal r As String) As Boolean
		Dim strDeviceID As String = GetDeviceID()
		Dim UniqueCustID As String = strDeviceID.Substring(24, 12)

		UniqueCustID = EncryptString(UniqueCustID)

		UniqueCustID = MDString(UniqueCustID)

		UniqueCustID = UniqueCustID.Substring(0, 10) + UniqueCustID.Substring(22, 10)

		If LCase(UniqueCustID) = LCase(r) Then
			Return True
		Else
			Return False
		End If
	End Function
	Private Shared Function GetUniqueID() As String
		Dim strDeviceID As String = GetDeviceID()
		Dim UniqueCustID As String = strDeviceID.Substring(24, 12)
		UniqueCustID = EncryptString(UniqueCustID)
		Return UniqueCustID
	End Function
	Private Shared Function EncryptString(ByVal strData As String) As String
		Dim strRev As String
		strRev = strData
		' Each half is reversed in place: "ABCDEF123456" becomes "FEDCBA654321". With an odd
		' length, the last character is dropped.
		strRev = Rev(strRev.Substring(0, strRev.Length \ 2)) + Rev(strRev.Substring(strRev.Length \ 2, strRev.Length \ 2))

		Dim strEncrypted As String
		Dim asciiEncoding As Encoding
		Dim b() As Byte
		Dim b1() As Byte
		Dim names As String
		Dim temp As String = ""
		Dim i As Integer
		asciiEncoding = System.Text.Encoding.ASCII
		b = asciiEncoding.GetBytes(strRev)
		names = frmMain.strAssemblyName
		b1 = asciiEncoding.GetBytes(names)
		Dim j As Integer = 0
		For i = 0 To strRev.Length - 1
			' Bytes of strAssemblyName are cycled with j. Wherever that byte is even, the data
			' byte at the same position is raised by one, so "F" becomes "G" and "9" becomes ":".
			If b1(j) Mod 2 = 0 Then
				b(i) = Convert.ToByte(Convert.ToInt32(b(i).ToString) + 1)
			End If
			j += 1
			If j = names.Length Then
				j = 0
			End If
		Next i
		temp = New String(asciiEncoding.GetChars(b))
		strEncrypted = temp
		Return strEncrypted
	End Function
	Private Shared Function Rev(ByVal s As String) As String
		Dim tmp As String = ""
		Dim ar() As Char = s.ToCharArray
		Dim i As Integer
		For i = s.Length - 1 To 0 Step -1
			tmp = tmp + ar(i)
		Next i
		Return tmp
	End Function
	Private Shared Function MDString(ByVal s As String) As String
		Dim md As New MD5
		Dim s2 As String = md.HashString(s)
		Return s2
	End Function
	Private Shared Function GetDeviceID() As String

		' Buffer to write the device id into
		Dim buff(256) As Byte
		Dim result As Boolean
		Dim bytesReturned, felId, preId, felLength As Integer

		' Request the device id from the HAL
		result = KernelIoControl(IOCTL_HAL_GET_DEVICEID, IntPtr.Zero, _
		  0, buff, buff.Length, bytesReturned)

		If Not result Then
			Return ""
		End If

		' The Int32 values at bytes 4, 12 and 16 of the returned buffer are used as an offset, a
		' second offset and a length within the same buffer.
		felId = BitConverter.ToInt32(buff, 4)
		preId = BitConverter.ToInt32(buff, 12)
		felLength = BitConverter.ToInt32(buff, 16)

		Dim sb As New StringBuilder
		' The first part is formatted as 8-4-4-4 hex groups with a trailing dash, which is 24
		' characters. The second part is appended as two hex digits per byte.
		sb.Append(String.Format( _
		  "{0:X8}-{1:X4}-{2:X4}-{3:X4}-", _
		  BitConverter.ToInt32(buff, felId), _
		  BitConverter.ToInt16(buff, felId + 4), _
		  BitConverter.ToInt16(buff, felId + 6), _
		  BitConverter.ToInt16(buff, felId + 8)))
		Dim i As Integer
		For i = preId To preId + felLength - 1
			sb.Append(String.Format("{0:X2}", buff(i)))
		Next i
		Return sb.ToString
	End Function
End Class
