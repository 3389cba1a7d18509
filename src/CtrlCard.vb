' Wraps the ADT8949G1 card library for the card numbered gCardIndex. Init_Card opens the card and
' gives every axis zeroed positions and a default speed profile; the other functions then set
' speeds or positions, stop an axis, or read status and position through ByRef arguments. Several
' functions store their library return code in the shared Result field.
Imports ADT8949G1
Module CtrlCard
    Public Result As Integer '用于保存函数返回值
    Const MULTIPLE As Integer = 5 '用于保存倍数
    Const MAXAXIS As Integer = 4 '假设使用卡的轴数
    ''' <summary>
    ''' This module never assigns it, so every call goes to card 0 unless other code sets it.
    ''' </summary>
    Public gCardIndex As Integer '板卡号，0
    Public Function Init_Card() As Integer
        Result = adt8949_initial()
        ' A result of zero or below returns at once, so no axis is zeroed or given speeds.
        If Not Result > 0 Then Return Result '保存返回值
        For Index As Integer = 1 To MAXAXIS
            adt8949_set_command_pos(gCardIndex, Index, 0) '设置指令脉冲位置为0，index=轴号，从1到轴个数
            adt8949_set_actual_pos(gCardIndex, Index, 0) '设置实际脉冲位置为0
            adt8949_set_startv(gCardIndex, Index, 1000.0) '设置启动速度为匀速时的速度
            adt8949_set_speed(gCardIndex, Index, 1000) '设置运行速度
            adt8949_set_acc(gCardIndex, Index, 625.0) '设置升速时加速度，越大速度变化越快，准停下停后字节点位置可能出现误差
        Next
        Return Result
    End Function

    Public Function Setup_Speed(ByVal axis As Integer, ByVal startv As Single, ByVal speedv As Single, ByVal acc As Single, ByVal dec As Single, ByVal mode As UShort) As Integer
        ' If startv exceeds speedv (for example 2000 against 1000), only the two velocities are
        ' written. The acceleration mode, acceleration and deceleration keep whatever values they
        ' held before.
        If startv > speedv Then
            adt8949_set_startv(gCardIndex, axis, startv)
            adt8949_set_speed(gCardIndex, axis, speedv)
        Else
            Result = adt8949_set_admode(gCardIndex, axis, mode) '卡号，轴号，加减速模式
            adt8949_set_startv(gCardIndex, axis, startv) '启动速度
            adt8949_set_speed(gCardIndex, axis, speedv) '传过来的电机输入值
            adt8949_set_acc(gCardIndex, axis, acc) '加速斜率递增快慢
            '因为定长无减速，只有在连续模式下才会有
            If MianForm.m_decFlag = 1 Then
                adt8949_set_dec(gCardIndex, axis, dec) '减速时加速度，只有在连续模式下才会有
            End If

        End If
    End Function
    '停止运动
    Public Function StopRun(ByVal axis As Integer, ByVal mode As Integer) As Integer
        ' Any mode other than 0, not only 1, gives a decelerating stop.
        If mode = 0 Then
            Result = adt8949_sudden_stop(gCardIndex, axis) '紧急制动
        Else
            Result = adt8949_dec_stop(gCardIndex, axis) '减速停止
        End If

    End Function

    Public Function Get_MoveStatus(ByVal axis As Integer, ByRef Value As Integer, ByVal mode As Integer) As Integer
        ' With a nonzero mode, axis is ignored and Value receives the status of all axes.
        If mode = 0 Then
            Return adt8949_get_status(gCardIndex, axis, Value) '获取单轴移动状态
        End If
        Return adt8949_get_inp_status(gCardIndex, Value) '检测所有轴的状态
    End Function

    Public Function Setup_Pos(ByVal axis As Integer, ByVal pos As Integer, ByVal mode As Integer) As Integer
        If mode = 0 Then
            Result = adt8949_set_command_pos(gCardIndex, axis, pos) '设置命令位置寄存器
        Else
            Result = adt8949_set_actual_pos(gCardIndex, axis, pos) '实际位置指的是编码器回馈的脉冲数
        End If
    End Function
    '请求当前脉冲数
    Public Function Get_CurrentInf(ByVal axis As Integer, ByRef LogPos As Integer, ByRef ActPos As Integer, ByRef speed As Integer) As Integer
        ' Only this call's return code is reported; the codes from the actual-position and speed
        ' reads are discarded.
        Result = adt8949_get_command_pos(gCardIndex, axis, LogPos) '获取当前命令位置
        adt8949_get_actual_pos(gCardIndex, axis, ActPos) '请求实际位置
        adt8949_get_speed(gCardIndex, axis, speed) '请求某轴的实时速度
        Return Result
    End Function
    '处理窗口消息，避免界面假死
    Public Function DoEvents() As Integer
        Application.DoEvents()
    End Function

    '线程睡眠，多久时间处理一下其他任务。不然win死机
    Public Function sleep(ByVal msec As Integer) As Integer
        Threading.Thread.Sleep(msec)

    End Function
End Module
