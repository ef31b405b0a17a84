Partial Class frmNewGame
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents panPanel2 As System.Windows.Forms.Panel
    Friend WithEvents udColors As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblColors As System.Windows.Forms.Label
    Friend WithEvents lblBalls As System.Windows.Forms.Label
    Friend WithEvents udBalls As System.Windows.Forms.NumericUpDown
    Friend WithEvents panPanel1 As System.Windows.Forms.Panel
    Friend WithEvents rbtMedium As System.Windows.Forms.RadioButton
    Friend WithEvents rbtHard As System.Windows.Forms.RadioButton
    Friend WithEvents rbtEasy As System.Windows.Forms.RadioButton
    Friend WithEvents rbtNoTime As System.Windows.Forms.RadioButton
    Friend WithEvents trkBar As System.Windows.Forms.TrackBar
    Friend WithEvents lblGameSpeed As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.panPanel2 = New System.Windows.Forms.Panel
        Me.udColors = New System.Windows.Forms.NumericUpDown
        Me.lblColors = New System.Windows.Forms.Label
        Me.lblBalls = New System.Windows.Forms.Label
        Me.udBalls = New System.Windows.Forms.NumericUpDown
        Me.panPanel1 = New System.Windows.Forms.Panel
        Me.rbtMedium = New System.Windows.Forms.RadioButton
        Me.rbtHard = New System.Windows.Forms.RadioButton
        Me.rbtEasy = New System.Windows.Forms.RadioButton
        Me.rbtNoTime = New System.Windows.Forms.RadioButton
        Me.trkBar = New System.Windows.Forms.TrackBar
        Me.lblGameSpeed = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        '
        'panPanel2
        '
        Me.panPanel2.Controls.Add(Me.udColors)
        Me.panPanel2.Controls.Add(Me.lblColors)
        Me.panPanel2.Controls.Add(Me.lblBalls)
        Me.panPanel2.Controls.Add(Me.udBalls)
        Me.panPanel2.Location = New System.Drawing.Point(120, 8)
        Me.panPanel2.Size = New System.Drawing.Size(120, 136)
        '
        'udColors
        '
        Me.udColors.Location = New System.Drawing.Point(69, 76)
        Me.udColors.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.udColors.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.udColors.Size = New System.Drawing.Size(40, 20)
        Me.udColors.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'lblColors
        '
        Me.lblColors.Location = New System.Drawing.Point(8, 77)
        Me.lblColors.Size = New System.Drawing.Size(56, 20)
        Me.lblColors.Text = "Colors:"
        '
        'lblBalls
        '
        Me.lblBalls.Location = New System.Drawing.Point(8, 37)
        Me.lblBalls.Size = New System.Drawing.Size(56, 20)
        Me.lblBalls.Text = "Balls:"
        '
        'udBalls
        '
        Me.udBalls.Location = New System.Drawing.Point(69, 36)
        Me.udBalls.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.udBalls.Minimum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.udBalls.Size = New System.Drawing.Size(40, 20)
        Me.udBalls.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'panPanel1
        '
        Me.panPanel1.Controls.Add(Me.rbtMedium)
        Me.panPanel1.Controls.Add(Me.rbtHard)
        Me.panPanel1.Controls.Add(Me.rbtEasy)
        Me.panPanel1.Controls.Add(Me.rbtNoTime)
        Me.panPanel1.Location = New System.Drawing.Point(8, 8)
        Me.panPanel1.Size = New System.Drawing.Size(112, 136)
        '
        'rbtMedium
        '
        Me.rbtMedium.Location = New System.Drawing.Point(8, 72)
        Me.rbtMedium.Size = New System.Drawing.Size(104, 24)
        Me.rbtMedium.Text = "Medium"
        '
        'rbtHard
        '
        Me.rbtHard.Location = New System.Drawing.Point(8, 104)
        Me.rbtHard.Size = New System.Drawing.Size(104, 24)
        Me.rbtHard.Text = "Hard"
        '
        'rbtEasy
        '
        Me.rbtEasy.Location = New System.Drawing.Point(8, 40)
        Me.rbtEasy.Size = New System.Drawing.Size(104, 24)
        Me.rbtEasy.Text = "Easy"
        '
        'rbtNoTime
        '
        Me.rbtNoTime.Checked = True
        Me.rbtNoTime.Location = New System.Drawing.Point(8, 8)
        Me.rbtNoTime.Size = New System.Drawing.Size(104, 24)
        Me.rbtNoTime.Text = "No time"
        '
        'trkBar
        '
        Me.trkBar.LargeChange = 3
        Me.trkBar.Location = New System.Drawing.Point(1, 183)
        Me.trkBar.Size = New System.Drawing.Size(238, 45)
        Me.trkBar.Value = 1
        '
        'lblGameSpeed
        '
        Me.lblGameSpeed.Location = New System.Drawing.Point(9, 159)
        Me.lblGameSpeed.Size = New System.Drawing.Size(223, 20)
        Me.lblGameSpeed.Text = "Game Speed:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(124, 232)
        Me.cmdCancel.Size = New System.Drawing.Size(112, 32)
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(4, 232)
        Me.cmdOK.Size = New System.Drawing.Size(112, 32)
        Me.cmdOK.Text = "OK"
        '
        'frmNewGame
        '
        Me.Controls.Add(Me.panPanel2)
        Me.Controls.Add(Me.panPanel1)
        Me.Controls.Add(Me.trkBar)
        Me.Controls.Add(Me.lblGameSpeed)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Text = "New Game"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class
