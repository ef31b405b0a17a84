Partial Class frmQuestion
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents cmdAnswer4 As System.Windows.Forms.Button
    Friend WithEvents cmdAnswer3 As System.Windows.Forms.Button
    Friend WithEvents cmdAnswer2 As System.Windows.Forms.Button
    Friend WithEvents cmdAnswer1 As System.Windows.Forms.Button

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblQuestion = New System.Windows.Forms.Label
        Me.cmdAnswer4 = New System.Windows.Forms.Button
        Me.cmdAnswer3 = New System.Windows.Forms.Button
        Me.cmdAnswer2 = New System.Windows.Forms.Button
        Me.cmdAnswer1 = New System.Windows.Forms.Button
        '
        'lblQuestion
        '
        Me.lblQuestion.Location = New System.Drawing.Point(16, 23)
        Me.lblQuestion.Size = New System.Drawing.Size(208, 32)
        Me.lblQuestion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdAnswer4
        '
        Me.cmdAnswer4.Location = New System.Drawing.Point(16, 224)
        Me.cmdAnswer4.Size = New System.Drawing.Size(208, 32)
        '
        'cmdAnswer3
        '
        Me.cmdAnswer3.Location = New System.Drawing.Point(16, 176)
        Me.cmdAnswer3.Size = New System.Drawing.Size(208, 32)
        '
        'cmdAnswer2
        '
        Me.cmdAnswer2.Location = New System.Drawing.Point(16, 128)
        Me.cmdAnswer2.Size = New System.Drawing.Size(208, 32)
        '
        'cmdAnswer1
        '
        Me.cmdAnswer1.Location = New System.Drawing.Point(16, 80)
        Me.cmdAnswer1.Size = New System.Drawing.Size(208, 32)
        '
        'frmQuestion
        '
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.cmdAnswer4)
        Me.Controls.Add(Me.cmdAnswer3)
        Me.Controls.Add(Me.cmdAnswer2)
        Me.Controls.Add(Me.cmdAnswer1)
        Me.Text = "Угадайка"

    End Sub

#End Region

End Class
