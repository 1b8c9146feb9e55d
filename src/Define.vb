' Declares the program-wide shared state for a tool that talks to a controller over one serial
' port: the port, an LCD byte buffer and four byte tables, configuration and data arrays, command
' flags, model names and a table of ascending offset constants. Being Module members, every field
' here is shared by the whole project without qualification, so any form that changes one changes
' it for all others. Nothing here assigns the unsized arrays; they remain Nothing until other code
' sizes them.
Imports System.Windows.Forms
Imports System
Imports System.IO.Ports
Module Define
    Public DisplayName As String = "HGM7110VS"
    Public ReadType As UShort = 7210
    ''' <summary>
    ''' One SerialPort created when the module loads; every user of COM shares it, so opening,
    ''' closing or reconfiguring it affects all callers.
    ''' </summary>
    Public COM As New SerialPort
    ''' <summary>
    ''' VB bounds are upper indices, so this holds 88 bytes (0 to 87).
    ''' </summary>
    Public LCD_Buffer(87) As Byte
    '液晶屏变量
    Public Hzk(1023, 23) As Byte
    Public Ezk(245, 11) As Byte
    Public Tzk(511, 23) As Byte
    Public Qzk(511, 11) As Byte
    Public fr As Form = New Form
    Public LcdBackColor As SolidBrush = New SolidBrush(Color.GreenYellow) '全局变量
    Public LcdFontColor As SolidBrush = New SolidBrush(Color.Black) '全局变量
    ''' <summary>
    ''' These arrays have no bounds, so they are Nothing until ReDim'd or assigned; indexing them
    ''' earlier throws NullReferenceException.
    ''' </summary>
    Public InitConfig() As UShort
    Public IndataConfig() As UShort
    Public ModConfig() As UShort
    Public RealTimeData() As UShort '7200实时显示数据
    Public BitData() As UShort
    Public Curve_Type As Byte '曲线类型
    Public Curve_Caption As String
    Public Curve_CommBox As ComboBox
    Public ReadWriteFlag As Boolean '读写控制
    ''' <summary>
    ''' Both variables are Byte, since one As clause applies to the whole list.
    ''' </summary>
    Public CRCL, CRCH As Byte
    Public InitStr() As String = {"模块", "语言", "端口", "技术员1", "技术员2", "工程师"}
    ''' <summary>
    ''' Six slots (0 to 5), matching the six entries of InitStr, so one index can address both.
    ''' </summary>
    Public InitValue(5) As String

    ''' <summary>
    ''' A 2×2 array, indices 0 to 1 in each dimension.
    ''' </summary>
    Public OperatePW(1, 1) As String

    ''' <summary>
    ''' The offsets ascend; the gap between neighbours, e.g. 77 − 39 = 38 from PY2 to PY3, bounds
    ''' what fits between them.
    ''' </summary>
    Public Const HGM7200_PY1 As Integer = 26       '成员数据个数

    Public Const HGM7200_PY2 As Integer = 39       '成员帐号密码

    Public Const HGM7200_PY3 As Integer = 77        '功能配置

    Public Const HGM7200_PY4 As Integer = 116      '延迟定时


    Public Const HGM7200_PY5 As Integer = 135      '额定参数

    Public Const HGM7200_PY6 As Integer = 142       '保护禁止
    Public Const HGM7200_PY7 As Integer = 152       '掉电保护使能

    Public Const HGM7200_PY8 As Integer = 259       '保护输入

    Public Const HGM7200_PY9 As Integer = 353       '传感器调整程序

    Public Const HGM7200_PY10 As Integer = 580     '历年事件记录

    Public Const HGM7200_PY11 As Integer = 760      '开关量输入


    Public Const HGM7200_PY12 As Integer = 846      '掉电计时保存
    Public Const HGM7200_PY13 As Integer = 856      '时间表修改保存
    Public Const HGM7200_PY14 As Integer = 866      '累计热机时间保存
    Public Const HGM7200_PY15 As Integer = 876      '本次运行时间预置
    Public Const HGM7200_PY16 As Integer = 901      '开关量输出

    Public InData() As UShort
    Public ModAddr As Byte '设备地址
    Public Tmr_Rxd_Flag As Boolean
    Public Com_Hold As Boolean
    Public Com_Err As Boolean
    Public ComData_Err As Boolean
    Public OtherStrWord As String
    Public OtherStrAsc As String
    Public LabelStrWord As String
    Public MenuString As String
    Public OtherStrWordUcode As String
    Public OtherStrAscUcode As String
    Public LabelStrWordUcode As String
    Public StrWordUcode As String
    Public StrWord As String
    Public WorkNum As Byte '工作号
    Public DelayDisplayTime As Byte
    Public ZK_Num_HZ As Integer
    Public ZK_Num_OHZ As Integer
    Public ZK_Num_OASC As Integer
    Public ZK_Num_Label As Integer
    Public OperatePower As Byte '操作权限
    Public CloseForm As String '关闭窗口
    Public USB_Com As Boolean
    Public YzCode As Byte
    Public EventLog(,) As String
    ''' <summary>
    ''' All three names are unsized String arrays, each Nothing until assigned.
    ''' </summary>
    Public GetName(), GetActionName(), GetValue() As String
    ''' <summary>
    ''' A value type: copying ComCmd into a local and setting a field there leaves the shared ComCmd
    ''' unchanged.
    ''' </summary>
    Structure Cmd
        Public RConfig As Boolean
        Public WConfig As Boolean
        Public RemoteControl As Byte
        Public RData As Byte
        Public RModeConfig As Boolean
        Public RLCDDisPlay As Boolean
        Public ClrEventLog As Boolean
        Public ReadEventLog As Boolean
        Public ReadJZData As Boolean
        ''' <summary>
        ''' Unlike most flags here this is numeric, so it can carry a count or value, not just
        ''' on/off.
        ''' </summary>
        Public WriteJZData As UInteger
        Public WriteFlag As Boolean
        Public WriteChars As Boolean
        Public WriteLangString As Boolean
        Public ReadUcode As Boolean
    End Structure
    Public ComCmd As Cmd
    ''' <summary>
    ''' Default numbering gives 0, 1 and 2.
    ''' </summary>
    Enum Language
        简体中文
        英文
        其它
    End Enum
    ''' <summary>
    ''' Values run 0 to 5; 总数 equals the number of members before it, so it can size arrays indexed
    ''' by Action.
    ''' </summary>
    Enum Action As Byte
        报警停机
        跳闸停机
        不停机
        警告
        指示
        总数
    End Enum
    Public JZSJData() As UShort '校准数据保存 高位在前低位在后
    Public JZDataBuf() As UShort '校准数据缓冲
    Public RemoteContorlFlag As Byte = 1 '远程控制是否提示标记
    Public CancelFlag As Byte = 1 '取消标记
    ''' <summary>
    ''' Const members are shared, so they are used as C_Type.HGM7110 without an instance; only HGM
    ''' needs one.
    ''' </summary>
    Structure C_Type
        Public Const HGM7110 As String = "HGM7110" 'hgm7110，按键7个按键
        Public Const HGM7120 As String = "HGM7120" 'hgm7120，100/J1939，按键9个按键
        Public Const HGM7210 As String = "HGM7210" '以太网/无线，按键8个按键
        Public Const HGM7220 As String = "HGM7220" 'gsm功能，按键9个按键
        Public Const HGM7110DC As String = "HGM7110-DC"
        ''' <summary>
        ''' Mid(x, 1, 6) yields "HGM711" for HGM7110, HGM7110A and HGM7110-DC, and "HGM712" for
        ''' HGM7120 and HGM7120A.
        ''' </summary>
        Public Const HGM7110A As String = "HGM7110A" 'NOTE：由于以前软件版本没有A，因此使用时以Mid(CurrentType，1，6)来比较
        Public Const HGM7120A As String = "HGM7120A"
        Public HGM As String
    End Structure   '内容通讯
    Public Type10or20 As UShort = 1
    '指定配置类型(7110,7120,7210,7220)，用于修改临时缓冲区的值，保存修改部分的数据到配置区
    Public RealTimeControlType As String = C_Type.HGM7110 'HGM7100RT
    Public ConfigControlType As String = C_Type.HGM7110 'HGM7100CFG
    Public SpeedFlag As Boolean = True
    Public ControlTypeFlag As Boolean = False
    Public ByteNum As String = ""
    '显示缓冲区坐标 用于软键盘显示
    Public Wi As Short = 0 'HGM7200_PY2
    Public Si As Short = 0
    Public Oi As Short = 0 'HGM7200_PY10
    Public Qi As Short = 0
    Public WriteZiKuFlag As Boolean = True
    ''' <summary>
    ''' Eighteen strings: five sensor names, twelve input labels and one maintenance label; each is
    ''' Nothing until set.
    ''' </summary>
    Structure _Config_string
        Public 传感器1字符串 As String '15个字符
        Public 传感器2字符串 As String
        Public 传感器3字符串 As String
        Public 传感器4字符串 As String
        Public 传感器5字符串 As String
        Public 开关量输入口1显示字符串 As String '15个字符(最大)
        Public 开关量输入口2显示字符串 As String
        Public 开关量输入口3显示字符串 As String
        Public 开关量输入口4显示字符串 As String
        Public 开关量输入口5显示字符串 As String
        Public 开关量输入口6显示字符串 As String
        Public 开关量输入口7显示字符串 As String
        Public 开关量输入口8显示字符串 As String
        Public 开关量输入口9显示字符串 As String
        Public 开关量输入口10显示字符串 As String
        Public 开关量输入口11显示字符串 As String
        Public 开关量输入口12显示字符串 As String
        Public 维护报警显示字符串 As String '10个字符
    End Structure
    Public KeyName As String
    Public ActionType() As String '事件记录（报警动作类型）
    Public SensorIndex As Byte '传感器号
    Public InputIndex As Byte '开关量输入号显示序号
    Public ReturnFlag As Boolean
    Public LanguageNameStr As String
    Public LanguagePath As String
    Public WriteChinese As Boolean
    Public WriteOther As Boolean
    Public ConfigIndex As Byte '配置类型
    Public Config_string As _Config_string
    Public WStrWordUcodeFlag As Boolean
    Public Current_Curve_ID As Byte
    Public Current_ID As Byte
End Module
