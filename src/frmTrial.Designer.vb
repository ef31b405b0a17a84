Partial Class frmTrial
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Friend WithEvents label3 As System.Windows.Forms.Label
	Friend WithEvents label2 As System.Windows.Forms.Label
	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents lblRunTimesLeft As System.Windows.Forms.Label
	Friend WithEvents cmdRegistration As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.label3 = New System.Windows.Forms.Label
		Me.label2 = New System.Windows.Forms.Label
		Me.label1 = New System.Windows.Forms.Label
		Me.lblRunTimesLeft = New System.Windows.Forms.Label
		Me.cmdRegistration = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		'
		'label3
		'
		Me.label3.Location = New System.Drawing.Point(40, 24)
		Me.label3.Size = New System.Drawing.Size(144, 20)
		Me.label3.Text = "Shareware limitation"
		Me.label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'label2
		'
		Me.label2.Location = New System.Drawing.Point(68, 142)
		Me.label2.Size = New System.Drawing.Size(88, 20)
		Me.label2.Text = "more times."
		Me.label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'label1
		'
		Me.label1.Location = New System.Drawing.Point(32, 62)
		Me.label1.Size = New System.Drawing.Size(160, 20)
		Me.label1.Text = "You can run this program"
		Me.label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblRunTimesLeft
		'
		Me.lblRunTimesLeft.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold)
		Me.lblRunTimesLeft.ForeColor = System.Drawing.Color.Red
		Me.lblRunTimesLeft.Location = New System.Drawing.Point(80, 100)
		Me.lblRunTimesLeft.Size = New System.Drawing.Size(64, 28)
		Me.lblRunTimesLeft.Text = "9"
		Me.lblRunTimesLeft.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cmdRegistration
		'
		Me.cmdRegistration.Location = New System.Drawing.Point(103, 224)
		Me.cmdRegistration.Size = New System.Drawing.Size(129, 32)
		Me.cmdRegistration.Text = "Registration..."
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(6, 224)
		Me.cmdOK.Size = New System.Drawing.Size(92, 32)
		Me.cmdOK.Text = "OK"
		'
		'frmTrial
		'
		Me.Controls.Add(Me.label3)
		Me.Controls.Add(Me.label2)
		Me.Controls.Add(Me.label1)
		Me.Controls.Add(Me.lblRunTimesLeft)
		Me.Controls.Add(Me.cmdRegistration)
		Me.Controls.Add(Me.cmdOK)
		Me.Text = "frmTrial"

	End Sub

End Class
