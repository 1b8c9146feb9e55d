''' <summary>
''' Defaults of a new configuration, the parameter names that saving and printing write, and the
''' alarm names the event log shows.
''' </summary>
Module Initial_Value
    ''' <summary>The current curve Frm_Current_Curve shows and edits, in tenths.</summary>
    Structure Curve
        Public Points() As Point
    End Structure
    Public DisCurve As Curve

    ''' <summary>
    ''' Fills InitConfig with the defaults of the model in InitValue(0). Label blocks are spaces, the
    ''' curve is 4, 20, 30 ... 80 against 0, 100, 100 ... 100 (stored in tenths).
    ''' </summary>
    Sub IndataConfig_Init()
        ReDim InitConfig(900)
        InitConfig(40) = 50      '齿数
        InitConfig(41) = 1500    '额定转速
        InitConfig(42) = 90      '转速
        InitConfig(72) = 3       '起动次数
        InitConfig(74) = 24      '发电频率 %
        InitConfig(75) = 24      '转速 %
        InitConfig(76) = 200     '机油压力 kPa
        InitConfig(81) = 500     '额定频率 50.0Hz
        InitConfig(141) = 2      '上电模式
        InitConfig(143) = IIf(InitValue(1) = 0, 0, 1)
        ' A model with mains ("20") starts with the mains detection enabled.
        If InitValue(0).EndsWith("20") Or InitValue(0) = "HGM7120A" Then InitConfig(5) = 1
        For Each Start As Integer In {343, 386, 437, 480, 527, 570, 585, 600, 615, 630, 645, 660, 675, 690, 705, 720, 735, 750}
            For i As Integer = 0 To 9
                InitConfig(Start + i) = &H2020
            Next
        Next
        Dim X() As UShort = {40, 200, 300, 400, 500, 600, 700, 800}
        For i As Integer = 0 To 7
            InitConfig(HGM7200_PY15 + OtherConfig.曲线X1 + i) = X(i)
            InitConfig(HGM7200_PY15 + OtherConfig.曲线Y1 + i) = IIf(i = 0, 0, 1000)
        Next
    End Sub

    ''' <summary>
    ''' Names the parameters 0 to 900 by the block they sit in (Define's HGM7200_PY offsets), in the
    ''' current language: a block's name and the parameter's number inside it.
    ''' </summary>
    Sub Fun_Name_init()
        Dim Starts() As Integer = {0, HGM7200_PY1, HGM7200_PY2, HGM7200_PY3, HGM7200_PY4, HGM7200_PY5, HGM7200_PY6, HGM7200_PY7, HGM7200_PY8, _
            HGM7200_PY9, HGM7200_PY10, HGM7200_PY11, HGM7200_PY12, HGM7200_PY13, HGM7200_PY14, HGM7200_PY15, HGM7200_PY16}
        Dim Names_C() As String = {"基本参数", "成员数据个数", "成员帐号密码", "功能配置", "延迟定时", "额定参数", "保护禁止", "掉电保护使能", "保护输入", _
            "传感器调整程序", "历年事件记录", "开关量输入", "掉电计时保存", "时间表修改保存", "累计热机时间保存", "本次运行时间预置"}
        Dim Names_E() As String = {"Basic", "Member Data", "Member Account", "Function Config", "Delay Timers", "Rated Values", "Protection Inhibit", _
            "Power-down Protection", "Protection Inputs", "Sensor Adjust", "Event Records", "Digital Inputs", "Power-down Timing", _
            "Schedule", "Warm-up Time", "Run Time Preset"}
        ReDim GetName(900)
        Dim Block As Integer = 0
        For i As Integer = 0 To 900
            If i >= Starts(Block + 1) Then Block += 1
            GetName(i) = IIf(InitValue(1) = 0, Names_C(Block), Names_E(Block)) & (i - Starts(Block) + 1)
        Next
    End Sub

    ''' <summary>
    ''' Names of the alarm codes the event log reads: &amp;H10 + n shutdown alarms and &amp;HC0 + n
    ''' trip alarms; ActionType holds the action names.
    ''' </summary>
    Sub AlarmName()
        Dim Chinese As Boolean = (InitValue(1) = 0)
        Dim Shutdown_C() As String = {"紧急停机", "高温停机", "低油压停机", "超速停机", "欠速停机", "转速信号丢失", "发电过频", "发电欠频", _
            "发电过压", "发电欠压", "发电过流", "起动失败", "停机失败", "低燃油位停机"}
        Dim Shutdown_E() As String = {"Emergency Stop", "High Temp Shutdown", "Low OP Shutdown", "Over Speed", "Under Speed", "Loss of Speed", _
            "Gen Over Freq", "Gen Under Freq", "Gen Over Volt", "Gen Under Volt", "Gen Over Current", "Fail to Start", _
            "Fail to Stop", "Low Fuel Level"}
        ReDim GetActionName(255)
        For n As Integer = 0 To &H2F
            If n < Shutdown_C.Length Then
                GetActionName(&H10 + n) = IIf(Chinese, Shutdown_C(n), Shutdown_E(n))
            Else
                GetActionName(&H10 + n) = IIf(Chinese, "停机报警", "Shutdown Alarm ") & n
            End If
            GetActionName(&HC0 + n) = IIf(Chinese, "跳闸停机报警", "Trip Alarm ") & n
        Next
        ActionType = IIf(Chinese, Action_C, Action_E)
    End Sub
End Module
