''' <summary>
''' Trial-notice dialog. The caller must set RunTimesLeft before showing it, because Load hides OK
''' when the count is 0 and shows the number. OK sets IsOK to True. Registration opens frmR modally,
''' takes IsOK from its IsR, then closes this form. Closing any other way leaves IsOK False.
''' </summary>
Public Class frmTrial

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private m_isOK As Boolean = False
	Public ReadOnly Property IsOK() As Boolean
		Get
			Return m_isOK
		End Get
	End Property
	Private m_runTimesLeft As Integer
	Public WriteOnly Property RunTimesLeft() As Integer
		Set(ByVal Value As Integer)
			m_runTimesLeft = Value
		End Set
	End Property
	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		m_isOK = True
		Me.Close()
	End Sub

	Private Sub cmdRegistration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegistration.Click
		Dim frmRegist As New frmR
		frmRegist.ShowDialog()
		m_isOK = frmRegist.IsR
		frmRegist = Nothing
		Me.Close()
	End Sub

	Private Sub frmTrial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = Local.GetMessage(Local.Messages.msg_Registration)
		cmdOK.Text = Local.GetMessage(Local.Messages.msg_OK)
		cmdRegistration.Text = Local.GetMessage(Local.Messages.msg_Registration)
		If m_runTimesLeft = 0 Then
			cmdOK.Visible = False
		End If
		lblRunTimesLeft.Text = m_runTimesLeft.ToString
	End Sub

End Class
