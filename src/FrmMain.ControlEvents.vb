' Handles the main window's events for a device configuration tool. It allows only one running
' copy, fills the address and serial-port pickers, switches the interface language, and runs a
' timer loop that polls the device and shows link and alarm status. User actions here set shared
' state that the polling routine on the timer reads: InitValue (index 1 holds the language, index
' 2 the port name), ModAddr, fr (the current child form) and the ComCmd flags. Load runs ComCheck
' before the language switch, and it sets LFlag only afterwards, so that first switch skips
' closing fr. Save writes every configuration entry as a name=value line to a .hgm file, and falls
' back to Save As when the current path fails.
Imports System.IO.Ports
Imports System.Windows.Forms
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "变量定义"
#End Region

#Region "控件事件"
    '键盘点击事件
    '参数：sender->事件源
    '     e->事件参数
    Private Sub FrmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl+J arrives as a line feed and Ctrl+Z as character 26. Each is appended to KeyName,
        ' and any other key clears it, so a match needs exactly these two keys starting from an
        ' empty buffer. Pressing Ctrl+J twice gives "JJ" and then "JJZ", which cannot match until
        ' some other key clears the buffer.
        If e.KeyChar = vbLf Then
            KeyName &= "J"
        ElseIf e.KeyChar = Chr(26) Then
            KeyName &= "Z"
        Else
            KeyName = ""
        End If
        ' The sequence toggles the calibration entry under node 2. If a second child exists, it is
        ' removed and selection moves to node 1. Otherwise the entry is added in the current
        ' language and selected, and ChildIndex and PNodeIndex are set to point at it.
        If KeyName = "JZ" Then
            If TreeView1.Nodes(2).Nodes.Count > 1 Then
                TreeView1.Nodes(2).Nodes(1).Remove()
                TreeView1.SelectedNode = TreeView1.Nodes(1)
            Else
                If InitValue(1) = 0 Then
                    TreeView1.Nodes(2).Nodes.Add("数据校准")
                Else
                    TreeView1.Nodes(2).Nodes.Add("Data Adjust")
                End If
                TreeView1.SelectedNode = TreeView1.Nodes(2).Nodes(1)
                ChildIndex = 1
                PNodeIndex = 2
            End If
            ' The buffer is cleared after a match, so the next toggle needs the full sequence
            ' again.
            KeyName = ""
        End If
    End Sub

    '窗体LOAD事件
    '参数：sender->事件源
    '     e->事件参数
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Counting the processes that share this executable's name detects a second running copy;
        ' the new copy shows a message and closes its window.
        Dim Str = Process.GetCurrentProcess.ProcessName
        Dim mylen As Integer = Process.GetProcessesByName(Str).Length
        If mylen > 1 Then
            MsgBox(Info(info_Text.是否打开此应用程序))
            Close()
        End If
        Dim i As Integer
        ToolStripTextBox3.BeginUpdate()
        ' Valid module addresses are 1 to 254, the same range the TextChanged handler enforces.
        For i = 1 To 254
            ToolStripTextBox3.Items.Add(i)
        Next
        ToolStripTextBox3.EndUpdate()
        '串口检测
        Works()
        ' ComCheck rebuilds both port lists, restores the port saved in InitValue(2) and may open
        ' it.
        ComCheck()
        TreeView1.Nodes.Clear()
        ' PerformClick runs the language handler while LFlag is still False, so it only relabels
        ' the tree and the form and does not close fr.
        If InitValue(1) = 0 Then
            中文ToolStripMenuItem.PerformClick()
        ElseIf InitValue(1) = 1 Then
            英文ToolStripMenuItem.PerformClick()
        End If
        LFlag = True
        ' If the first node has no children, a configuration node is appended and the model in
        ' InitValue(0) is set. The config-file path box is also emptied and hidden, which makes
        ' the Save command fall through to Save As.
        If TreeView1.Nodes(0).Nodes.Count = 0 Then
            If InitValue(1) = 0 Then
                TreeView1.Nodes.Add("模块配置")
            Else
                TreeView1.Nodes.Add("Edit Config")
            End If
            InitValue(0) = "HGM7210"
            ToolStripTextBox4.Text = ""
            ToolStripTextBox4.Visible = False
            ToolStripLabel4.Visible = False
        End If
        TreeView1.Nodes(0).Expand()
        ' Nodes(1) is indexed directly, so the tree must hold at least two root nodes at this
        ' point.
        TreeView1.SelectedNode = TreeView1.Nodes(1)
        WindowState = FormWindowState.Maximized  '设置为最大化样式
    End Sub


    '模块地址选择事件
    '参数：sender->事件源
    '     e->事件参数
    Private Sub ToolStripTextBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.SelectedIndexChanged
        ' Keeps ModAddr in step when an address is picked from the list instead of typed.
        ModAddr = ToolStripTextBox3.Text
    End Sub

    '模块地址改变事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：确认对输入的模块地址判断，
    '     地址<1或>254 ->自动设置为1
    Private Sub ToolStripTextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox3.TextChanged
        ' Val turns non-numeric text into 0, so anything outside 1 to 254 becomes 1. IIf evaluates
        ' all three arguments before choosing. For example, typing 300 sets ModAddr to 1.
        ModAddr = IIf(Val(ToolStripTextBox3.Text) > 254 Or Val(ToolStripTextBox3.Text) < 1, 1, Val(ToolStripTextBox3.Text))
        ' Rewriting the text raises TextChanged again, and on that pass the text equals ModAddr,
        ' so only one extra call happens. For example, "300" becomes "1", and the second pass sees
        ' "1" and leaves it alone.
        If ToolStripTextBox3.Text <> CStr(ModAddr) Then ToolStripTextBox3.Text = ModAddr
    End Sub


    '串口检测
    '功能：获取系统串口
    '      增加USB选择项
    '      选中INITIAL VALUE存储的串口            
    '      打开串口
    Public Sub ComCheck()
        ' Any error in this routine is ignored, and execution continues with the next statement.
        On Error Resume Next
        Me.端口UToolStripMenuItem.DropDownItems.Clear()
        Me.ToolStripSplitButton1.Items.Clear()
        ' Both lists start with USB and then add the system port names in the same order, so an
        ' index in the combo box refers to the same entry in the menu. The two port-menu handlers
        ' below rely on that match.
        Me.端口UToolStripMenuItem.DropDownItems.Add("USB")
        Me.ToolStripSplitButton1.Items.Add("USB")
        Me.ToolStripSplitButton1.Items.AddRange(SerialPort.GetPortNames)
        For I As Byte = 0 To SerialPort.GetPortNames.GetLongLength(0) - 1
            Me.端口UToolStripMenuItem.DropDownItems.Add(SerialPort.GetPortNames()(I))
        Next
        '无串口选择时，执行
        If Me.ToolStripSplitButton1.Items.Count > 0 Then
            ' With no saved port, the first entry (USB) is chosen. A saved name that is no longer
            ' listed leaves SelectedItem empty, which also falls back to USB.
            If Len(InitValue(2)) = 0 Then
                Me.ToolStripSplitButton1.SelectedIndex = 0
                Me.端口UToolStripMenuItem.DropDownItems.Item(0).Select()
            Else
                Me.ToolStripSplitButton1.SelectedItem = InitValue(2)
                If Me.ToolStripSplitButton1.SelectedItem Is Nothing Then Me.ToolStripSplitButton1.SelectedIndex = 0
            End If
            ' OpenCom is called here only when USB_Com is False. Changing the selection above also
            ' raises SelectedIndexChanged, which calls OpenCom on its own.
            If USB_Com = False Then
                OpenCom()
            End If
        End If
    End Sub

    Private Sub 端口UToolStripMenuItem_DropDownItemClicked_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 端口UToolStripMenuItem.DropDownItemClicked
        ' Finds the highlighted menu item and selects the same index in the combo box, which
        ' raises its SelectedIndexChanged and reopens the port.
        For i As Byte = 0 To Me.端口UToolStripMenuItem.DropDownItems.Count
            If Me.端口UToolStripMenuItem.DropDownItems.Item(i).Selected = True Then
                ToolStripSplitButton1.SelectedIndex = (i)
                Exit For
            End If
        Next
    End Sub

    Private Sub 端口UToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles 端口UToolStripMenuItem.DropDownOpening
        ' Highlights the menu entry that matches the current combo selection, so the opened menu
        ' shows the active port.
        Me.端口UToolStripMenuItem.DropDownItems.Item(ToolStripSplitButton1.SelectedIndex).Select()
    End Sub


    '串口下拉框内容改变时
    '参数：sender->事件源
    '     e->事件参数
    '功能：设置USB时，模块地址不可见
    '      非USB参数       ->地址可见
    Private Sub ToolStripSplitButton1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton1.SelectedIndexChanged
        ' ComCheck reads InitValue(2) back later to restore this selection.
        InitValue(2) = ToolStripSplitButton1.Text
        ' The module address applies only to serial ports, so its label and box are hidden for
        ' USB.
        If InitValue(2) = "USB" Then
            ToolStripLabel3.Visible = False
            ToolStripTextBox3.Visible = False
        Else
            ToolStripLabel3.Visible = True
            ToolStripTextBox3.Visible = True
        End If
        ' The port is reopened on every selection change, including changes made by ComCheck and
        ' by the port menu.
        OpenCom()
    End Sub


    '定时器相应事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：1.定时器停止
    '      2.判断是否是通讯连接错误标志  Com_Err Or ComData_Err = True
    '        a.=True,显示通讯故障
    '               ->时间间隔更改为500ms
    '               ->相应菜单设为不可用
    '               ->显示图片切换，2端闪烁图片制作
    '      3.=False
    '               ->时间间隔更改为5ms
    '               ->显示当前型号
    '               ->相应菜单设为可用
    '               ->显示通讯正常图片
    '               ->状态条显示报警
    Private Sub TmrMain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmrMain.Tick
        ' The timer is stopped while HGM7200_Main runs and restarted at the end, so the next tick
        ' comes a full interval after the poll finishes. An Interval set in between applies from
        ' that Start.
        TmrMain.Stop()
        HGM7200_Main()
        ' On a link error, the tick slows to 500 ms and the read and write commands are disabled.
        If ComData_Err Or Com_Err Then  '串口通讯故障
            TmrMain.Interval = 500
            With ToolStripStatusLabel2
                .Text = Info(info_Text.未连接)
                ToolStripButton9.Enabled = False
                ToolStripButton8.Enabled = False
                写入配置WToolStripMenuItem.Enabled = False
                读取配置RToolStripMenuItem.Enabled = False
                ' Tag records which image is showing, and flipping it each tick alternates the two
                ' images. At 500 ms per tick, the icon blinks with a one-second cycle.
                If .Tag = 1 Then
                    .Image = My.Resources.通讯连接
                    .Tag = 0
                Else
                    .Image = My.Resources.通讯故障
                    .Tag = 1
                End If
            End With
            ' A read or write that was in progress loses its progress bar and button when the link
            ' drops.
            If ComCmd.RModeConfig Or ComCmd.WConfig Then
                ToolStripProgressBar1.Visible = False
                Button1.Visible = False
            End If
            ToolStripStatusLabel6.Visible = False
        Else
            ' A healthy link polls every 5 ms. The status text shows DisplayName for the HGM7210
            ' model and the reported type for any other model.
            TmrMain.Interval = 5
            If RealTimeControlType = "HGM7210" Then
                ToolStripStatusLabel2.Text = Info(info_Text.已连接) & " - " & DisplayName
            Else
                ToolStripStatusLabel2.Text = Info(info_Text.已连接) & " - " & RealTimeControlType
            End If
            ToolStripStatusLabel2.Image = My.Resources.通讯正常
            ToolStripButton9.Enabled = True
            读取配置RToolStripMenuItem.Enabled = True
            ' Writing is disabled while a real-time view is the current child form; reading stays
            ' available.
            If fr.Name = "Frm_实时1" Or fr.Name = "Frm_实时" Then
                ToolStripButton8.Enabled = False
                写入配置WToolStripMenuItem.Enabled = False
            Else
                ToolStripButton8.Enabled = True
                写入配置WToolStripMenuItem.Enabled = True
            End If

            '报警条
            With ToolStripStatusLabel6
                ' Alarm bits are checked in a fixed order, and only the first set one is shown:
                ' shutdown, then warning, then trip, then trip without shutdown. For example, if
                ' shutdown and warning are both set, only the red shutdown bar appears.
                If BitDataN(0, 1) Then '停机报警
                    .Visible = True
                    .Text = Info(info_Text.停机报警)
                    .ForeColor = Color.White
                    .BackColor = Color.Red
                ElseIf BitDataN(0, 2) Then '警告报警
                    .Visible = True
                    .Text = Info(info_Text.警告报警)
                    .ForeColor = Color.Black
                    .BackColor = Color.Yellow
                ElseIf BitDataN(0, 3) Then '跳闸报警
                    .Visible = True
                    .Text = Info(info_Text.跳闸报警)
                    .ForeColor = Color.White
                    .BackColor = Color.Purple
                ElseIf BitDataN(0, 4) Then '跳闸不停机报警
                    .Visible = True
                    .Text = Info(info_Text.跳闸不停机报警)
                    .ForeColor = Color.White
                    .BackColor = Color.Purple
                Else
                    .Text = ""
                    .Visible = False
                End If
            End With
        End If
        TmrMain.Start()
    End Sub

    '帮助菜单目录子菜单事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：打开帮助目录
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        OpenHelp()
    End Sub


    '功能：打开帮助文件
    Public Sub OpenHelp()
        Dim Chm_File As String = ""
        ' Language 0 opens the Chinese help file; 1 and any other value open the English one. Both
        ' files are looked up in the application's startup folder.
        If InitValue(1) = 0 Then
            Chm_File = Application.StartupPath & "\Help_CN.chm"
        ElseIf InitValue(1) = 1 Then
            Chm_File = Application.StartupPath & "\Help_US.chm"
        Else
            Chm_File = Application.StartupPath & "\Help_US.chm"
        End If
        Help.ShowHelp(Me, Chm_File)
    End Sub

    '控制菜单读取配置相应事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：设置读取标志位，设置
    '      a. ComCmd.RConfig = True
    '      b. ToolStripProgressBar1.Value = 0
    '      c. ToolStripProgressBar1.Visible = True   
    Private Sub ToolStripButton9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click, 读取配置RToolStripMenuItem.Click
        ' Only raises the request flag and resets the progress bar; this handler sends nothing
        ' itself.
        ComCmd.RConfig = True
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
    End Sub


    '控制菜单写入配置相应事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：MsgBox判断是否写入模块参数，点击OK才写入，否则放弃写入
    '      a. ComCmd.WConfig = True
    Private Sub ToolStripButton8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click, 写入配置WToolStripMenuItem.Click
        ' All three flags are set only when the user confirms with OK; Cancel leaves them
        ' untouched. The timer handler hides the progress bar if the link fails while RModeConfig
        ' or WConfig is set.
        If MsgBox(Info(info_Text.确认将配置写入模块_非专业人员请勿操作), MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, Info(info_Text.警告)) = MsgBoxResult.Ok Then
            WriteZiKuFlag = True
            ComCmd.RModeConfig = True
            ComCmd.WConfig = True
        End If
    End Sub

    '控制菜单设置相应事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：对串口进行检测显示
    Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton7.Click
        ' Rescanning also reselects the saved port and may reopen it.
        ComCheck()
    End Sub


    '语言菜单切换中文相应事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：根据语言更改语种
    '       a. LFlag = False -> 1. 树目录更新
    '                           2. 语言更新
    '       b. LFlag = True -> 1. 主窗体关闭
    '                          2. 树目录更新
    '                          3. 语言更新
    '                          4. 更新主窗体
    '                             *. 数据校准界面
    '                             *. 关于界面
    '                          5. 树目录展开
    '                          
    Private Sub 中文ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 中文ToolStripMenuItem.Click
        Try
            英文ToolStripMenuItem.Checked = False
            中文ToolStripMenuItem.Checked = True
            ' InitValue(1) is the language index read by the help, key and save routines: 0 for
            ' Chinese, 1 for English.
            InitValue(1) = 0
            ' LFlag is False during the call made from Load. Later calls also close the current
            ' child form and rebuild it when needed.
            If LFlag = False Then
                TreeLanguage()
                changeLanguage("zh-CN", Me)
            Else
                ' The check below still reads fr.Name after this close to decide whether to reopen
                ' the calibration form.
                fr.Close()
                TreeLanguage()
                changeLanguage("zh-CN", Me)
                '更新语言时，更新本窗体
                If fr.Name = "Frm_Calibrate_VoltCurrent" Or fr.Name = "Frm_About" Then
                    If fr.Name = "Frm_Calibrate_VoltCurrent" Then
                        ' fr is pointed at the default instance of the calibration form and shown
                        ' again as a maximized MDI child with no control box, titled in the new
                        ' language.
                        fr = Frm_Calibrate_VoltCurrent
                        fr.Text = "数据校准"
                        Label1.Text = "数据校准"
                        Me.Text = DisplayName
                        fr.AutoScroll = True
                        ' A maximized child is sized by the MDI client; AutoSize on top of it resizes it without end
                        ' under Mono and the window never paints.
                        fr.AutoSize = False
                        fr.AutoSizeMode = AutoSizeMode.GrowAndShrink
                        fr.MdiParent = Me
                        fr.ControlBox = False
                        fr.WindowState = FormWindowState.Maximized '设置为最大化样式
                        fr.Show()
                    End If
                End If
                TreeView1.Nodes(0).Expand()
                TreeView1.SelectedNode = TreeView1.Nodes(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '语言菜单切换英文相应事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：根据语言更改语种
    '       a. LFlag = False -> 1. 树目录更新
    '                           2. 语言更新
    '       b. LFlag = True -> 1. 主窗体关闭
    '                          2. 树目录更新
    '                          3. 语言更新
    '                          4. 更新主窗体
    '                             *. 数据校准界面
    '                             *. 关于界面
    '                          5. 树目录展开
    Private Sub 英文ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 英文ToolStripMenuItem.Click
        Try
            英文ToolStripMenuItem.Checked = True
            中文ToolStripMenuItem.Checked = False
            ' Same steps as the Chinese handler, using language index 1 and English labels.
            InitValue(1) = 1
            If LFlag = False Then
                TreeLanguage()
                changeLanguage("en-US", Me)
            Else
                fr.Close()
                TreeLanguage()
                changeLanguage("en-US", Me)
                '更新语言时，更新本窗体
                If fr.Name = "Frm_Calibrate_VoltCurrent" Or fr.Name = "Frm_About" Then
                    If fr.Name = "Frm_Calibrate_VoltCurrent" Then
                        fr = Frm_Calibrate_VoltCurrent
                        fr.Text = "Data Adjust"
                        Label1.Text = "Data Adjust"
                        Me.Text = DisplayName
                        fr.AutoScroll = True
                        ' A maximized child is sized by the MDI client; AutoSize on top of it resizes it without end
                        ' under Mono and the window never paints.
                        fr.AutoSize = False
                        fr.AutoSizeMode = AutoSizeMode.GrowAndShrink
                        fr.MdiParent = Me
                        fr.ControlBox = False
                        fr.WindowState = FormWindowState.Maximized '设置为最大化样式
                        fr.Show()
                    End If
                End If
                TreeView1.Nodes(0).Expand()
                TreeView1.SelectedNode = TreeView1.Nodes(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '保存文件函数
    '参数：FileName ->文件名
    '返回：是否保存成功
    '功能：文件后缀名，长度判断
    '      打开文件
    '      遍历菜单命名数组
    Private Function SaveFile(ByVal FileName As String) As Boolean
        Dim tmpFileNumber, i As Integer
        i = 0
        SaveFile = False

        ' A valid name has at least five characters and ends in .hgm, in any letter case. For
        ' example, "a.hgm" has length 5, so Mid starts at position 2 and takes ".hgm". Any other
        ' name returns False without touching a file.
        If Len(FileName) >= 5 Then
            If LCase(Mid(FileName, Len(FileName) - 3, 4)) = ".hgm" Then
                Try
                    Initial_Value.Fun_Name_init()
                    tmpFileNumber = FreeFile()
                    ' Output mode creates the file or truncates an existing one.
                    FileOpen(tmpFileNumber, FileName, OpenMode.Output)
                    ReadWriteFlag = False     '存取文件时，禁止终端程序端读写数据库模块，防其它线程访问数据库
                    fr.Enabled = False
                    fr.Enabled = True

                    ' The header holds the file version and the controller name, with the label in
                    ' the current language.
                    Print(tmpFileNumber, "File version=Ver3.0" & vbCrLf)
                    If InitValue(1) = 0 Then
                        Print(tmpFileNumber, "控制器型号=" & DisplayName & vbCrLf)
                    Else
                        Print(tmpFileNumber, "Controller Type=" & DisplayName & vbCrLf)
                    End If
                    ' Entries 0 to 900 are written as name=value lines from IndataConfig, except
                    ' ten-entry blocks that hold a single string. For each such block one line is
                    ' written and i is advanced by 9, so with the For step the loop resumes right
                    ' after the block. For example, at i = 386 the sensor 1 string is written, i
                    ' becomes 395, and the next pass is 396.
                    For i = 0 To 900
                        If i >= 386 And i < 396 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.传感器1字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 437 And i < 447 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.传感器2字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 480 And i < 490 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.传感器3字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 527 And i < 537 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.传感器4字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 570 And i < 580 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.传感器5字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 585 And i < 595 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口1显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 600 And i < 610 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口2显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 615 And i < 625 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口3显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 630 And i < 640 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口4显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 645 And i < 655 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口5显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 660 And i < 670 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口6显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 675 And i < 685 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口7显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 690 And i < 700 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口8显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 705 And i < 715 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口9显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 720 And i < 730 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口10显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 735 And i < 745 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口11显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 750 And i < 760 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.开关量输入口12显示字符串 & vbCrLf)
                            i = i + 9
                        ElseIf i >= 343 And i < 353 Then
                            Print(tmpFileNumber, GetName(i) & "=" & Config_string.维护报警显示字符串 & vbCrLf)
                            i = i + 9
                        Else
                            Print(tmpFileNumber, GetName(i) & "=" & IndataConfig(i) & vbCrLf)
                        End If
                    Next
                    ' True is returned only after the file is closed; any exception closes the
                    ' file and returns False.
                    FileClose(tmpFileNumber)
                    SaveFile = True
                Catch
                    FileClose(tmpFileNumber)
                    SaveFile = False
                End Try
            End If
        End If
    End Function

    '文件菜单保存子菜单点击事件
    '说明:实现保存功能，但无提示---17-0302
    '若工程切换修改，则用户儿进行打开操作，这样保存
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        ' A failed save falls through to Save As, including an empty or non-.hgm path such as the
        ' one Load leaves.
        If SaveFile(Me.ToolStripTextBox4.Text) Then
        Else
            另存为ToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    '文件菜单另存为子菜单事件
    '参数：sender->事件源
    '     e->事件参数
    '功能：设置保存文件路径，保存模式，文件名称
    '      根据语言设置配置文件标签
    '      保存成功提示
    '      保存失败提示
    Private Sub 另存为ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 另存为ToolStripMenuItem.Click
        Dim FileNumber, i As Integer
        Dim FileName, TmpStr As String
        Dim MSFD As New SaveFileDialog '调用保存文件对话框
        i = 0
        FileNumber = 0
        With MSFD
            '设置保存文件的路径、类型等
            .FileName = ""
            ' Only .hgm is offered, matching the extension SaveFile requires.
            .Filter = "config.hgm|*.hgm"
            .InitialDirectory = System.IO.Directory.GetCurrentDirectory
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                TmpStr = fr.Text
                '获得文件名
                ToolStripLabel4.Text = IIf(InitValue(1) = 1, "Config File:", "配置文件：")
                ToolStripLabel4.Visible = True
                ToolStripTextBox4.Text = MSFD.FileName
                ToolStripTextBox4.Visible = True
                ' Success and failure are both reported here, unlike the plain Save command, which
                ' shows nothing on success.
                If SaveFile(Me.ToolStripTextBox4.Text) Then
                    MsgBox(Info(info_Text.文件保存成功), MsgBoxStyle.Exclamation, Info(info_Text.保存))
                Else
                    MsgBox(Info(info_Text.错误))
                End If
            End If
        End With
    End Sub
#End Region

End Class
