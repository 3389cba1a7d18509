Partial Public Class MianForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Field initializers, including the arrays sized from MaxAxi, run right after MyBase.New and
    ''' before InitializeComponent, so those arrays exist before any control does.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when the designer adds no components.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    'Only the axis status view is created here; the other declared controls stay uncreated.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Status = New System.Windows.Forms.GroupBox()
        Me.LogPos = New System.Windows.Forms.Label()
        Me.ActPos = New System.Windows.Forms.Label()
        Me.RunSpeed = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.LogPosX = New System.Windows.Forms.Label()
        Me.ActPosX = New System.Windows.Forms.Label()
        Me.RunSpeedX = New System.Windows.Forms.Label()
        Me.LogPosY = New System.Windows.Forms.Label()
        Me.ActPosY = New System.Windows.Forms.Label()
        Me.RunSpeedY = New System.Windows.Forms.Label()
        Me.LogPosZ = New System.Windows.Forms.Label()
        Me.ActPosZ = New System.Windows.Forms.Label()
        Me.RunSpeedZ = New System.Windows.Forms.Label()
        Me.LogPosA = New System.Windows.Forms.Label()
        Me.ActPosA = New System.Windows.Forms.Label()
        Me.RunSpeedA = New System.Windows.Forms.Label()
        Me.Status.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'Status
        '
        Me.Status.Controls.AddRange(New System.Windows.Forms.Control() {Me.LogPos, Me.ActPos, Me.RunSpeed, Me.Label25, Me.Label26, Me.Label27, Me.Label28, Me.LogPosX, Me.ActPosX, Me.RunSpeedX, Me.LogPosY, Me.ActPosY, Me.RunSpeedY, Me.LogPosZ, Me.ActPosZ, Me.RunSpeedZ, Me.LogPosA, Me.ActPosA, Me.RunSpeedA})
        Me.Status.Location = New System.Drawing.Point(12, 12)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(400, 150)
        Me.Status.Text = "Status"
        '
        'LogPos
        '
        Me.LogPos.Location = New System.Drawing.Point(60, 20)
        Me.LogPos.Name = "LogPos"
        Me.LogPos.Size = New System.Drawing.Size(100, 20)
        Me.LogPos.Text = "Command pos"
        '
        'ActPos
        '
        Me.ActPos.Location = New System.Drawing.Point(170, 20)
        Me.ActPos.Name = "ActPos"
        Me.ActPos.Size = New System.Drawing.Size(100, 20)
        Me.ActPos.Text = "Actual pos"
        '
        'RunSpeed
        '
        Me.RunSpeed.Location = New System.Drawing.Point(280, 20)
        Me.RunSpeed.Name = "RunSpeed"
        Me.RunSpeed.Size = New System.Drawing.Size(100, 20)
        Me.RunSpeed.Text = "Speed"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(15, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 20)
        Me.Label25.Text = "X"
        '
        'LogPosX
        '
        Me.LogPosX.Location = New System.Drawing.Point(60, 45)
        Me.LogPosX.Name = "LogPosX"
        Me.LogPosX.Size = New System.Drawing.Size(100, 20)
        Me.LogPosX.Text = "0"
        '
        'ActPosX
        '
        Me.ActPosX.Location = New System.Drawing.Point(170, 45)
        Me.ActPosX.Name = "ActPosX"
        Me.ActPosX.Size = New System.Drawing.Size(100, 20)
        Me.ActPosX.Text = "0"
        '
        'RunSpeedX
        '
        Me.RunSpeedX.Location = New System.Drawing.Point(280, 45)
        Me.RunSpeedX.Name = "RunSpeedX"
        Me.RunSpeedX.Size = New System.Drawing.Size(100, 20)
        Me.RunSpeedX.Text = "0"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(15, 70)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 20)
        Me.Label26.Text = "Y"
        '
        'LogPosY
        '
        Me.LogPosY.Location = New System.Drawing.Point(60, 70)
        Me.LogPosY.Name = "LogPosY"
        Me.LogPosY.Size = New System.Drawing.Size(100, 20)
        Me.LogPosY.Text = "0"
        '
        'ActPosY
        '
        Me.ActPosY.Location = New System.Drawing.Point(170, 70)
        Me.ActPosY.Name = "ActPosY"
        Me.ActPosY.Size = New System.Drawing.Size(100, 20)
        Me.ActPosY.Text = "0"
        '
        'RunSpeedY
        '
        Me.RunSpeedY.Location = New System.Drawing.Point(280, 70)
        Me.RunSpeedY.Name = "RunSpeedY"
        Me.RunSpeedY.Size = New System.Drawing.Size(100, 20)
        Me.RunSpeedY.Text = "0"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(15, 95)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 20)
        Me.Label27.Text = "Z"
        '
        'LogPosZ
        '
        Me.LogPosZ.Location = New System.Drawing.Point(60, 95)
        Me.LogPosZ.Name = "LogPosZ"
        Me.LogPosZ.Size = New System.Drawing.Size(100, 20)
        Me.LogPosZ.Text = "0"
        '
        'ActPosZ
        '
        Me.ActPosZ.Location = New System.Drawing.Point(170, 95)
        Me.ActPosZ.Name = "ActPosZ"
        Me.ActPosZ.Size = New System.Drawing.Size(100, 20)
        Me.ActPosZ.Text = "0"
        '
        'RunSpeedZ
        '
        Me.RunSpeedZ.Location = New System.Drawing.Point(280, 95)
        Me.RunSpeedZ.Name = "RunSpeedZ"
        Me.RunSpeedZ.Size = New System.Drawing.Size(100, 20)
        Me.RunSpeedZ.Text = "0"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(15, 120)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 20)
        Me.Label28.Text = "A"
        '
        'LogPosA
        '
        Me.LogPosA.Location = New System.Drawing.Point(60, 120)
        Me.LogPosA.Name = "LogPosA"
        Me.LogPosA.Size = New System.Drawing.Size(100, 20)
        Me.LogPosA.Text = "0"
        '
        'ActPosA
        '
        Me.ActPosA.Location = New System.Drawing.Point(170, 120)
        Me.ActPosA.Name = "ActPosA"
        Me.ActPosA.Size = New System.Drawing.Size(100, 20)
        Me.ActPosA.Text = "0"
        '
        'RunSpeedA
        '
        Me.RunSpeedA.Location = New System.Drawing.Point(280, 120)
        Me.RunSpeedA.Name = "RunSpeedA"
        Me.RunSpeedA.Size = New System.Drawing.Size(100, 20)
        Me.RunSpeedA.Text = "0"
        '
        'MianForm
        '
        Me.ClientSize = New System.Drawing.Size(424, 174)
        Me.Controls.Add(Me.Status)
        Me.Name = "MianForm"
        Me.Text = "Demo"
        Me.Status.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

#End Region
#Region "Variable definition"
    ''' <summary>
    ''' Arrays below are sized from this value when the form is constructed, so it must stay
    ''' declared before them. Set later, it resizes nothing. If it were declared after them, it
    ''' would still be 0 and every array would be empty.
    ''' </summary>
    Public MaxAxi As Integer = 4
    Public m_StopFlag As Boolean = False  '记录是否停止
    ''' <summary>
    ''' Each array holds one slot per axis, indices 0 to MaxAxi - 1; with MaxAxi = 4 that is 0..3,
    ''' while the card numbers axes 1..4, so axis n uses index n - 1.
    ''' </summary>
    Public StartV() As Single = New Single(MaxAxi - 1) {}
    Public Speed() As Single = New Single(MaxAxi - 1) {}
    Public Acc() As Single = New Single(MaxAxi - 1) {}
    Public Dec() As Single = New Single(MaxAxi - 1) {}
    Public Gear() As Single = New Single(MaxAxi - 1) {}      '减速比
    Public StartV1() As Single = New Single(MaxAxi - 1) {}
    Public Speed1() As Single = New Single(MaxAxi - 1) {}
    Public TAcc() As Single = New Single(MaxAxi - 1) {}      '加速度时间 
    Public TDec() As Single = New Single(MaxAxi - 1) {}      '减速度时间
    Public VAcc() As Single = New Single(MaxAxi - 1) {}
    Public TPulse() As Single = New Single(MaxAxi - 1) {}
    Public TlockPos As ArrayList = New ArrayList
    Public m_SpePulse() As Integer = New Integer(MaxAxi - 1) {}   '一段运动的脉冲数
    Public TInput As ArrayList = New ArrayList
    Public TOutput As ArrayList = New ArrayList
    ''' <summary>
    ''' These three lists start empty and are filled by MianForm_Load with the four axis labels in
    ''' X, Y, Z, A order; Timer1_Tick indexes them by axis - 1, so they must hold at least MaxAxi
    ''' labels before the timer first ticks.
    ''' </summary>
    Public TLogPos As ArrayList = New ArrayList
    Public TActPos As ArrayList = New ArrayList
    Public TSpeed As ArrayList = New ArrayList
    Public TLmt1 As ArrayList = New ArrayList  '正(+)限位
    Public TLmt2 As ArrayList = New ArrayList  '负(-)限位
    Public TStop0 As ArrayList = New ArrayList
    Public TStop1 As ArrayList = New ArrayList
    Public TStop2 As ArrayList = New ArrayList
    Public TStopData As ArrayList = New ArrayList

    ''' <summary>
    ''' These per-axis settings are fixed four-element literals and do not follow MaxAxi.
    ''' </summary>
    Private m_pulseMode() As Integer = {1, 1, 1, 1}
    Private m_limitZ() As Integer = {0, 0, 0, 0}
    Private m_limitF() As Integer = {0, 0, 0, 0}
    Private m_stop0() As Integer = {0, 0, 0, 0}
    Private m_stop1() As Integer = {0, 0, 0, 0}
    Private m_effectiveParam() As Integer = {0, 0, 0, 0}
    Private m_hardStopEffect As Integer = -1
    Private m_hardStoplogic As Integer = 0
