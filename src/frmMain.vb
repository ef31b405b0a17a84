''' <summary>
''' The program's start and main window. It loads the messages, runs the trial check, and keeps the
''' game settings and the score that its dialogs change.
''' </summary>
Public Class frmMain

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Public Enum GameType
		NoTime
		Easy
		Medium
		Hard
	End Enum

	''' <summary>
	''' The program's folder, ending in a separator.
	''' </summary>
	Public Shared strAppDir As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location) & IO.Path.DirectorySeparatorChar
	Public Shared strAssemblyName As String = Reflection.Assembly.GetExecutingAssembly().GetName().Name

	Private Const RegPath As String = "SOFTWARE\Microsoft\Windows CE Services\sb"
	Private Const LanguageFile As String = "english.lng"

	' Start values lie within the dialogs' ranges: speed 0 to 10, balls and colours 4 to 8.
	Private m_GameSpeed As Integer = 1
	Private m_GameType As GameType = GameType.NoTime
	Private m_FieldSize As Integer = 4
	Private m_BallColors As Integer = 4
	Private m_Score As Integer = 0

	''' <summary>
	''' The program's start: it loads the messages, then opens the main window unless the trial
	''' check ends the run.
	''' </summary>
	Public Shared Sub Main()
		Local.GetMessagesFromFile(strAppDir & LanguageFile)

		Dim rm As New RegistrationManager(RegPath)
		If Not rm.IsR Then
			Dim frmT As New frmTrial
			' Every read of RunTimesLeft counts a run, so it is read once here.
			frmT.RunTimesLeft = rm.RunTimesLeft
			frmT.ShowDialog()
			If Not frmT.IsOK Then
				Return
			End If
			frmT = Nothing
		End If
		Application.Run(New frmMain)
	End Sub

	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		mnuGame.Text = Local.GetMessage(Local.Messages.msg_mnuGame)
		mnuGameNew.Text = Local.GetMessage(Local.Messages.msg_mnuGameNew)
		mnuGameSpeed.Text = Local.GetMessage(Local.Messages.msg_mnuGameSpeed)
		mnuGameExit.Text = Local.GetMessage(Local.Messages.msg_mnuGameExit)
		ShowScore()
	End Sub

	Private Sub ShowScore()
		lblScore.Text = Local.GetMessage(Local.Messages.msg_Score) & ":" & m_Score
	End Sub

	Private Sub mnuGameNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGameNew.Click
		Dim frmNG As New frmNewGame
		frmNG.GameSpeed = m_GameSpeed
		frmNG.GameType = m_GameType
		frmNG.FieldSize = m_FieldSize
		frmNG.BallColors = m_BallColors
		frmNG.ShowDialog()
		If Not frmNG.MeCancel Then
			m_GameSpeed = frmNG.GameSpeed
			m_GameType = frmNG.GameType
			m_FieldSize = frmNG.FieldSize
			m_BallColors = frmNG.BallColors
			m_Score = 0
			ShowScore()
		End If
		frmNG = Nothing
	End Sub

	Private Sub mnuGameSpeed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGameSpeed.Click
		Dim frmS As New frmSpeed
		frmS.GameSpeed = m_GameSpeed
		frmS.ShowDialog()
		m_GameSpeed = frmS.GameSpeed
		frmS = Nothing
	End Sub

	Private Sub mnuGameQuestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGameQuestion.Click
		Dim frmQ As New frmQuestion
		frmQ.ShowDialog()
		If frmQ.RightAnswer Then
			m_Score += 1
			ShowScore()
		End If
		frmQ = Nothing
	End Sub

	Private Sub mnuGameExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGameExit.Click
		Me.Close()
	End Sub
End Class
