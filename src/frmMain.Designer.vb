Partial Class frmMain
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
	Friend WithEvents mnuGame As System.Windows.Forms.MenuItem
	Friend WithEvents mnuGameNew As System.Windows.Forms.MenuItem
	Friend WithEvents mnuGameSpeed As System.Windows.Forms.MenuItem
	Friend WithEvents mnuGameQuestion As System.Windows.Forms.MenuItem
	Friend WithEvents mnuGameExit As System.Windows.Forms.MenuItem
	Friend WithEvents lblScore As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.mnuMain = New System.Windows.Forms.MainMenu
		Me.mnuGame = New System.Windows.Forms.MenuItem
		Me.mnuGameNew = New System.Windows.Forms.MenuItem
		Me.mnuGameSpeed = New System.Windows.Forms.MenuItem
		Me.mnuGameQuestion = New System.Windows.Forms.MenuItem
		Me.mnuGameExit = New System.Windows.Forms.MenuItem
		Me.lblScore = New System.Windows.Forms.Label
		'
		'mnuMain
		'
		Me.mnuMain.MenuItems.Add(Me.mnuGame)
		'
		'mnuGame
		'
		Me.mnuGame.MenuItems.Add(Me.mnuGameNew)
		Me.mnuGame.MenuItems.Add(Me.mnuGameSpeed)
		Me.mnuGame.MenuItems.Add(Me.mnuGameQuestion)
		Me.mnuGame.MenuItems.Add(Me.mnuGameExit)
		Me.mnuGame.Text = "Game"
		'
		'mnuGameNew
		'
		Me.mnuGameNew.Text = "New Game"
		'
		'mnuGameSpeed
		'
		Me.mnuGameSpeed.Text = "Game Speed"
		'
		'mnuGameQuestion
		'
		Me.mnuGameQuestion.Text = "Угадайка"
		'
		'mnuGameExit
		'
		Me.mnuGameExit.Text = "Exit"
		'
		'lblScore
		'
		Me.lblScore.Location = New System.Drawing.Point(8, 8)
		Me.lblScore.Size = New System.Drawing.Size(224, 20)
		Me.lblScore.Text = "Score:0"
		'
		'frmMain
		'
		Me.Controls.Add(Me.lblScore)
		Me.Menu = Me.mnuMain
		Me.Text = "SlyBalls"

	End Sub

End Class
