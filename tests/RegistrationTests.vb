''' <summary>
''' Tests the trial and registration code against the real HKEY_LOCAL_MACHINE key, with a TrialCount
''' around each test that touches the stored count so the earlier value is put back.
''' </summary>
Public Class RegistrationTests

	<Fact>
	Public Sub RunTimesLeft_CountsDownOnEachRead()
		' 3 runs: "53", units 3, "4", tens 0, "1234".
		Using New TrialCount("533401234")
			Dim rm As New RegistrationManager(TrialCount.Key)
			Assert.Equal(3, rm.RunTimesLeft)
			Assert.Equal(2, rm.RunTimesLeft)
			Assert.Equal(1, rm.RunTimesLeft)
			Assert.Equal(0, rm.RunTimesLeft)
			' At zero the count stays at zero rather than going negative.
			Assert.Equal(0, rm.RunTimesLeft)
		End Using
	End Sub

	<Fact>
	Public Sub RunTimesLeft_IsZeroForAMalformedOrOutOfRangeValue()
		' Letters where the digits belong, then 29 runs, above the 20 allowed.
		For Each stored As String In New String() {"53x4y1234", "539421234"}
			Using New TrialCount(stored)
				Assert.Equal(0, New RegistrationManager(TrialCount.Key).RunTimesLeft)
				' A bad value reads as zero runs and is left in the registry unchanged.
				Assert.Equal(stored, TrialCount.Stored())
			End Using
		Next
	End Sub

	<Fact>
	Public Sub Md5_HashStringGivesTheKnownDigest()
		' This is the standard MD5 test digest of "abc", in uppercase hexadecimal.
		Assert.Equal("900150983CD24FB0D6963F7D28E17F72", New MD5().HashString("abc"))
	End Sub

	<Fact>
	Public Sub RegistrationDialog_ShowsTheUniqueId()
		Dim r As New frmR
		r.Show()
		Assert.Equal(12, r.lblUniqueValue.Text.Length)
		Assert.Equal(RegistrationManager.UniqueID, r.lblUniqueValue.Text)
		r.Close()
	End Sub

	<Fact>
	Public Sub WrongSerial_IsRefusedAndEndsTheStart()
		Using New TrialCount(Nothing)
			Dim r As frmR = Nothing
			Dim script As New UiScript
			' The script goes from the trial dialog to registration, enters a serial that must be
			' refused, and presses OK.
			script.When("frmTrial", Sub(f) CType(f, frmTrial).cmdRegistration.PerformClick())
			script.When("frmR", Sub(f)
									r = CType(f, frmR)
									r.txtSerial.Text = "0123456789abcdef0123"
									r.cmdOK.PerformClick()
								End Sub)
			' Under Mono a message box is a form of type MessageBoxForm; this step closes the one
			' that follows OK.
			script.When("MessageBoxForm", Sub(f) f.Close())
			script.Run(AddressOf frmMain.Main)
			Assert.False(r.IsR)
			' A refused serial stores no value named "r" under the program's key.
			Assert.Null(TrialCount.Stored("r"))
		End Using
	End Sub

	<Fact>
	Public Sub HowToRegister_StartsTheBrowserOnThePage()
		' A browser that writes down the argument it was given.
		Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
		Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
		Directory.CreateDirectory(dir)
		Try
			' The script, found first on PATH as iexplore.exe, writes its first argument to
			' arg.tmp and then renames it, so arg appears only when complete.
			File.WriteAllText(Path.Combine(dir, "iexplore.exe"), "#!/bin/sh" & vbLf & "printf %s ""$1"" > """ & dir & "/arg.tmp"" && mv """ & dir & "/arg.tmp"" """ & dir & "/arg""" & vbLf)
			Process.Start("chmod", "+x " & Path.Combine(dir, "iexplore.exe")).WaitForExit()
			Environment.SetEnvironmentVariable("PATH", dir & ":" & oldPath)
			Dim r As New frmR
			r.Show()
			r.cmdHowTo.PerformClick()
			r.Close()
			Dim arg As String = Path.Combine(dir, "arg")
			Dim deadline As Date = Now.AddSeconds(10)
			' The test polls every 50 ms, for at most 10 seconds, for the script's output.
			Do Until File.Exists(arg) OrElse Now > deadline
				Threading.Thread.Sleep(50)
			Loop
			Dim page As String = File.ReadAllText(arg)
			Assert.Equal("howtoreg.htm", Path.GetFileName(page))
			Assert.True(File.Exists(page))
		Finally
			Environment.SetEnvironmentVariable("PATH", oldPath)
			Directory.Delete(dir, True)
		End Try
	End Sub
End Class
