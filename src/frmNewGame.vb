''' <summary>
''' Dialog for choosing the settings of a new game. The caller sets GameSpeed, GameType, FieldSize
''' and BallColors before showing it, and Load copies them into the track bar, radio buttons and
''' up-down controls after translating every caption through Local.GetMessage. OK copies the
''' controls back into the fields and clears MeCancel. Cancel sets MeCancel and leaves the fields
''' unchanged. Both buttons close the form, so the caller checks MeCancel before reading the
''' properties.
''' </summary>
Public Class frmNewGame

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Private Parts "
    ''' <summary>
    ''' Only cmdCancel_Click sets this to True and only cmdOK_Click sets it to False.
    ''' </summary>
    Private m_MeCancel As Boolean
    Private m_GameSpeed As Integer
    Private m_GameType As frmMain.GameType
    Private m_fieldSize As Integer
    Private m_ballColors As Integer
#End Region

#Region " Public Parts "
    Public ReadOnly Property MeCancel() As Boolean
        Get
            Return m_MeCancel
        End Get
    End Property

    Public Property GameSpeed() As Integer
        Get
            Return m_GameSpeed
        End Get
        Set(ByVal Value As Integer)
            m_GameSpeed = Value
        End Set
    End Property

    Public Property GameType() As frmMain.GameType
        Get
            Return m_GameType
        End Get
        Set(ByVal Value As frmMain.GameType)
            m_GameType = Value
        End Set
    End Property

    Public Property FieldSize() As Integer
        Get
            Return m_fieldSize
        End Get
        Set(ByVal Value As Integer)
            m_fieldSize = value
        End set
    End property

    Public Property BallColors() As Integer
        Get
            Return m_ballColors
        End Get
        Set(ByVal Value As Integer)
            m_ballColors = Value
        End Set
    End Property
#End Region

    Private Sub frmNewGame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Local.GetMessage(Local.Messages.msg_mnuGameNew)
        rbtNoTime.Text = Local.GetMessage(Local.Messages.msg_LevelNoTime)
        rbtEasy.Text = Local.GetMessage(Local.Messages.msg_LevelEasy)
        rbtMedium.Text = Local.GetMessage(Local.Messages.msg_LevelMedium)
        rbtHard.Text = Local.GetMessage(Local.Messages.msg_LevelHard)
        lblBalls.Text = Local.GetMessage(Local.Messages.msg_Balls)
        lblColors.Text = Local.GetMessage(Local.Messages.msg_Colors)
        ' The label is built from the track bar's designer value. Setting trkBar.Value below
        ' raises ValueChanged if the value differs, which rebuilds the label with the new number,
        ' for example "...:5".
        lblGameSpeed.Text = Local.GetMessage(Local.Messages.msg_mnuGameSpeed) & ":" & trkBar.Value
        cmdOK.Text = Local.GetMessage(Local.Messages.msg_OK)
        cmdCancel.Text = Local.GetMessage(Local.Messages.msg_Cancel)
        ' The value must lie within the track bar's Minimum to Maximum range, or the TrackBar
        ' throws ArgumentOutOfRangeException; the same holds for the up-down controls below.
        trkBar.Value = m_GameSpeed

        ' If m_GameType matches none of these four cases, no radio button is checked here and the
        ' designer's defaults stay.
        Select Case m_GameType
            Case frmMain.GameType.NoTime : rbtNoTime.Checked = True
            Case frmMain.GameType.Easy : rbtEasy.Checked = True
            Case frmMain.GameType.Medium : rbtMedium.Checked = True
            Case frmMain.GameType.Hard : rbtHard.Checked = True
        End Select

        udColors.value = m_ballColors
        udBalls.value = m_fieldSize
    End Sub

    Private Sub trkBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkBar.ValueChanged
        lblGameSpeed.Text = Local.GetMessage(Local.Messages.msg_mnuGameSpeed) & ":" & trkBar.Value
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Select Case True runs the first Case whose expression equals True, which is the checked
        ' radio button. If none is checked, m_GameType keeps the value the caller gave.
        Select Case True
            Case True = rbtNoTime.Checked : m_GameType = frmMain.GameType.NoTime
            Case True = rbtEasy.Checked : m_GameType = frmMain.GameType.Easy
            Case True = rbtMedium.Checked : m_GameType = frmMain.GameType.Medium
            Case True = rbtHard.Checked : m_GameType = frmMain.GameType.Hard
        End Select

        ' NumericUpDown.Value is a Decimal and is converted to Integer on assignment.
        m_ballColors = udColors.Value
        m_fieldSize = udBalls.Value
        m_GameSpeed = trkBar.Value
        m_MeCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        m_MeCancel = True
        Me.Close()
    End Sub
End Class
