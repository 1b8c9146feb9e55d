Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole navigation tree from two values: InitValue(1) picks the language (0 for
    ''' Chinese, 1 for English) and InitValue(0) is the model string. Three roots are added in a
    ''' fixed order: configuration, monitoring and calibration. The later code reaches the
    ''' monitoring and calibration roots as Nodes(1) and Nodes(2). Every caption must match a Case
    ''' string in TreeViewEvents exactly, or clicking the node opens nothing.
    ''' </summary>
    Public Sub TreeLanguage()
        '*****************************************
        '*   sourCe:树目录初始化　　　　　　　　　*
        '*   Dest:树目录初始化　　　　　　　　　　*
        '*   Assume：无　　　　　　　　　　　　　* 
        '*****************************************
        Dim Anode As TreeNodeCollection
        Dim Cnode As TreeNodeCollection
        Dim Ynode As TreeNodeCollection
        Dim SenNode As TreeNodeCollection
        Dim JdcNode As TreeNodeCollection
        Dim SbdcNode As TreeNodeCollection
        Dim SenNode2 As TreeNodeCollection
        Dim YcjNode As TreeNodeCollection
        Dim FzNode As TreeNodeCollection
        Dim XdcNode As TreeNodeCollection
        Dim XtxNode As TreeNodeCollection
        ' Under Mono, Nodes.Clear moves a selection node by node and raises AfterSelect while the tree
        ' is half cleared; with no selection the rebuild raises nothing.
        TreeView1.SelectedNode = Nothing
        ' Only the values 0 and 1 build a tree. Any other language value falls through both
        ' branches and leaves the old nodes in place.
        If InitValue(1) = 0 Then
            '中文树目录
            TreeView1.Nodes.Clear()
            ' The tree is filled between BeginUpdate and the EndUpdate at the end of the method,
            ' so the many Add calls do not repaint the control one by one.
            TreeView1.BeginUpdate()
            TreeView1.Nodes.Add("模块配置")
            ' EndsWith("10") covers the plain models whose names end in 10. The -DC and A variants
            ' end in other characters, so they are listed by name to get the same layout.
            If InitValue(0).EndsWith("10") Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                ' The two-argument Add sets the key equal to the caption. This is what lets later
                ' lines find a node with Nodes("caption"), whose position can shift from model to
                ' model.
                Anode = TreeView1.Nodes(0).Nodes
                Anode.Add("定时器设置", "定时器设置")
                Anode.Add("发动机设置", "发动机设置")

                ' The -DC model has no generator page. Every lookup of the generator node further
                ' down sits behind the same test.
                If InitValue(0) <> "HGM7110-DC" Then
                    Anode.Add("发电机设置", "发电机设置")
                End If
                Anode.Add("负载设置", "负载设置")
                Anode.Add("开关设置", "开关设置")
                Anode.Add("模拟传感器设置", "模拟传感器设置")
                Anode.Add("开关量输入口设置", "开关量输入口设置")
                Anode.Add("继电器输出口设置", "继电器输出口设置")
                Anode.Add("模块设置", "模块设置")
                ' The schedule, maintenance and GSM nodes are added with a caption only. They are
                ' never looked up by key; TreeViewEvents matches them by their text.
                If InitValue(0) = "HGM7210" Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                    Anode.Add("调度设置")
                    Anode.Add("定时不开机及维护设置")
                End If
                If InitValue(0) = "HGM7210" Then
                    Anode.Add("GSM设置")
                End If

                If InitValue(0) <> "HGM7110-DC" Then
                    Anode.Add("选择性配置", "选择性配置")
                End If
                Anode.Add("其他设置", "其他设置")

                ' The battery-bank subtree is built only for the -DC model. Its children are found
                ' through the parent's key, which was set one line earlier.
                If InitValue(0) = "HGM7110-DC" Then
                    Anode.Add("蓄电池组设置", "蓄电池组设置")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("充电设置")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("充电电压及电流设置")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("1#电池组")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("控制设置")
                End If
                Anode = Nothing
                ' Nodes(1) is the engine node only because the timers node is always added first
                ' in this branch. Inserting any node ahead of these two would hang the engine
                ' pages under the wrong parent.
                SenNode = TreeView1.Nodes(0).Nodes(1).Nodes
                SenNode.Add("发动机选项")
                SenNode.Add("发动机电池电压")
                SenNode.Add("转速设置")
                SenNode = Nothing
                If InitValue(0) <> "HGM7110-DC" Then
                    ' The generator node is found by key because it is missing for the -DC model.
                    ' For the same reason, every node after it sits one index earlier for that
                    ' model.
                    Cnode = TreeView1.Nodes(0).Nodes("发电机设置").Nodes
                    Cnode.Add("发电机选项")
                    Cnode.Add("发电机电压")
                    Cnode.Add("发电机频率")
                    Cnode = Nothing
                End If

                ' The sensor node is looked up by key rather than by index, since its position
                ' moves by one depending on whether a generator node was added.
                SenNode = TreeView1.Nodes(0).Nodes("模拟传感器设置").Nodes
                SenNode.Add("温度传感器")
                SenNode.Add("压力传感器")
                SenNode.Add("液位传感器")
                If InitValue(0) = "HGM7210" Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                    SenNode.Add("可编程传感器1")
                    SenNode.Add("可编程传感器2")
                ElseIf InitValue(0) = "HGM7110" Then
                End If
                SenNode = Nothing
                YcjNode = TreeView1.Nodes(0).Nodes("继电器输出口设置").Nodes
                ' This child has the same caption as its parent. TreeViewEvents maps both to the
                ' relay-output form, so clicking either opens the same page.
                YcjNode.Add("继电器输出口设置")
                ' The -DC model gets the three combined outputs but none of the six time-window
                ' outputs.
                If InitValue(0) <> "HGM7110-DC" Then
                    YcjNode.Add("自定义时间段输出1")
                    YcjNode.Add("自定义时间段输出2")
                    YcjNode.Add("自定义时间段输出3")
                    YcjNode.Add("自定义时间段输出4")
                    YcjNode.Add("自定义时间段输出5")
                    YcjNode.Add("自定义时间段输出6")
                End If
                YcjNode.Add("自定义组合输出1-2")
                YcjNode.Add("自定义组合输出3-4")
                YcjNode.Add("自定义组合输出5-6")
                YcjNode = Nothing
                ' The alternative-configuration node exists only when the model is not -DC, so its
                ' children are added under the same test.
                If InitValue(0) <> "HGM7110-DC" Then
                    FzNode = TreeView1.Nodes(0).Nodes("选择性配置").Nodes
                    FzNode.Add("配置1")
                    FzNode.Add("配置2")
                    FzNode.Add("配置3")
                    FzNode = Nothing
                End If

            ElseIf InitValue(0).EndsWith("20") Or InitValue(0) = "HGM7120A" Then
                ' Here the first ten nodes are added on every path. That makes the fixed indices
                ' below valid: 0 mains, 2 engine, 3 generator, 6 sensor, 8 relay outputs.
                Anode = TreeView1.Nodes(0).Nodes
                Anode.Add("市电设置", "市电设置")
                Anode.Add("定时器设置", "定时器设置")
                Anode.Add("发动机设置", "发动机设置")
                Anode.Add("发电机设置", "发电机设置")
                Anode.Add("负载设置", "负载设置")
                Anode.Add("开关设置", "开关设置")
                Anode.Add("模拟传感器设置", "模拟传感器设置")
                Anode.Add("开关量输入口设置", "开关量输入口设置")
                Anode.Add("继电器输出口设置", "继电器输出口设置")
                Anode.Add("模块设置", "模块设置")
                If InitValue(0) = "HGM7220" Or InitValue(0) = "HGM7120A" Then
                    Anode.Add("调度设置")
                    Anode.Add("定时不开机及维护设置")
                End If
                If InitValue(0) = "HGM7220" Then
                    Anode.Add("GSM设置")
                ElseIf InitValue(0) = "HGM7120" Then

                End If
                ' The alternative-configuration node is the only optional-area node added with a
                ' key, because its children are later found with Nodes("选择性配置").
                Anode.Add("选择性配置", "选择性配置")
                Anode = Nothing
                ' Index 0 is the mains node, the first child added in this branch.
                SbdcNode = TreeView1.Nodes(0).Nodes(0).Nodes
                SbdcNode.Add("市电选项")
                SbdcNode.Add("市电电压")
                SbdcNode.Add("市电频率")
                SbdcNode = Nothing
                JdcNode = TreeView1.Nodes(0).Nodes(2).Nodes
                JdcNode.Add("发动机选项")
                JdcNode.Add("发动机电池电压")
                JdcNode.Add("转速设置")
                JdcNode = Nothing
                XdcNode = TreeView1.Nodes(0).Nodes(3).Nodes
                XdcNode.Add("发电机选项")
                XdcNode.Add("发电机电压")
                XdcNode.Add("发电机频率")
                XdcNode = Nothing
                SenNode2 = TreeView1.Nodes(0).Nodes(6).Nodes
                SenNode2.Add("温度传感器")
                SenNode2.Add("压力传感器")
                SenNode2.Add("液位传感器")
                If InitValue(0) = "HGM7220" Or InitValue(0) = "HGM7120A" Then
                    SenNode2.Add("可编程传感器1")
                    SenNode2.Add("可编程传感器2")
                ElseIf InitValue(0) = "HGM7120" Then

                End If
                SenNode2 = Nothing
                ' Index 8 counts mains, timers, engine, generator, load, switch, sensor and
                ' digital inputs ahead of the relay node. Reordering the Add calls above would
                ' break it.
                YcjNode = TreeView1.Nodes(0).Nodes(8).Nodes
                YcjNode.Add("继电器输出口设置")

                YcjNode.Add("自定义时间段输出1")
                YcjNode.Add("自定义时间段输出2")
                YcjNode.Add("自定义时间段输出3")
                YcjNode.Add("自定义时间段输出4")
                YcjNode.Add("自定义时间段输出5")
                YcjNode.Add("自定义时间段输出6")
                YcjNode.Add("自定义组合输出1-2")
                YcjNode.Add("自定义组合输出3-4")
                YcjNode.Add("自定义组合输出5-6")
                YcjNode = Nothing
                ' The key lookup is used here because the schedule, stop and GSM nodes before this
                ' one vary by model, so its index is not fixed.
                XtxNode = TreeView1.Nodes(0).Nodes("选择性配置").Nodes
                XtxNode.Add("配置1")
                XtxNode.Add("配置2")
                XtxNode.Add("配置3")
                XtxNode = Nothing
            End If

            '****************
            '模块监控
            '****************
            TreeView1.Nodes.Add("模块监控")
            ' Nodes(1) is the monitoring root, added right after the configuration root.
            With TreeView1.Nodes(1).Nodes
                .Add("模拟显示")
                ' The monitoring subtree is chosen by RealTimeControlType, not by the model being
                ' edited. A -DC type omits the generator-status page.
                If RealTimeControlType = "HGM7110-DC" Then

                Else
                    .Add("发电机组状态")
                End If
                .Add("数据显示")
                ' &H1C20, &H1BBD and &H1BBC are 7200, 7101 and 7100, the same values
                ' TreeViewEvents tests. Only 7100 gets the shorter module-info caption; every
                ' other value, ReadType included, gets the combined event-log caption.
                If (RealTimeData(170) = &H1C20 Or RealTimeData(170) = &H1BBD Or RealTimeData(170) = ReadType) Then
                    .Add("历史记录及模块信息")
                ElseIf RealTimeData(170) = &H1BBC Then
                    .Add("模块信息")
                Else
                    .Add("历史记录及模块信息")
                End If
            End With
            '**********************
            '模块校准
            '**********************
            TreeView1.Nodes.Add("模块校准")
            ' Nodes(2) is the calibration root, the third root added.
            TreeView1.Nodes(2).Nodes.Add("日期/时间及累计数据")
            ' The data-calibration page is listed only when PNodeIndex is 2 and ChildIndex is 1.
            ' Otherwise only the date and time page appears under calibration.
            If PNodeIndex = 2 And ChildIndex = 1 Then
                TreeView1.Nodes(2).Nodes.Add("数据校准")
            End If
        ElseIf InitValue(1) = 1 Then
            ' The English tree mirrors the Chinese one node for node. The captions differ, and
            ' they are the English strings TreeViewEvents matches.
            TreeView1.Nodes.Clear()
            TreeView1.Nodes.Add("Edit Config")
            ' The "20" test comes first here and the "10" test comes first in the Chinese branch.
            ' The two sets of names do not overlap, so the order does not change the result.
            If InitValue(0).EndsWith("20") Or InitValue(0) = "HGM7120A" Then
                Anode = TreeView1.Nodes(0).Nodes
                Anode.Add("Mains")
                Anode.Add("Timers")
                Anode.Add("Engine")
                Anode.Add("Generator")
                Anode.Add("Load")
                Anode.Add("Switch")
                Anode.Add("Sensor")
                Anode.Add("Digital Inputs")
                Anode.Add("Relay Outputs")
                Anode.Add("Module")
                If InitValue(0) = "HGM7220" Or InitValue(0) = "HGM7120A" Then
                    Anode.Add("Scheduled")
                    Anode.Add("Stop")
                End If
                If InitValue(0) = "HGM7220" Then
                    Anode.Add("GSM")
                ElseIf InitValue(0) = "HGM7120" Then
                End If
                Anode.Add("Alternative Config", "Alternative Config")
                Anode = Nothing
                SbdcNode = TreeView1.Nodes(0).Nodes(0).Nodes
                SbdcNode.Add("Mains Options")
                SbdcNode.Add("Mains Voltage")
                SbdcNode.Add("Mains Frequency")
                SbdcNode = Nothing
                JdcNode = TreeView1.Nodes(0).Nodes(2).Nodes
                JdcNode.Add("Engine Options")
                JdcNode.Add("Engine Battery Voltage")
                JdcNode.Add("Speed Settings")
                JdcNode = Nothing
                XdcNode = TreeView1.Nodes(0).Nodes(3).Nodes
                XdcNode.Add("Gens Options")
                XdcNode.Add("Gens Voltage")
                XdcNode.Add("Gens Frequency")
                XdcNode = Nothing
                SenNode2 = TreeView1.Nodes(0).Nodes(6).Nodes
                SenNode2.Add("Temperature Sensor")
                SenNode2.Add("Oil Pressure Sensor")
                SenNode2.Add("Fuel Level Sensor")
                If InitValue(0) = "HGM7220" Or InitValue(0) = "HGM7120A" Then
                    SenNode2.Add("Config Sensor 1")
                    SenNode2.Add("Config Sensor 2")
                ElseIf InitValue(0) = "HGM7120" Then

                End If
                SenNode2 = Nothing
                ' The same fixed index 8 as in the Chinese branch. It holds because the ten nodes
                ' before it are added unconditionally.
                YcjNode = TreeView1.Nodes(0).Nodes(8).Nodes
                YcjNode.Add("Relay Outputs")
                YcjNode.Add("UserDefinedTime1")
                YcjNode.Add("UserDefinedTime2")
                YcjNode.Add("UserDefinedTime3")
                YcjNode.Add("UserDefinedTime4")
                YcjNode.Add("UserDefinedTime5")
                YcjNode.Add("UserDefinedTime6")
                YcjNode.Add("UserCombiOutput1-2")
                YcjNode.Add("UserCombiOutput3-4")
                YcjNode.Add("UserCombiOutput5-6")
                YcjNode = Nothing
                XtxNode = TreeView1.Nodes(0).Nodes("Alternative Config").Nodes
                XtxNode.Add("Alternative 1")
                XtxNode.Add("Alternative 2")
                XtxNode.Add("Alternative 3")
                XtxNode = Nothing
            ElseIf InitValue(0).EndsWith("10") Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                ' Unlike the 20-series branch, these nodes get keys because generator and
                ' alternative config may be absent. The nodes after them are therefore found by
                ' key, not by index.
                Anode = TreeView1.Nodes(0).Nodes
                Anode.Add("Timers", "Timers")
                Anode.Add("Engine", "Engine")
                If InitValue(0) <> "HGM7110-DC" Then
                    Anode.Add("Generator", "Generator")
                End If

                Anode.Add("Load", "Load")
                Anode.Add("Switch", "Switch")
                Anode.Add("Sensor", "Sensor")
                Anode.Add("Digital Inputs", "Digital Inputs")
                Anode.Add("Relay Outputs", "Relay Outputs")
                Anode.Add("Module", "Module")
                If InitValue(0) = "HGM7210" Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                    Anode.Add("Scheduled")
                    Anode.Add("Stop")
                End If
                If InitValue(0) = "HGM7210" Then
                    Anode.Add("GSM")
                ElseIf InitValue(0) = "HGM7110" Then
                End If
                If InitValue(0) <> "HGM7110-DC" Then
                    Anode.Add("Alternative Config", "Alternative Config")
                End If
                Anode.Add("Other", "Other")
                If InitValue(0) = "HGM7110-DC" Then
                    ' The key stays Chinese while the caption is English. That lets the lines
                    ' below use the same lookup as the Chinese branch.
                    Anode.Add("蓄电池组设置", "Acc. Config")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("Charge Config")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("Voltage and Current")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("Acc. 1#")
                    TreeView1.Nodes(0).Nodes("蓄电池组设置").Nodes.Add("Control Config")
                End If
                Anode = Nothing
                ' The engine node is found by key here, while the Chinese branch uses index 1.
                ' Both reach the same node.
                SenNode = TreeView1.Nodes(0).Nodes("Engine").Nodes
                SenNode.Add("Engine Options")
                SenNode.Add("Engine Battery Voltage")
                SenNode.Add("Speed Settings")
                SenNode = Nothing
                If InitValue(0) <> "HGM7110-DC" Then
                    Cnode = TreeView1.Nodes(0).Nodes("Generator").Nodes
                    Cnode.Add("Gens Options")
                    Cnode.Add("Gens Voltage")
                    Cnode.Add("Gens Frequency")
                    Cnode = Nothing
                End If

                Ynode = TreeView1.Nodes(0).Nodes("Sensor").Nodes
                Ynode.Add("Temperature Sensor")
                Ynode.Add("Oil Pressure Sensor")
                Ynode.Add("Fuel Level Sensor")
                If InitValue(0) = "HGM7210" Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                    Ynode.Add("Config Sensor 1")
                    Ynode.Add("Config Sensor 2")
                ElseIf InitValue(0) = "HGM7110" Then
                End If
                Ynode = Nothing
                ' As in the Chinese branch, the first child shares the parent caption and opens
                ' the same relay form.
                YcjNode = TreeView1.Nodes(0).Nodes("Relay Outputs").Nodes
                YcjNode.Add("Relay Outputs")
                If InitValue(0) <> "HGM7110-DC" Then
                    YcjNode.Add("UserDefinedTime1")
                    YcjNode.Add("UserDefinedTime2")
                    YcjNode.Add("UserDefinedTime3")
                    YcjNode.Add("UserDefinedTime4")
                    YcjNode.Add("UserDefinedTime5")
                    YcjNode.Add("UserDefinedTime6")
                End If
                YcjNode.Add("UserCombiOutput1-2")
                YcjNode.Add("UserCombiOutput3-4")
                YcjNode.Add("UserCombiOutput5-6")
                YcjNode = Nothing
                If InitValue(0) <> "HGM7110-DC" Then
                    FzNode = TreeView1.Nodes(0).Nodes("Alternative Config").Nodes
                    FzNode.Add("Alternative 1")
                    FzNode.Add("Alternative 2")
                    FzNode.Add("Alternative 3")
                    FzNode = Nothing
                End If

            End If
            '****************
            '模块监控
            '****************
            TreeView1.Nodes.Add("Module Monitoring")
            ' The monitoring subtree follows the same rules as the Chinese one, including the
            ' RealTimeControlType test and the 7100 check on RealTimeData(170).
            With TreeView1.Nodes(1).Nodes
                .Add("Analog Display")
                If RealTimeControlType = "HGM7110-DC" Then

                Else
                    .Add("Generator Status")
                End If

                .Add("Data Display")

                If (RealTimeData(170) = &H1C20 Or RealTimeData(170) = &H1BBD Or RealTimeData(170) = ReadType) Then
                    .Add("Event Log And Module Info")
                ElseIf RealTimeData(170) = &H1BBC Then
                    .Add("Module Info")
                Else
                    .Add("Event Log And Module Info")
                End If
            End With
            '**********************
            '模块校准
            '**********************
            TreeView1.Nodes.Add("Module Adjust")
            TreeView1.Nodes(2).Nodes.Add("Data/Time And Accumulation")
            If PNodeIndex = 2 And ChildIndex = 1 Then
                TreeView1.Nodes(2).Nodes.Add("Data Adjust")
            End If
        End If
        ' Closes the BeginUpdate from the Chinese branch and repaints the rebuilt tree.
        TreeView1.EndUpdate()

    End Sub
    ''' <summary>
    ''' The main window is disabled so it takes no input while the About form is open.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Me.Enabled = False
        Frm_About.Show()

    End Sub

    ''' <summary>
    ''' Opens the password dialog first. Cancelling it stops here, before any permission check.
    ''' </summary>
    Private Sub 密码修改ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 操作权限ToolStripMenuItem.Click

        If InPW.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The operator-settings dialog opens only when OperatePower is above zero after the
        ' password dialog closes.
        If OperatePower > 0 Then
            OperateSet.ShowDialog()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Asks for confirmation and acts only on OK. Clearing CancelFlag is the whole effect, and
        ' DoEvents then processes pending window messages at once.
        If MsgBox(Info(ParaSet.info_Text.确定要取消), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Info(ParaSet.info_Text.警告)) = MsgBoxResult.Ok Then
            CancelFlag = 0
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Checks for a newer release. It compares the running product version with a version string
    ''' scraped from a web page, then offers to open the download in the shell.
    ''' </summary>
    Private Sub 在线更新ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 在线更新ToolStripMenuItem.Click
        Dim BV As MsgBoxResult
        Dim NewUpDateNo As String
        Dim OldVersionNo As String
        ' ProductVersion comes from the running assembly and is the local side of the comparison.
        OldVersionNo = System.Windows.Forms.Application.ProductVersion.ToString
        If My.Computer.Network.IsAvailable Then
            ' GetPage sets NetErr as well as returning text, so NetErr must be read after this
            ' call and before the result is trusted.
            NewUpDateNo = GetPage("http://www.genset-vendor.example/ziliao.html")

            ' A request failure is reported as a network error even though the network was seen as
            ' available.
            If NetErr = True Then
                MsgBox(Info(ParaSet.info_Text.网络检测失败))
            Else
                ' An empty result means the page was read but no line held a matching download
                ' link.
                If Len(NewUpDateNo) = 0 Then
                    If InitValue(1) = 0 Then
                        MsgBox("该型号控制器的测试软件尚未上传," & vbCrLf & "请通知厂商添加!")
                    ElseIf InitValue(1) = 1 Then
                        MsgBox("Doesn't upload this type of module's test soft," & vbCrLf & "and please inform manufacturer to add!")
                    End If
                Else
                    ' ChkVersionType returns a code that picks the message. 0 offers the download,
                    ' 1 reports the version is current, and 2 and 3 report a bad version number.
                    Select Case ChkVersionType(OldVersionNo, NewUpDateNo)
                        Case 0
                            If InitValue(1) = 0 Then
                                BV = MsgBox("当前版本:V" & OldVersionNo & vbCrLf & "最新版本:" & NewUpDateNo & vbCrLf & "您确定要更新吗?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical, "提示")
                            ElseIf InitValue(1) = 1 Then
                                BV = MsgBox("Current Version:V" & OldVersionNo & vbCrLf & "Latest Version:" & NewUpDateNo & vbCrLf & "Are you sure you want to update it?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.Critical)
                            End If
                            If BV = MsgBoxResult.Ok Then
                                ' The scraped version is escaped before it is appended to the
                                ' download path, so characters such as spaces cannot split the
                                ' shell command. For example, "1.2 b" becomes "1.2%20b".
                                Shell("explorer.exe http://www.genset-vendor.example/soft/shuomingshu/HGM7X00" & Uri.EscapeDataString(NewUpDateNo) & ".rar")
                            ElseIf BV = MsgBoxResult.Cancel Then
                            End If
                        ' Code 1 only informs the user; nothing is downloaded.
                        Case 1
                            If InitValue(1) = 0 Then
                                MsgBox("当前版本:" & OldVersionNo & vbCrLf & "您的测试软件已经是最新版本!")
                            ElseIf InitValue(1) = 1 Then
                                MsgBox("Current Version:" & OldVersionNo & vbCrLf & "Your test software is the latest version!")
                            End If
                        ' Codes 2 and 3 show the same English text but slightly different Chinese
                        ' text.
                        Case 2
                            If InitValue(1) = 0 Then
                                MsgBox("您的版本号有误，请通知厂商！")
                            ElseIf InitValue(1) = 1 Then
                                MsgBox("The version is wrong,inform the manufacturer  please!")
                            End If
                        Case 3
                            If InitValue(1) = 0 Then
                                MsgBox("版本号有误，请通知厂商！")
                            ElseIf InitValue(1) = 1 Then
                                MsgBox("The version is wrong,inform the manufacturer  please!")
                            End If
                    End Select
                End If

            End If
        Else
            MsgBox(Info(ParaSet.info_Text.网络检测失败))
        End If
    End Sub
    ''' <summary>
    ''' Fetches the page and returns the text between the download path prefix and the closing
    ''' ".rar" plus quote on the first line that matches. If nothing is found, it returns an empty
    ''' string.
    ''' </summary>
    Public Function GetPage(ByVal WebUrl As String) As String
        Dim REQ As System.Net.HttpWebRequest
        Dim RES As System.Net.HttpWebResponse
        Dim uri As System.Uri
        uri = New System.Uri(WebUrl)
        ' The lazy group stops at the first ".rar" followed by a quote, so several links on one
        ' line yield only the first.
        Dim pattern As String = "soft/shuomingshu/HGM7X00(.*?).rar" & Chr(34)
        Dim s1 As String = "soft/shuomingshu/HGM7X00"
        Dim regOK As New Regex(pattern, RegexOptions.Multiline)
        Dim Str As String = ""
        Try
            REQ = DirectCast(WebRequest.Create(uri), HttpWebRequest)
            REQ.Method = "GET"
            RES = DirectCast(REQ.GetResponse(), HttpWebResponse)
            REQ.KeepAlive = False
            ' The page is decoded as GB2312, so its Chinese text and the link line read correctly.
            Dim sr1 As New IO.StreamReader(RES.GetResponseStream(), System.Text.Encoding.GetEncoding("GB2312"))
            Do While Not sr1.EndOfStream
                Str = sr1.ReadLine
                ' Each line is tested on its own. A link split across two lines is never found.
                If regOK.IsMatch(Str) = True Then
                    Str = regOK.Match(Str).Value
                    If Str.Contains(".rar" & Chr(34)) Then
                        ' Stripping the prefix and the suffix leaves only the version part. For
                        ' example, a match ending in "HGM7X00V1.5.rar" plus a quote becomes
                        ' "V1.5".
                        Str = Str.Replace(s1, "")
                        Str = Str.Replace(".rar" & Chr(34), "")
                        Exit Do
                    End If
                Else
                    ' Clearing Str on each non-matching line means that reaching the end of the
                    ' page without a match returns an empty string.
                    Str = ""
                End If
            Loop
            RES.Close()
            ' NetErr is reset on success, so an old failure flag from an earlier call does not
            ' linger.
            NetErr = False
            GetPage = Str
        Catch ex As Exception
            ' On any exception the caller sees NetErr as True. The returned text is whatever had
            ' been read up to the failure.
            NetErr = True
            GetPage = Str
        End Try
    End Function

    ''' <summary>
    ''' Starts a new configuration for a 7110 or 7120 model after the user confirms. It resets the
    ''' working parameters and rebuilds the tree for the chosen model.
    ''' </summary>
    Private Sub HGM7110ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HGM7110ToolStripMenuItem2.Click, HGM7120ToolStripMenuItem2.Click, HGM7110MenuItem.Click, HGM7120MenuItem.Click
        Dim Menu As ToolStripMenuItem
        Dim str As String = ""
        If MsgBox(Info(ParaSet.info_Text.新建), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Info(ParaSet.info_Text.警告)) = MsgBoxResult.Ok Then
            ' The open child form is closed first, so no page keeps showing values from the
            ' discarded configuration.
            fr.Close()
            Menu = DirectCast(sender, ToolStripMenuItem)
            ' The model is the first seven characters of the menu item's name. For example,
            ' "HGM7110MenuItem" gives "HGM7110", so every handled item's name must begin with the
            ' model string.
            str = Menu.Name.Substring(0, 7)
            InitValue(0) = str
            '参数初始化
            IndataConfig_Init()
            ' The defaults in InitConfig are copied into IndataConfig from index 0, replacing the
            ' working parameter values.
            InitConfig.CopyTo(IndataConfig, 0)
            Text = str
            ToolStripTextBox4.Visible = False
            ToolStripLabel4.Visible = False
            ' Only the two base models reach this handler, so StartsWith picks one of the two menu
            ' states.
            If str.StartsWith("HGM7110") Then
                FreshMenuSelect("HGM7110", False)
            ElseIf str.StartsWith("HGM7120") Then
                FreshMenuSelect("HGM7120", False)
            End If
            ToolStripTextBox4.Text = ""
            ' The tree is rebuilt after InitValue(0) is set, because TreeLanguage chooses its
            ' nodes from that value.
            TreeLanguage()
            TreeView1.Nodes(0).Expand()
            ' The first configuration child is selected after the rebuild, because TreeLanguage
            ' clears the selection before rebuilding.
            TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(0)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the 7110 and 7120 handler, for the 7210 and 7220 models, whose extra
    ''' schedule and GSM nodes come from TreeLanguage.
    ''' </summary>
    Private Sub HGM7220ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HGM7210ToolStripMenuItem.Click, HGM7220ToolStripMenuItem.Click, HGM7210MenuItem.Click, HGM7220MenuItem.Click
        Dim Menu As ToolStripMenuItem
        Dim str As String = ""
        If MsgBox(Info(ParaSet.info_Text.新建), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Info(ParaSet.info_Text.警告)) = MsgBoxResult.Ok Then
            fr.Close()
            Menu = DirectCast(sender, ToolStripMenuItem)
            ' As in the other handler, the menu item names must start with the seven-character
            ' model string, such as "HGM7210".
            str = Menu.Name.Substring(0, 7)
            InitValue(0) = str
            '参数初始化
            IndataConfig_Init()
            InitConfig.CopyTo(IndataConfig, 0)
            Text = str
            ToolStripTextBox4.Visible = False
            ToolStripLabel4.Visible = False
            If str.StartsWith("HGM7210") Then
                FreshMenuSelect("HGM7210", False)
            ElseIf str.StartsWith("HGM7220") Then
                FreshMenuSelect("HGM7220", False)
            End If
            ToolStripTextBox4.Text = ""
            TreeLanguage()
            TreeView1.Nodes(0).Expand()
            TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes(0)
        End If
    End Sub
End Class
