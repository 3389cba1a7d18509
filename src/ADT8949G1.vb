Option Strict Off
Option Explicit On
''' <summary>
''' Exposes the native adt8949.dll motion-control card library to the rest of the program as Public
''' Declare functions, so each call crosses into unmanaged code and returns an Integer. Every
''' function except initial, close_card, get_lib_version and the two arc-length helpers takes a card
''' number first, and most also take an axis index. Positions, status words, speeds, latch data and
''' FIFO lengths come back through ByRef parameters that the library fills in. Setup calls for pulse
''' output, limits, speeds, accelerations, inputs and homing sit beside single-axis, multi-axis, arc
''' and NURBS move commands, many of which take a FIFO segment index.
''' </summary>
Module ADT8949G1
	'函数的说明请参看函数手册
	
	'卡初始化函数
	Public Declare Function adt8949_initial Lib "adt8949.dll" () As Integer
	'关闭卡
	Public Declare Function adt8949_close_card Lib "adt8949.dll" () As Integer
	'获取卡函数库版本号
	Public Declare Function adt8949_get_lib_version Lib "adt8949.dll" () As Integer
	'获取卡的固件版本号
	Public Declare Function adt8949_get_firmware_ver Lib "adt8949.dll" (ByVal cardno As Integer) As Integer
	'获取计算机中多块运动控卡信息
	Public Declare Function adt8949_get_card_index Lib "adt8949.dll" (ByRef num As Integer, ByRef index As Integer) As Integer
	'卡复位
	Public Declare Function adt8949_reset_card Lib "adt8949.dll" (ByVal cardno As Integer) As Integer
	'给卡设置脉冲输出速率,单位是 pulse/ms
	Public Declare Function adt8949_set_rate1 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal rate As Single) As Integer
	'设置指定轴的输出速率,单位是 pulse/ms
	Public Declare Function adt8949_set_rate2 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal rate As Single) As Integer
	'设置齿轮比,即多少个脉冲等于一个单位
	Public Declare Function adt8949_set_gear Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal gear As Single) As Integer
	'设置同步运动的轴,可多轴 比如 0x07 表示 0轴 + 1轴 + 2轴
	Public Declare Function adt8949_set_syncpos Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axisbit As Integer) As Integer
	'设置输出脉冲模式 value:0 脉冲+脉冲相位方式 1:方向脉冲 + 脉冲  2:双脉冲模式
	Public Declare Function adt8949_set_pulse_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal Value As Integer, ByVal logic As Integer, ByVal dir_logic As Integer) As Integer
	'设置实际位置计数器的计数模式
	Public Declare Function adt8949_set_actual_count_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal Value As Integer, ByVal dir_logic As Integer) As Integer
	'设置corninputlimit输入的处理模式与有效逻辑
	Public Declare Function adt8949_set_limit_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal v1 As Integer, ByVal v2 As Integer, ByVal logic As Integer) As Integer
	'设置cornstop0输入的处理模式与有效逻辑/减速模式
	Public Declare Function adt8949_set_stop0_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal v As Integer, ByVal logic As Integer, ByVal admode As Integer) As Integer
	'设置cornstop1输入的处理模式与有效逻辑
	Public Declare Function adt8949_set_stop1_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal v As Integer, ByVal logic As Integer, ByVal admode As Integer) As Integer
	'设置软限位工作模式
	Public Declare Function adt8949_set_softlimit_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal EnableFlag As Integer, ByVal Ppos As Single, ByVal Npos As Single, ByVal admode As Integer) As Integer
	'配置输入端口模式
	Public Declare Function adt8949_set_input_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal mode As Integer, ByVal port As Integer, ByVal logic As Integer, ByVal admode As Integer) As Integer
	'设置急停信号输入电平
	Public Declare Function adt8949_set_emergency_stop_mode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal port As Integer, ByVal logic As Integer) As Integer
	'设置输入信号的滤波等级 值越大滤波时间越长
	Public Declare Function adt8949_set_input_filter Lib "adt8949.dll" (ByVal cardno As Integer, ByVal gp As Integer, ByVal grade As Integer) As Integer
	'设置锁存模式
	Public Declare Function adt8949_set_lock_position Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal logic As Integer, ByVal type As Integer) As Integer
	'获取锁存器锁存状态
	Public Declare Function adt8949_get_lock_status Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal type As Integer, ByRef sta As Integer) As Integer
	'获取锁存时的指令位置
	Public Declare Function adt8949_get_lock_position Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal type As Integer, ByRef pos As Integer) As Integer
	'清除锁存器的锁存状态
	Public Declare Function adt8949_clr_lock_status Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer) As Integer
	'设置指定输入点输入信号边沿的锁存位置
	Public Declare Function adt8949_set_EXlock_position Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal port As Integer, ByVal logic As Integer, ByVal type As Integer) As Integer
	'获取指定输入点信号边沿锁存状态
	Public Declare Function adt8949_get_EXlock_status Lib "adt8949.dll" (ByVal cardno As Integer, ByVal port As Integer, ByVal type As Integer, ByRef sta As Integer) As Integer
	'获取指定输入点信号边沿锁存位置
	Public Declare Function adt8949_get_EXlock_position Lib "adt8949.dll" (ByVal cardno As Integer, ByVal port As Integer, ByVal type As Integer, ByRef pos As Integer) As Integer
	'清除指定输入点信号边沿的锁存状态
	Public Declare Function adt8949_clr_EXlock_status Lib "adt8949.dll" (ByVal cardno As Integer, ByVal port As Integer) As Integer
	'获取指定轴的运动状态
	Public Declare Function adt8949_get_status Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByRef v As Integer) As Integer
	'获取所有轴的运动状态
	Public Declare Function adt8949_get_status_all Lib "adt8949.dll" (ByVal cardno As Integer, ByRef v As Integer) As Integer
	'获取输入信号指示
	Public Declare Function adt8949_get_inp_status Lib "adt8949.dll" (ByVal cardno As Integer, ByRef v As Integer) As Integer
	'获取轴运动停止原因
	Public Declare Function adt8949_get_stopdata Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByRef value As Integer) As Integer
	'设置加速度计算常量
	Public Declare Function adt8949_set_jcc Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal jcc As Integer) As Integer
	'设置加速度
	Public Declare Function adt8949_set_acc Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal add As Single) As Integer
	'设置减速度
	Public Declare Function adt8949_set_dec Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal dec As Single) As Integer
	'设置起始速度
	Public Declare Function adt8949_set_startv Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal speed As Single) As Integer
	'设置结束速度
	Public Declare Function adt8949_set_endv Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal speed As Single) As Integer
	'设置加速方式
	Public Declare Function adt8949_set_admode Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal mode As Integer) As Integer
	'设置运动速度
	Public Declare Function adt8949_set_speed Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal speed As Single) As Integer
	'设置速度约束
	Public Declare Function adt8949_set_speed_constraint Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal speed As Single) As Integer
	'设置加速度约束
	Public Declare Function adt8949_set_acc_constraint Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal add As Single) As Integer
	'设置圆弧插补的速度限制
	Public Declare Function adt8949_set_arc_speed_clamp Lib "adt8949.dll" (ByVal cardno As Integer, ByVal radius As Single, ByVal speed As Single) As Integer
	'设置指令位置
	Public Declare Function adt8949_set_command_pos Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal pos As Integer) As Integer
	'设置实际位置
	Public Declare Function adt8949_set_actual_pos Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal pos As Integer) As Integer
	'获取指令位置
	Public Declare Function adt8949_get_command_pos Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByRef pos As Integer) As Integer
	'获取实际位置
	Public Declare Function adt8949_get_actual_pos Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByRef pos As Integer) As Integer
	'获取运动速度值
	Public Declare Function adt8949_get_speed Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByRef speed As Single) As Integer
	'获取当前可插入数据的 fifo 段号
	Public Declare Function adt8949_get_inp_index Lib "adt8949.dll" (ByVal cardno As Integer, ByRef index As Integer) As Integer
	'单轴相对运动,保存在 fifo 中
	Public Declare Function adt8949_pmove Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal pos As Single) As Integer
	'单轴绝对运动, 保存在 fifo 中
	Public Declare Function adt8949_abs_pmove Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal pos As Single) As Integer
	'单轴连续运动
	Public Declare Function adt8949_continue_move Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer, ByVal dir As Integer) As Integer
	'指定轴减速停止
	Public Declare Function adt8949_dec_stop Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer) As Integer
	'指定轴立刻停止
	Public Declare Function adt8949_sudden_stop Lib "adt8949.dll" (ByVal cardno As Integer, ByVal axis As Integer) As Integer
	'设置预输出脉冲数
	Public Declare Function adt8949_set_precount Lib "adt8949.dll" (ByVal cardno As Integer, ByVal prec As Integer) As Integer
	'设置指定从轴跟随指定主轴
	Public Declare Function adt8949_set_follow_axis Lib "adt8949.dll" (ByVal cardno As Integer, ByVal slaveaxis As Integer, ByVal masteraxis As Integer) As Integer
	'获取 fifo 中未执行段的长度
	Public Declare Function adt8949_get_fifo_len Lib "adt8949.dll" (ByVal cardno As Integer, ByRef len As Integer) As Integer
	'四轴运动指令 (相对)
	Public Declare Function adt8949_inp_move4 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal pos1 As Single, ByVal pos2 As Single, ByVal pos3 As Single, ByVal pos4 As Single) As Integer
	'四轴运动指令 (绝对)
	Public Declare Function adt8949_inp_abs_move4 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal axismap As Integer, ByVal pos1 As Single, ByVal pos2 As Single, ByVal pos3 As Single, ByVal pos4 As Single) As Integer
	'多轴时间运动 (相对)
	Public Declare Function adt8949_time_move4 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal pos1 As Single, ByVal pos2 As Single, ByVal pos3 As Single, ByVal pos4 As Single, ByVal time As Single) As Integer
	'多轴时间运动 (绝对)
	Public Declare Function adt8949_time_abs_move4 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal axismap As Integer, ByVal pos1 As Single, ByVal pos2 As Single, ByVal pos3 As Single, ByVal pos4 As Single, ByVal time As Single) As Integer
	'获取 fifo 事件中未执行段的长度
	Public Declare Function adt8949_get_fifo_event_len Lib "adt8949.dll" (ByVal cardno As Integer, ByRef length As Integer) As Integer
	'三轴圆弧插补
	Public Declare Function adt8949_inp_arc3 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal arcmap As Integer, ByRef pos2 As Single, ByRef pos3 As Single, ByVal arc_flag As Integer) As Integer
	'按绝对坐标三轴圆弧插补
	Public Declare Function adt8949_inp_abs_arc3 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal arcmap As Integer, ByRef pos2 As Single, ByRef pos3 As Single, ByVal arc_flag As Integer) As Integer
	'二轴圆弧插补
	Public Declare Function adt8949_inp_arc2 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal arcmap As Byte, ByVal pos() As Single, ByVal Center() As Single, ByVal dir As Integer) As Integer
	'按绝对坐标二轴圆弧插补
	Public Declare Function adt8949_inp_abs_arc2 Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal arcmap As Integer, ByRef pos As Single, ByRef Center As Single, ByVal dir As Integer) As Integer
	'获取二轴圆弧长度
	Public Declare Function adt8949_get_arc2_length Lib "adt8949.dll" (ByVal arcmap As Byte, ByRef pos As Single, ByRef Center As Single, ByVal dir As Integer, ByRef length As Single) As Integer
	'获取三轴圆弧长度
	Public Declare Function adt8949_get_arc3_length Lib "adt8949.dll" (ByVal arcmap As Byte, ByRef pos2 As Single, ByRef pos3 As Single, ByRef length As Single, ByVal arc_flag As Integer) As Integer
	'任意轴 NURBS 曲线插补 (相对)
	Public Declare Function adt8949_inp_NURBS Lib "adt8949.dll" (ByVal cardno As Integer, ByVal index As Integer, ByVal arcmap As Integer, ByRef conp(,) As Single, ByRef weight() As Single, ByRef node() As Single, ByVal nodenum As Integer) As Integer
	'读输入信号状态
	Public Declare Function adt8949_read_bit Lib "adt8949.dll" (ByVal cardno As Integer, ByVal number As Integer) As Integer
	'设置输出信号
	Public Declare Function adt8949_write_bit Lib "adt8949.dll" (ByVal cardno As Integer, ByVal number As Integer, ByVal Value As Integer) As Integer
	'读输出缓冲信号
	Public Declare Function adt8949_get_out Lib "adt8949.dll" (ByVal cardno As Integer, ByVal number As Integer) As Integer
	'读一组输入口的值
	Public Declare Function adt8949_get_gpio Lib "adt8949.dll" (ByVal cardno As Integer, ByVal gp As Integer, ByRef levelmap As Integer) As Integer
	'设置一组输出口的值
	Public Declare Function adt8949_set_gpio Lib "adt8949.dll" (ByVal cardno As Integer, ByVal gp As Integer, ByVal levelmap As Integer) As Integer
	'设置多个输出信号的输出
	Public Declare Function adt8949_set_multi_io Lib "adt8949.dll" (ByVal cardno As Integer, ByVal gp As Integer, ByVal iomap As Integer, ByVal levelmap As Integer) As Integer
	'设置输出信号 (fifo 模式)
	Public Declare Function adt8949_set_fifo_io Lib "adt8949.dll" (ByVal cardno As Integer, ByVal number As Integer, ByVal value As Integer, ByVal speed As Single) As Integer
	'多路输出 fifo 模式
	Public Declare Function adt8949_set_fifo_multi_io Lib "adt8949.dll" (ByVal cardno As Integer, ByVal gp As Integer, ByVal iomap As Integer, ByVal levelmap As Integer, ByVal speed As Single) As Integer
	'设置输出信号的延迟时间
	Public Declare Function adt8949_set_fifo_delay Lib "adt8949.dll" (ByVal cardno As Integer, ByVal millisecond As Integer) As Integer
	'FIFO 输出 pulse
	Public Declare Function adt8949_set_fifo_pulser Lib "adt8949.dll" (ByVal cardno As Integer, ByVal port As Integer, ByVal NormalLevel As Integer, ByVal NormalTime As Integer, ByVal UnNormalTime As Integer, ByVal ReverseNum As Integer, ByVal speed As Single) As Integer
	'设置 dao 的值
	Public Declare Function adt8949_set_daout Lib "adt8949.dll" (ByVal cardno As Integer, ByVal port As Integer, ByVal value As Single) As Integer
	'设置回原点模式
	Public Declare Function adt8949_SetHomeMode_Ex Lib "adt8949.dll" (ByVal m_nCardNum As Integer, ByVal m_nAxisNum As Integer, ByVal m_nHomeDir As Integer, ByVal m_nStop0Active As Integer, ByVal m_nLimitActive As Integer, ByVal m_nStop1Active As Integer, ByVal m_nBackRange As Single, ByVal m_fEncoderZRange As Single, ByVal m_fOffset As Single) As Integer
	'设置回原点速度
	Public Declare Function adt8949_SetHomeSpeed_Ex Lib "adt8949.dll" (ByVal m_nCardNum As Integer, ByVal m_nAxisNum As Integer, ByVal m_fStartSpeed As Single, ByVal m_fSearchSpeed As Single, ByVal m_fHomeSpeed As Single, ByVal m_fAcc As Single, ByVal m_fZPhaseSpeed As Single) As Integer
	'开始执行回原点操作
	Public Declare Function adt8949_HomeProcess_Ex Lib "adt8949.dll" (ByVal m_nCardNum As Integer, ByVal m_nAxisNum As Integer, ByVal m_fGear As Single) As Integer
	'获取回原点的状态
	Public Declare Function adt8949_GetHomeStatus_Ex Lib "adt8949.dll" (ByVal m_nCardNum As Integer, ByVal m_nAxisNum As Integer) As Integer
End Module
