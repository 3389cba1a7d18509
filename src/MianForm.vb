' Designer-side part of a Windows Forms class that holds only state and no logic of its own:
' checkbox controls, a timer, and public numeric and flag fields that any code holding a reference
' to the form can read or set.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MianForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these checkboxes, and assigning a different control
    ''' to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents IN46 As System.Windows.Forms.CheckBox
    Friend WithEvents IN45 As System.Windows.Forms.CheckBox
    Friend WithEvents IN44 As System.Windows.Forms.CheckBox
    Friend WithEvents IN43 As System.Windows.Forms.CheckBox
    Friend WithEvents IN42 As System.Windows.Forms.CheckBox
    Friend WithEvents IN41 As System.Windows.Forms.CheckBox
    Friend WithEvents IN40 As System.Windows.Forms.CheckBox
    Friend WithEvents IN39 As System.Windows.Forms.CheckBox
    Friend WithEvents IN38 As System.Windows.Forms.CheckBox
    Friend WithEvents IN37 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT22 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, and only while it is enabled.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    Public g_CheckManual As Boolean
    '3:不启用
    '0：上升沿有效，1：下降沿有效
    '1：使用下拉电阻

    Public Const INPA_AXISREG As Integer = &H3F 'input reg(pos and speed)


    ''' <summary>
    ''' These public Single fields start at 0 until something assigns them.
    ''' </summary>
    Public InpStartv As Single
    Public InpSpeedv As Single
    Public InpAcc As Single
    Public InpDec As Single

    Public InpAddMode As Integer


    ''' <summary>
    ''' Integer fields default to 0, so an unset mode or flag reads as 0.
    ''' </summary>
    Public m_addMode As Integer
    Public m_decFlag As Integer '1：连续模式，才写减速度

    Public m_dir As Integer
    Public m_style As Integer
    Public m_relative As Integer
    Public m_counter As Integer
    Public m_effective As Integer

    Public m_reg As Integer

    Public m_relation As Integer
    Public m_mainAxiKeep As Integer
    Public m_SignalStatus As Integer
    Public m_mainAxiStatus As Integer


End Class