#End Region

    '启动卡，成功后开始刷新各轴状态
    Private Sub MianForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The label lists are filled before the card is started and before the timer is enabled,
        ' so a tick can never find them empty.
        TLogPos.AddRange(New Label() {LogPosX, LogPosY, LogPosZ, LogPosA})
        TActPos.AddRange(New Label() {ActPosX, ActPosY, ActPosZ, ActPosA})
        TSpeed.AddRange(New Label() {RunSpeedX, RunSpeedY, RunSpeedZ, RunSpeedA})
        ' Init_Card returns the number of cards found; when it finds one, it first sets command
        ' and actual position to 0 on axes 1 to 4 and writes their start speed, speed and
        ' acceleration.
        Dim cards As Integer = CtrlCard.Init_Card()
        ' With zero or a negative result the timer stays off, so every label keeps its designer
        ' text "0".
        If cards <= 0 Then
            MessageBox.Show("No card was initialised (result " & cards & ").")
            Return
        End If
        ' The 100 ms interval gives about ten refreshes a second.
        Timer1.Enabled = True
    End Sub

    '刷新各轴的指令位置、实际位置和速度
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' These locals receive the values through Get_CurrentInf's output arguments and are reused
        ' for each axis; because VB names are case-insensitive, the local speed hides the form's
        ' Speed array inside this method.
        Dim logPos, actPos, speed As Integer
        ' The card's 1-based axis number maps to a 0-based list slot, e.g. axis 3 writes LogPosZ
        ' through TLogPos(2).
        For axis As Integer = 1 To MaxAxi
            CtrlCard.Get_CurrentInf(axis, logPos, actPos, speed)
            ' The Integer is converted to its decimal text on assignment, e.g. -45 shows as "-45";
            ' the return value of Get_CurrentInf is not checked.
            TLogPos(axis - 1).Text = logPos
            TActPos(axis - 1).Text = actPos
            TSpeed(axis - 1).Text = speed
        Next
    End Sub

End Class
