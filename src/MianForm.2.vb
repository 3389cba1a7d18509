Partial Public Class MianForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

#End Region
#Region "Variable definition"
    ''' <summary>
    ''' Arrays below are sized from this value when the form is constructed, so it must stay
    ''' declared before them. Set later, it resizes nothing. If it were declared after them, it
    ''' would still be 0 and every array would be empty.
    ''' </summary>
    Public MaxAxi As Integer = 4
    Public m_StopFlag As Boolean = False  '记录是否停止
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

End Class
