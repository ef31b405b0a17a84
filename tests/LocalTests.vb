''' <summary>
''' Checks message-file loading: the first line names the encoding of the rest, and the shipped
''' English file fills every message.
''' </summary>
Public Class LocalTests

	<Fact>
	Public Sub TheFirstLineNamesTheEncodingOfTheFile()
		Dim path As String = IO.Path.GetTempFileName()
		Try
			' The file is written in code page 1251, so it reads correctly only by the named
			' encoding; the second and third lines become msg_mnuGame and msg_mnuGameNew.
			File.WriteAllText(path, "windows-1251" & vbCrLf & "Игра" & vbCrLf & "Новая игра" & vbCrLf, Text.Encoding.GetEncoding(1251))
			Local.GetMessagesFromFile(path)
			Assert.Equal("Игра", Local.GetMessage(Local.Messages.msg_mnuGame))
			Assert.Equal("Новая игра", Local.GetMessage(Local.Messages.msg_mnuGameNew))
		Finally
			File.Delete(path)
		End Try
	End Sub

	<Fact>
	Public Sub TheShippedFileGivesEveryMessage()
		Local.GetMessagesFromFile(frmMain.strAppDir & "english.lng")
		For Each m As Local.Messages In [Enum].GetValues(GetType(Local.Messages))
			Assert.False(String.IsNullOrEmpty(Local.GetMessage(m)), m.ToString)
		Next
	End Sub
End Class
