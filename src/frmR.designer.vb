Partial Class frmR
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdHowTo As System.Windows.Forms.Button
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtSerial As System.Windows.Forms.TextBox
    Friend WithEvents lblUniqueValue As System.Windows.Forms.Label
    Friend WithEvents lblUniqueText As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdHowTo = New System.Windows.Forms.Button
        Me.lblSerial = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.txtSerial = New System.Windows.Forms.TextBox
        Me.lblUniqueValue = New System.Windows.Forms.Label
        Me.lblUniqueText = New System.Windows.Forms.Label
        '
        'cmdHowTo
        '
        Me.cmdHowTo.Location = New System.Drawing.Point(80, 6)
        Me.cmdHowTo.Size = New System.Drawing.Size(152, 24)
        Me.cmdHowTo.Text = "How to Register"
        '
        'lblSerial
        '
        Me.lblSerial.Location = New System.Drawing.Point(4, 85)
        Me.lblSerial.Size = New System.Drawing.Size(100, 16)
        Me.lblSerial.Text = "Serial Number:"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(60, 141)
        Me.cmdOK.Size = New System.Drawing.Size(112, 32)
        Me.cmdOK.Text = "OK"
        '
        'txtSerial
        '
        Me.txtSerial.Location = New System.Drawing.Point(4, 107)
        Me.txtSerial.Size = New System.Drawing.Size(232, 20)
        Me.txtSerial.Text = ""
        '
        'lblUniqueValue
        '
        Me.lblUniqueValue.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblUniqueValue.Location = New System.Drawing.Point(4, 59)
        Me.lblUniqueValue.Size = New System.Drawing.Size(232, 20)
        '
        'lblUniqueText
        '
        Me.lblUniqueText.Location = New System.Drawing.Point(4, 37)
        Me.lblUniqueText.Size = New System.Drawing.Size(68, 16)
        Me.lblUniqueText.Text = "Unique ID:"
        '
        'frmR
        '
        Me.Controls.Add(Me.cmdHowTo)
        Me.Controls.Add(Me.lblSerial)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtSerial)
        Me.Controls.Add(Me.lblUniqueValue)
        Me.Controls.Add(Me.lblUniqueText)
        Me.Text = "frmR"

    End Sub

#End Region

End Class
