' Switches the MDI child form shown inside the main window according to a selected tree label, and
' asks before the application exits. TreeViewEvents matches the label in its Chinese or English
' form, prepares the target form (panel visibility, checkbox captions, group titles or number
' labels) and stores it in fr. One shared tail then titles, maximizes and shows that form inside
' this window. Several labels reuse one form that is reconfigured on each selection, so every
' per-case setup has to run before that tail. FormClosing saves the configuration first, then
' prompts, and either ends the process or cancels the close.
Imports System
Imports System.Diagnostics
Imports HGM7X00.ParaSet


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextStr is the visible label of the chosen tree node; matching is on exact text, so a
    ''' renamed node falls through to Case Else and nothing is shown.
    ''' </summary>
    Public Sub TreeViewEvents(ByVal TextStr As String)
        ' The title is reset on every call; the version suffix is only added back further down, so
        ' labels that exit early leave the bare DisplayName.
        Me.Text = DisplayName
        Select Case TextStr
            Case "模块配置", "Edit Config"
                ' If InitValue(0) matches neither branch, fr is left unchanged and whatever form
                ' it held before is shown again under the new title.
                If InitValue(0).EndsWith("20") Or InitValue(0) = "HGM7120A" Then
                    With Frm_Mains
                        .Panel1.Visible = True
                        .Panel2.Visible = False
                    End With
                    fr = Frm_Mains
                ElseIf InitValue(0).EndsWith("10") Or InitValue(0) = "HGM7110-DC" Or InitValue(0) = "HGM7110A" Then
                    fr = Frm_StateDelay
                End If

            Case "市电设置", "市电选项", "Mains", "Mains Options"
                With Frm_Mains
                    .Panel1.Visible = True
                    .Panel2.Visible = False
                End With
                fr = Frm_Mains

            Case "市电电压", "Mains Voltage"
                With Frm_Mains
                    ' Shrinking the form to Panel2 and pinning that panel to (2,0) makes the
                    ' voltage and frequency views show only the threshold panel.
                    .Size = .Panel2.Size
                    .Panel2.Location = New Drawing.Point(2, 0)
                    .Panel2.Anchor = AnchorStyles.Top
                    ' InitValue(1) = 0 picks the Chinese caption and any other value picks the
                    ' English one; the same rule applies to every IIf caption below.
                    .CheckBox3.Text = IIf(InitValue(1) = 0, "市电过压", "Over Voltage")
                    .CheckBox4.Text = IIf(InitValue(1) = 0, "市电欠压", "Under Voltage")
                    .Panel2.Visible = True
                    .Panel1.Visible = False
                End With
                fr = Frm_Mains

            Case "市电频率", "Mains Frequency"
                With Frm_Mains
                    .Size = .Panel2.Size
                    .Panel2.Location = New Drawing.Point(2, 0)
                    .Panel2.Anchor = AnchorStyles.Top
                    ' This is the same Panel2 as the voltage case; only the captions differ, so
                    ' the panel's meaning comes entirely from these texts.
                    .CheckBox3.Text = IIf(InitValue(1) = 0, "市电过频", "Over Frequency")
                    .CheckBox4.Text = IIf(InitValue(1) = 0, "市电欠频", "Under Frequency")
                    .Panel2.Visible = True
                    .Panel1.Visible = False
                End With
                fr = Frm_Mains

            Case "定时器设置", "Timers"
                fr = Frm_StateDelay

            Case "发动机设置", "发动机选项", "Engine", "Engine Options"
                fr = Frm_Engine

            Case "发动机电池电压", "Engine Battery Voltage"
                fr = Frm_Volt

            Case "转速设置", "Speed Settings"
                fr = Frm_Engine_Speed

            Case "发电机设置", "发电机选项", "Generator", "Gens Options"
                With Frm_Gens
                    .Panel1.Visible = True
                    .Panel2.Visible = False
                End With
                fr = Frm_Gens

            Case "发电机电压", "Gens Voltage"
                With Frm_Gens
                    .CheckBox3.Text = IIf(InitValue(1) = 0, "过压警告", "Over Voltage Warn")
                    .CheckBox4.Text = IIf(InitValue(1) = 0, "欠压警告", "Under Voltage Warn")
                    .CheckBox8.Text = IIf(InitValue(1) = 0, "欠压停机", "Under Voltage Shutdown")
                    .CheckBox7.Text = IIf(InitValue(1) = 0, "过压停机", "Over Voltage Shutdown")

                    ' Here Panel2 is moved onto Panel1's spot instead of resizing the form, so
                    ' Frm_Gens keeps its current size.
                    .Panel2.Location = .Panel1.Location
                    .Panel2.Anchor = AnchorStyles.Top
                    .Panel2.Visible = True
                    .Panel1.Visible = False
                End With
                fr = Frm_Gens

            Case "发电机频率", "Gens Frequency"
                With Frm_Gens
                    .CheckBox3.Text = IIf(InitValue(1) = 0, "过频警告", "Over Frequency Warn")
                    .CheckBox4.Text = IIf(InitValue(1) = 0, "欠频警告", "Under Frequency Warn")
                    .CheckBox8.Text = IIf(InitValue(1) = 0, "欠频停机", "Under Frequency Shutdown")
                    .CheckBox7.Text = IIf(InitValue(1) = 0, "过频停机", "Over Frequency Shutdown")

                    .Panel2.Location = .Panel1.Location
                    .Panel2.Anchor = AnchorStyles.Top
                    .Panel2.Visible = True
                    .Panel1.Visible = False
                End With
                fr = Frm_Gens

            Case "负载设置", "Load"
                fr = Frm_Loads

            Case "开关设置", "Switch"
                fr = Frm_ATS1

            Case "模块设置", "Module"
                fr = Frm_Module

            Case "GSM设置", "GSM"
                fr = Frm_GSM

            Case "调度设置", "Scheduled", "维护设置", "Maintenance"
                fr = Frm_Start

            Case "定时不开机及维护设置", "Stop"
                fr = Frm_Stop

            Case "输入口设置", "开关量输入口设置", "Digital Inputs"
                fr = Frm_Input

            Case "模拟传感器设置", "Sensor", "温度传感器", "Temperature Sensor"
                fr = Frm_Sensor_Temp

            Case "压力传感器", "Oil Pressure Sensor"
                fr = Frm_Sensor_Oil

            Case "液位传感器", "Fuel Level Sensor"
                fr = Frm_Sensor_Level

            Case "可编程传感器1", "Config Sensor 1"
                With Frm_Sensor1
                    ' Both programmable sensors share Frm_Sensor1, and the group title set from
                    ' the label is the only thing this code changes between them.
                    .GroupBox1.Text = TextStr
                End With
                fr = Frm_Sensor1

            Case "可编程传感器2", "Config Sensor 2"
                With Frm_Sensor1
                    .GroupBox1.Text = TextStr
                End With
                fr = Frm_Sensor1

            Case "继电器输出口设置", "Relay Outputs"
                fr = Frm_Out_Relay

            Case "自定义时间段输出1", "UserDefinedTime1"
                ' The six user-defined time outputs share one form, and the digit written to
                ' Label16 (1 to 6) is the only difference this code makes between them.
                Frm_Out_Delay_User.Label16.Text = "1"
                fr = Frm_Out_Delay_User
            Case "自定义时间段输出2", "UserDefinedTime2"
                Frm_Out_Delay_User.Label16.Text = "2"
                fr = Frm_Out_Delay_User
            Case "自定义时间段输出3", "UserDefinedTime3"
                Frm_Out_Delay_User.Label16.Text = "3"
                fr = Frm_Out_Delay_User
            Case "自定义时间段输出4", "UserDefinedTime4"
                Frm_Out_Delay_User.Label16.Text = "4"
                fr = Frm_Out_Delay_User
            Case "自定义时间段输出5", "UserDefinedTime5"
                Frm_Out_Delay_User.Label16.Text = "5"
                fr = Frm_Out_Delay_User
            Case "自定义时间段输出6", "UserDefinedTime6"
                Frm_Out_Delay_User.Label16.Text = "6"
                fr = Frm_Out_Delay_User
            Case "自定义组合输出1-2", "UserCombiOutput1-2"
                ' Each combined output case writes one pair of digits, for example 3 and 4, into
                ' Label70 and Label69 before the shared form is shown.
                Frm_Out_Relay_Com.Label70.Text = "1"
                Frm_Out_Relay_Com.Label69.Text = "2"
                fr = Frm_Out_Relay_Com
            Case "自定义组合输出3-4", "UserCombiOutput3-4"
                Frm_Out_Relay_Com.Label70.Text = "3"
                Frm_Out_Relay_Com.Label69.Text = "4"
                fr = Frm_Out_Relay_Com
            Case "自定义组合输出5-6", "UserCombiOutput5-6"
                Frm_Out_Relay_Com.Label70.Text = "5"
                Frm_Out_Relay_Com.Label69.Text = "6"
                fr = Frm_Out_Relay_Com

            Case "模块监控", "模拟显示", "Module Monitoring", "Analog Display"
                fr = Frm_面板

            Case "发电机组状态", "Generator Status"
                fr = Frm_实时1

            Case "数据显示", "Data Display"
                fr = Frm_实时

            Case "历史记录及模块信息", "Event Log And Module Info", "模块信息", "Module Info"
                fr = Frm_Event

            Case "模块校准", "日期/时间及累计数据", "Module Adjust", "Data/Time And Accumulation"
                ' For 7200, 7101 or a value equal to ReadType the form is left as it is. Only 7100
                ' hides Groupbox2 and moves the two groups below it up by its height.
                If RealTimeData(170) = 7200 Or RealTimeData(170) = 7101 Or RealTimeData(170) = ReadType Then
                ElseIf RealTimeData(170) = 7100 Then
                    With Frm_Calibrate_DateTime
                        .Groupbox2.Visible = False
                        .Groupbox3.Top = .Groupbox3.Top - .Groupbox2.Height
                        .Groupbox4.Top = .Groupbox4.Top - .Groupbox2.Height
                    End With
                End If
                fr = Frm_Calibrate_DateTime

            Case "数据校准", "Data Adjust"
                fr = Frm_Calibrate_VoltCurrent

            Case "选择性配置", "Alternative Config"
                ConfigIndex = 0
                fr = Frm_Config
            Case "配置1", "配置2", "配置3", "Alternative 1", "Alternative 2", "Alternative 3"
                ' The value comes from the node's position among its siblings, not from the label,
                ' so reordering the tree changes which configuration is edited; CByte fails on an
                ' index above 255.
                ConfigIndex = CByte(TreeView1.SelectedNode.Index)
                fr = Frm_Config

            ' These labels open no form and leave the current child in place.
            Case "蓄电池组设置", "充电设置", "Acc. Config", "Charge Config", "充电电压及电流设置", "Voltage and Current", "1#电池组", "电池组B", "Acc. 1#", "控制设置", "Control Config", "蓄电池组数据", "Acc. Data"
                Exit Sub

            Case "其他设置", "Other"
                fr = Frm_Other

            Case Else
                Exit Sub
        End Select
        Me.Text &= "  V" & Application.ProductVersion

        ' Every form chosen above goes through these same steps, so the caption, scrolling and MDI
        ' settings are set again on every selection.
        fr.Text = TextStr
        Label1.Text = TextStr
        fr.AutoScroll = True
        ' A maximized child is sized by the MDI client; AutoSize on top of it resizes it without end
        ' under Mono and the window never paints.
        fr.AutoSize = False
        fr.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
        ' A form must get its MdiParent before Show so that it opens inside this window rather
        ' than as a separate top-level window.
        fr.MdiParent = Me
        fr.ControlBox = False
        fr.WindowState = FormWindowState.Maximized
        fr.Show()

    End Sub

    Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Configuration is saved before the prompt, so it is written even when the user then
        ' cancels the close.
        SaveConfig()
        Dim Result As MsgBoxResult
        Result = MsgBox(Info(ParaSet.info_Text.退出), MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Info(ParaSet.info_Text.警告))
        If Result = MsgBoxResult.Ok Then
            e.Cancel = False
            End
        ElseIf Result = MsgBoxResult.Cancel Then
            ' Cancel keeps the main window open; any other dialog result leaves e.Cancel
            ' unchanged.
            e.Cancel = True
        End If
    End Sub
End Class
