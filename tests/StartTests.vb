''' <summary>
''' Runs the real start through frmMain.Main, with a TrialCount fixing the stored runs and a
''' UiScript acting on each form. With three runs, OK opens the main window. With none, OK is hidden
''' and closing the trial ends the start. The menu dialogs change the score and settings that the
''' next dialog shows.
''' </summary>
Public Class StartTests

	' A stored count of 3: "53", units 3, "4", tens 0, "1234".
	Private Const ThreeRuns As String = "533401234"

	''' <summary>
	''' The button that shows the ending frmQuestion counts as right for the saying on screen.
	''' </summary>
	Friend Shared Function RightButton(ByVal q As frmQuestion) As Button
		Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
		' The current question index and the question table are non-public instance fields, so
		' reflection reads them.
		Dim cur As Integer = CInt(GetType(frmQuestion).GetField("m_curQuestion", flags).GetValue(q))
		Dim entry As Object = CType(GetType(frmQuestion).GetField("Questions", flags).GetValue(q), Array).GetValue(cur)
		' The entry's theAnswer field holds the right ending; the button showing that text is
		' returned, or Nothing when none matches.
		Dim right As String = CStr(entry.GetType.GetField("theAnswer").GetValue(entry))
		Return Array.Find(New Button() {q.cmdAnswer1, q.cmdAnswer2, q.cmdAnswer3, q.cmdAnswer4}, Function(b) b.Text = right)
	End Function

	<Fact>
	Public Sub WithRunsLeft_TrialOkOpensMainWindow()
		Using New TrialCount(ThreeRuns)
			Dim shown As Boolean = False
			Dim script As New UiScript
			script.When("frmTrial", Sub(f)
										Dim t As frmTrial = CType(f, frmTrial)
										Assert.Equal("3", t.lblRunTimesLeft.Text)
										' A label lower than a line of its font shows no text under Mono.
										Assert.InRange(t.lblRunTimesLeft.Font.Height, 1, t.lblRunTimesLeft.Height)
										t.cmdOK.PerformClick()
									End Sub)
			script.When("frmMain", Sub(f)
									   shown = True
									   Assert.Equal("Score:0", CType(f, frmMain).lblScore.Text)
									   CType(f, frmMain).mnuGameExit.PerformClick()
								   End Sub)
			' Main runs on this thread, so Run returns only after the exit menu closes the main
			' window and Application.Run ends.
			script.Run(AddressOf frmMain.Main)
			Assert.True(shown)
		End Using
	End Sub

	<Fact>
	Public Sub WithNoRunsLeft_OkIsHiddenAndClosingEndsTheStart()
		Using New TrialCount(Nothing)
			Dim script As New UiScript
			script.When("frmTrial", Sub(f)
										Assert.False(CType(f, frmTrial).cmdOK.Visible)
										Assert.Equal("0", CType(f, frmTrial).lblRunTimesLeft.Text)
										f.Close()
									End Sub)
			' Main returns only when no main window opened: an open one would stay until the deadline.
			script.Run(AddressOf frmMain.Main)
		End Using
	End Sub

	<Fact>
	Public Sub MainMenu_KeepsWhatTheDialogsReturn()
		Using New TrialCount(ThreeRuns)
			Dim script As New UiScript
			script.When("frmTrial", Sub(f) CType(f, frmTrial).cmdOK.PerformClick())
			script.When("frmMain", Sub(f)
									   Dim m As frmMain = CType(f, frmMain)
									   ' A right answer raises the score from 0 to 1, and an
									   ' accepted new game resets it to 0.
									   m.mnuGameQuestion.PerformClick()
									   Assert.Equal("Score:1", m.lblScore.Text)
									   m.mnuGameNew.PerformClick()
									   Assert.Equal("Score:0", m.lblScore.Text)
									   m.mnuGameSpeed.PerformClick()
									   m.mnuGameNew.PerformClick()
									   m.mnuGameExit.PerformClick()
								   End Sub)
			' Steps are taken in the order added, each waiting for a visible form of its type, so
			' the two frmNewGame steps meet the first and second openings in turn.
			script.When("frmQuestion", Sub(f) RightButton(CType(f, frmQuestion)).PerformClick())
			script.When("frmNewGame", Sub(f)
										  Dim ng As frmNewGame = CType(f, frmNewGame)
										  ng.rbtHard.Checked = True
										  ng.udBalls.Value = 7
										  ng.udColors.Value = 5
										  ng.trkBar.Value = 6
										  ng.cmdOK.PerformClick()
									  End Sub)
			script.When("frmSpeed", Sub(f)
										Dim s As frmSpeed = CType(f, frmSpeed)
										' 6 is the speed the first new-game dialog returned, so
										' frmSpeed opens on the kept value.
										Assert.Equal(6, s.trkBar.Value)
										s.trkBar.Value = 9
										s.cmdOK.PerformClick()
									End Sub)
			script.When("frmNewGame", Sub(f)
										  Dim ng As frmNewGame = CType(f, frmNewGame)
										  Assert.True(ng.rbtHard.Checked)
										  Assert.Equal(7D, ng.udBalls.Value)
										  Assert.Equal(5D, ng.udColors.Value)
										  ' 9 comes from frmSpeed, while the type, balls and
										  ' colours come from the first new-game dialog.
										  Assert.Equal(9, ng.trkBar.Value)
										  ng.cmdCancel.PerformClick()
									  End Sub)
			script.Run(AddressOf frmMain.Main)
		End Using
	End Sub
End Class
