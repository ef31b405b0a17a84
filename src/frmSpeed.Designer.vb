Partial Class frmSpeed
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Friend WithEvents trkBar As System.Windows.Forms.TrackBar
	Friend WithEvents lblGameSpeed As System.Windows.Forms.Label
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.trkBar = New System.Windows.Forms.TrackBar
		Me.lblGameSpeed = New System.Windows.Forms.Label
		Me.cmdOK = New System.Windows.Forms.Button
		'
		'trkBar
		'
		Me.trkBar.LargeChange = 3
		Me.trkBar.Location = New System.Drawing.Point(0, 32)
		Me.trkBar.Size = New System.Drawing.Size(238, 45)
		Me.trkBar.Value = 1
		'
		'lblGameSpeed
		'
		Me.lblGameSpeed.Location = New System.Drawing.Point(8, 8)
		Me.lblGameSpeed.Size = New System.Drawing.Size(216, 20)
		Me.lblGameSpeed.Text = "Game Speed:"
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(64, 224)
		Me.cmdOK.Size = New System.Drawing.Size(112, 32)
		Me.cmdOK.Text = "OK"
		'
		'frmSpeed
		'
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblGameSpeed)
		Me.Controls.Add(Me.trkBar)
		Me.Text = "Game Speed"

	End Sub

End Class
