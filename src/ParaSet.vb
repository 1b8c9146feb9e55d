''' <summary>
''' Message texts (Common.Info reads them through info_Text) and the option lists the pages and
''' printing show. Each _C list is Chinese and each _E list English, entry for entry.
''' </summary>
Module ParaSet
    ''' <summary>
    ''' The value of each member, counted from 0 in this order, is its index into info_Text_C and
    ''' info_Text_E. A member added or moved here needs its text at the same position in both
    ''' arrays, or an index would pick another message or run past the end. Member names put an
    ''' underscore where the text has a comma, since a name cannot hold the full-width comma.
    ''' </summary>
    Enum info_Text
        保存
        停机报警
        停机报警事件
        写入数据失败
        字库不正确_请与厂家联系
        密码错误或无权操作
        已连接
        开停机事件
        打印发生错误
        提示
        文件保存成功
        文件类型错误
        新建
        是否打开此应用程序
        未连接
        模块配置写入完成
        清除历史记录失败
        清除历史记录成功
        用户自定标签中存在以下新的字符_您可以通过USB连接后写入_或者您选择其它字符代替
        确定要取消
        确认将配置写入模块_非专业人员请勿操作
        网络检测失败
        警告
        警告报警
        误差太大_不能写入
        读历史记录失败
        读历史记录成功
        读取数据失败
        读取配置完成
        读取配置数据错误
        跳闸不停机报警
        跳闸停机报警
        跳闸报警
        退出
        错误
    End Enum
    ''' <summary>
    ''' Entry i is the Chinese text of the info_Text member whose value is i; 35 entries, one for
    ''' each member.
    ''' </summary>
    Public info_Text_C() As String = {"保存", "停机报警", "停机报警事件", "写入数据失败", "字库不正确，请与厂家联系", "密码错误或无权操作", "已连接", _
        "开停机事件", "打印发生错误", "提示", "文件保存成功", "文件类型错误", "新建", "是否打开此应用程序", "未连接", "模块配置写入完成", "清除历史记录失败", _
        "清除历史记录成功", "用户自定标签中存在以下新的字符，您可以通过USB连接后写入，或者您选择其它字符代替", "确定要取消", "确认将配置写入模块，非专业人员请勿操作", "网络检测失败", _
        "警告", "警告报警", "误差太大，不能写入", "读历史记录失败", "读历史记录成功", "读取数据失败", "读取配置完成", "读取配置数据错误", "跳闸不停机报警", "跳闸停机报警", _
        "跳闸报警", "退出", "错误"}
    ''' <summary>
    ''' Matched to the enum by position only, as the Chinese list is; several English texts say more
    ''' than the member name (the 新建 entry asks before replacing the configuration).
    ''' </summary>
    Public info_Text_E() As String = {"Save", "Shutdown Alarm", "Shutdown Alarm Event", "Writing data failed", _
        "The font is not correct, please contact the manufacturer", "Wrong password or no permission", _
        "Connected", "Start/Stop Event", "An error occurred while printing", "Prompt", "File saved", _
        "Wrong file type", "A new configuration replaces the current one. Continue?", _
        "The application is already running", "Not Connected", "Module configuration written", _
        "Clearing the event log failed", "Event log cleared", _
        "The user labels hold new characters; write them over USB, or choose other characters", _
        "Are you sure you want to cancel?", _
        "Write the configuration to the module? Not for non-professionals!", "Network check failed", _
        "Warning", "Warning Alarm", "The error is too large, it cannot be written", _
        "Reading the event log failed", "Event log read", "Reading data failed", _
        "Configuration read complete", "Error in the configuration data read", "Trip Alarm", _
        "Trip and Stop Alarm", "Trip and Stop Alarm", "Exit the program?", "Error"}
    ''' <summary>
    ''' In each _C/_E pair, one index picks the same option in either language, so both arrays must
    ''' keep equal length and order.
    ''' </summary>
    Public Action_C() As String = {"报警停机", "跳闸停机", "不停机", "警告", "指示"}
    Public Action_E() As String = {"Shutdown", "Trip and Stop", "Trip", "Warning", "Indication"}
    Public Av_C() As String = {"闭合有效", "断开有效"}
    Public Av_E() As String = {"Closed Active", "Open Active"}
    Public EngineType_C() As String = {"常规机组", "机型1", "机型2", "机型3", "机型4", "机型5", "机型6", "机型7", "机型8", "机型9"}
    Public EngineType_E() As String = {"Conventional", "Engine Type 1", "Engine Type 2", "Engine Type 3", _
        "Engine Type 4", "Engine Type 5", "Engine Type 6", "Engine Type 7", "Engine Type 8", "Engine Type 9"}
    ''' <summary>
    ''' Numbered gives 60 entries: index 0 is "00 未使用", and index 7 formats to "07 输入7", with the
    ''' number padded to two digits and then repeated unpadded.
    ''' </summary>
    Public Input_C() As String = Numbered("{0:00} 输入{0}", 60, "00 未使用")
    Public Input_E() As String = Numbered("{0:00} Input {0}", 60, "00 Not Used")
    ''' <summary>
    ''' These are built with the same arguments as Input_C and Input_E, so they hold equal texts.
    ''' Each call to Numbered makes a new array, so a change to one list leaves the other as it was.
    ''' </summary>
    Public Input7110DC_C() As String = Numbered("{0:00} 输入{0}", 60, "00 未使用")
    Public Input7110DC_E() As String = Numbered("{0:00} Input {0}", 60, "00 Not Used")
    Public InputAv_C() As String = {"闭合有效", "断开有效"}
    Public InputAv_E() As String = {"Closed Active", "Open Active"}
    Public InputRanage_C() As String = {"一直有效", "起动后有效", "从不有效"}
    Public InputRanage_E() As String = {"Always", "From Starting", "Never"}
    Public Language_C() As String = {"简体中文", "英文", "其它"}
    Public Language_E() As String = {"Simplified Chinese", "English", "Others"}
    Public MainsType_C() As String = {"三相四线", "三相三线", "单相两线", "两相三线"}
    Public MainsType_E() As String = {"3P4W", "3P3W", "1P2W", "2P3W"}
    ''' <summary>
    ''' There are 236 entries, and "{0:000}" pads to three digits: index 5 is "005 输出5" and the
    ''' last, index 235, is "235 输出235".
    ''' </summary>
    Public Output_C() As String = Numbered("{0:000} 输出{0}", 236, "000 未使用")
    Public Output_E() As String = Numbered("{0:000} Output {0}", 236, "000 Not Used")
    Public Output7110DC_C() As String = Numbered("{0:000} 输出{0}", 236, "000 未使用")
    Public Output7110DC_E() As String = Numbered("{0:000} Output {0}", 236, "000 Not Used")
    Public OutputAv_C() As String = {"闭合有效", "断开有效"}
    Public OutputAv_E() As String = {"Closed Active", "Open Active"}
    ''' <summary>
    ''' There are 16 entries: "未使用" at index 0, then curves 1 to 15 with no padding, such as "液位曲线3"
    ''' at index 3.
    ''' </summary>
    Public Percentage_C() As String = Numbered("液位曲线{0}", 16, "未使用")
    Public Percentage_E() As String = Numbered("Level Curve {0}", 16, "Not Used")
    Public Pressure_C() As String = Numbered("压力曲线{0}", 16, "未使用")
    Public Pressure_E() As String = Numbered("Pressure Curve {0}", 16, "Not Used")
    Public SensorType_C() As String = {"温度传感器", "温度传感器2", "压力传感器", "液位传感器"}
    Public SensorType_E() As String = {"Temperature Sensor", "Temperature Sensor 2", "Pressure Sensor", _
        "Level Sensor"}
    Public ShangDianModule_C() As String = {"停机模式", "手动模式", "自动模式"}
    Public ShangDianModule_E() As String = {"Stop Mode", "Manual Mode", "Auto Mode"}
    Public Temperature_C() As String = Numbered("温度曲线{0}", 16, "未使用")
    Public Temperature_E() As String = Numbered("Temperature Curve {0}", 16, "Not Used")

    ''' <summary>Count entries: the first as given, the rest from Pattern with their index.</summary>
    Private Function Numbered(ByVal Pattern As String, ByVal Count As Integer, ByVal First As String) As String()
        ' List(Count - 1) sets the upper bound, so the array has Count elements. Count must be at
        ' least 1: with 0 the array is empty and setting List(0) throws.
        Dim List(Count - 1) As String
        List(0) = First
        ' The loop starts at 1 so that index 0 keeps First. Each later entry formats its own
        ' index, so entry i always shows the number i.
        For i As Integer = 1 To Count - 1
            List(i) = String.Format(Pattern, i)
        Next
        Return List
    End Function
End Module
