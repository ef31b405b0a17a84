' Loads interface strings from a text file into a fixed 100-slot array and returns them by enum
' index. GetMessagesFromFile must run before any GetMessage call. It first reads the file's first
' line through GetCodePage and uses it as the encoding name, then stores every line, that first
' one included. Slot 0 therefore holds the encoding line, and the enum, which starts at 1, indexes
' the messages.
Imports System.Text

Module Local
	Friend langArray(99) As String
	Friend Enum Messages
		msg_mnuGame = 1
		msg_mnuGameNew
		msg_mnuGameExit
		msg_mnuGameSpeed
		msg_mnuGameSound
		msg_mnuGameLanguage
		msg_mnuHelp
		msg_mnuHelpAbout
		msg_mnuHelpContents
		msg_mnuGamePause
		msg_Score
		msg_Bombs
		msg_Time
		msg_LevelNoTime
		msg_LevelEasy
		msg_LevelMedium
		msg_LevelHard
		msg_Balls
		msg_Colors
		msg_OK
		msg_Cancel
		msg_Version
		msg_DesignedBy
		msg_Registration
		msg_HowToRegister
	End Enum
	Friend Function GetMessage(ByVal index As [Messages]) As String
		Return langArray(index)
	End Function

	Friend Sub GetMessagesFromFile(ByVal fName As String)
		Dim strTemp As String
		Dim strCodePage As String
		Dim encodingValue As Encoding
		Dim i As Integer = 0
		strCodePage = GetCodePage(fName)
		encodingValue = Encoding.GetEncoding(strCodePage)
		Dim st As New System.IO.StreamReader(fName, encodingValue)
		strTemp = st.ReadLine
		' Visual Basic treats a string equal to Nothing as equal to "", so reading stops at the
		' first blank line as well as at end of file; a file of more than 100 lines runs past
		' langArray.
		Do While (strTemp <> Nothing)
			langArray(i) = strTemp
			i += 1
			strTemp = st.ReadLine()
		Loop
		st.Close()
	End Sub

	Friend Function GetCodePage(ByVal fName As String) As String
		Dim fHandle As System.IO.StreamReader
		Dim cp As String

		Try
			fHandle = New System.IO.StreamReader(fName)
			cp = fHandle.ReadLine
			fHandle.Close()
			Return cp
		Catch e As Exception
			Throw New Exception("The file could not be read. " + e.Message)
		End Try
	End Function
End Module
