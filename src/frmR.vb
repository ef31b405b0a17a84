' Registration dialog. On load it shows localized captions and the value of
' RegistrationManager.UniqueID. On activation it focuses the serial box and shows the soft input
' panel, and it hides the panel again on closing. OK checks the typed serial with
' RegistrationManager.CheckRValidity and, if it passes, writes it to the registry and sets IsR.
' The form closes either way, so the caller reads IsR afterwards.
Imports System.ComponentModel

Public Class frmR
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Flags passed to SipShowIM: SIPF_OFF hides the soft input panel and SIPF_ON shows it.
    ''' </summary>
    Private Const SIPF_OFF As Integer = &H0
    Private Const SIPF_ON As Integer = &H1
    Private m_isR As Boolean

    <Runtime.InteropServices.DllImport("coredll.dll")> _
    Private Shared Function SipShowIM(ByVal dwFlag As Integer) As Integer
    End Function

    Public ReadOnly Property IsR() As Boolean
        Get
            Return m_isR
        End Get
    End Property

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The serial reaches the registry only after it passes the check. A rejected serial leaves
        ' m_isR False.
        If RegistrationManager.CheckRValidity(txtSerial.Text) Then
            MessageBox.Show("Thank you for registration!")

            Dim reg As New Registry

            reg.CreateNewKey(Registry.tagRegistryRootKeys.HkeyLocalMachine, "SOFTWARE\Microsoft\Windows CE Services\sb")
            reg.SetKeyValue(Registry.tagRegistryRootKeys.HkeyLocalMachine, "SOFTWARE\Microsoft\Windows CE Services\sb", "r", txtSerial.Text, 1)

            reg = Nothing

            m_isR = True
        Else
            MessageBox.Show("Serial number is not valid!")
            m_isR = False
        End If

        Me.Close()
    End Sub

    Private Sub frmR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Local.GetMessage(Local.Messages.msg_Registration)
        cmdOK.Text = Local.GetMessage(Local.Messages.msg_OK)
        cmdHowTo.Text = Local.GetMessage(Local.Messages.msg_HowToRegister)

        lblUniqueValue.Text = RegistrationManager.UniqueID
    End Sub

    Private Sub frmR_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SipShowIM(SIPF_OFF)
    End Sub

    Private Sub cmdHowTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHowTo.Click
        ShowHelp.RunProcess("iexplore.exe", frmMain.strAppDir & "howtoreg.htm")
    End Sub

    Private Sub frmR_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        txtSerial.Focus()
        ' The text box gets focus first, so keys typed on the panel go into the serial box.
        SipShowIM(SIPF_ON)
    End Sub
End Class
