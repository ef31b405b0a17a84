''' <summary>
''' Dialog that edits a speed value with a track bar. The caller sets GameSpeed before showing it,
''' and Load copies that value to the bar, whose ValueChanged handler keeps the localized label
''' current. OK stores the bar's value back into GameSpeed and closes; closing any other way leaves
''' GameSpeed as the caller set it.
''' </summary>
Public Class frmSpeed

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private m_GameSpeed As Integer
	Public Property GameSpeed() As Integer
		Get
			Return m_GameSpeed
		End Get
		Set(ByVal Value As Integer)
			m_GameSpeed = Value
		End Set
	End Property
	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		m_GameSpeed = trkBar.Value
		Me.Close()
	End Sub

	Private Sub frmSpeed_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = Local.GetMessage(Local.Messages.msg_mnuGameSpeed)
		lblGameSpeed.Text = Local.GetMessage(Local.Messages.msg_mnuGameSpeed) & ":" & trkBar.Value
		cmdOK.Text = Local.GetMessage(Local.Messages.msg_OK)
		trkBar.Value = m_GameSpeed
	End Sub

	Private Sub trkBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkBar.ValueChanged
		lblGameSpeed.Text = Local.GetMessage(Local.Messages.msg_mnuGameSpeed) & ":" & trkBar.Value
	End Sub
End Class
