''' <summary>
''' Checks the settings and quiz dialogs on their own, outside the start: values set before Show
''' appear in the controls, OK hands back what the controls hold, Cancel sets MeCancel, and only the
''' right answer sets RightAnswer.
''' </summary>
Public Class DialogTests

	<Fact>
	Public Sub NewGame_OkReturnsTheChosenValuesAndCancelSetsMeCancel()
		Dim ng As New frmNewGame
		ng.GameSpeed = 2
		ng.GameType = frmMain.GameType.Easy
		ng.FieldSize = 4
		ng.BallColors = 4
		ng.Show()
		Assert.True(ng.rbtEasy.Checked)
		ng.rbtMedium.Checked = True
		ng.udBalls.Value = 8
		ng.udColors.Value = 6
		ng.trkBar.Value = 10
		ng.cmdOK.PerformClick()
		Assert.False(ng.MeCancel)
		Assert.Equal(frmMain.GameType.Medium, ng.GameType)
		Assert.Equal(8, ng.FieldSize)
		Assert.Equal(6, ng.BallColors)
		Assert.Equal(10, ng.GameSpeed)

		Dim cancelled As New frmNewGame
		cancelled.FieldSize = 4
		cancelled.BallColors = 4
		cancelled.Show()
		cancelled.cmdCancel.PerformClick()
		Assert.True(cancelled.MeCancel)
	End Sub

	<Fact>
	Public Sub Speed_OkReturnsTheTrackBarValue()
		Dim s As New frmSpeed
		s.GameSpeed = 3
		s.Show()
		Assert.Equal(3, s.trkBar.Value)
		s.trkBar.Value = 7
		' The label follows the track bar at once, ending in a colon and the new value.
		Assert.EndsWith(":7", s.lblGameSpeed.Text)
		s.cmdOK.PerformClick()
		Assert.Equal(7, s.GameSpeed)
	End Sub

	<Fact>
	Public Sub Quiz_OnlyTheRightEndingIsRight()
		Dim right As New frmQuestion
		right.Show()
		StartTests.RightButton(right).PerformClick()
		Assert.True(right.RightAnswer)

		Dim wrong As New frmQuestion
		wrong.Show()
		Dim rightButton As Button = StartTests.RightButton(wrong)
		' Any button whose text differs from the right ending is a wrong answer; Array.Find takes
		' the first such in button order.
		Array.Find(New Button() {wrong.cmdAnswer1, wrong.cmdAnswer2, wrong.cmdAnswer3, wrong.cmdAnswer4}, Function(b) b.Text <> rightButton.Text).PerformClick()
		Assert.False(wrong.RightAnswer)
	End Sub
End Class
