' One test for each job a user does with the program, driven through its own menus, tree and pages
' against the device stand-in that tests/run.sh starts (USB on loopback, serial on /dev/ttyUSB0).
Imports System.IO

''' <summary>
''' Both test classes join the "Program" collection, so xunit runs them one at a time. They share
''' the program's global state, such as IndataConfig, InitValue, Messages and the link, so each test
''' sets up the part it relies on.
''' </summary>
<Collection("Program")>
Public Class JobTests
    ''' <summary>The main window connected over USB to an HGM7210 configuration, in English.</summary>
    Private Shared Function Ready() As FrmMain
        ' Ready only changes what differs from the wanted state: the port when it is not USB, the
        ' language when InitValue(1) is not 1, and the model when InitValue(0) is not HGM7210. A
        ' test that runs after another one therefore keeps the link already open.
        Dim F As FrmMain = MainWindow()
        If F.ToolStripSplitButton1.Text <> "USB" Then F.ToolStripSplitButton1.SelectedItem = "USB"
        If InitValue(1) <> 1 Then F.英文ToolStripMenuItem.PerformClick()
        ' Answer is set to OK before the model click, so any question that click raises is
        ' accepted and the model really changes.
        If InitValue(0) <> "HGM7210" Then Answer = DialogResult.OK : F.HGM7210MenuItem.PerformClick()
        ' Ready waits until the link shows no data or port error and neither the Ucode read nor
        ' the configuration read is still pending.
        Assert.True(Pump(Function() Not ComData_Err And Not Com_Err And Not ComCmd.ReadUcode And Not ComCmd.RModeConfig))
        ' This clears what setup produced, so a test's own checks on Messages, Answer and OnDialog
        ' see only its own steps.
        Messages.Clear() : Answer = DialogResult.OK : OnDialog = Nothing
        Return F
    End Function

    ''' <summary>
    ''' Choose looks for the text among the children and grandchildren of each root, never a root
    ''' itself or anything deeper, and selects the first match. A missing text throws, so a renamed
    ''' page fails the test at once.
    ''' </summary>
    Private Shared Sub Choose(ByVal F As FrmMain, ByVal Text As String)
        For Each Root As TreeNode In F.TreeView1.Nodes
            ' Concat lists all of a root's children before its grandchildren, so a child wins over
            ' a grandchild with the same text.
            For Each Node As TreeNode In Root.Nodes.Cast(Of TreeNode).Concat(Root.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)))
                If Node.Text = Text Then F.TreeView1.SelectedNode = Node : Return
            Next
        Next
        Throw New Exception("no tree node " & Text)
    End Sub

    Private Shared Function DeviceLog() As String
        ' HGM_DEVICE_LOG names the device's log. FileShare.ReadWrite lets the file open while
        ' another process may still hold it for writing. The whole text is read on each call, so
        ' callers search it or compare its length.
        Using Reader As New StreamReader(New FileStream(Environ("HGM_DEVICE_LOG"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Return Reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' This checks the window as it starts, before Ready changes anything: maximized, three tree
    ''' roots, USB first in both port lists, 254 address choices, address 1, a font table read and
    ''' the analog display as the start page.
    ''' </summary>
    <Fact> Public Sub Start_OpensMaximizedWithTreePortsAndAnalogDisplay()
        Run(Sub()
                Dim F As FrmMain = MainWindow()
                Assert.True(Pump(Function() F.Width >= Screen.PrimaryScreen.WorkingArea.Width, 5))
                Assert.Equal(3, F.TreeView1.Nodes.Count)
                Assert.Equal("USB", F.ToolStripSplitButton1.Items(0))
                Assert.Equal("USB", F.端口UToolStripMenuItem.DropDownItems(0).Text)
                Assert.Equal(254, F.ToolStripTextBox3.Items.Count)
                Assert.Equal(1, ModAddr)
                Assert.True(StrWord.Length > 0, "fonts.h read")
                Assert.IsType(Of Frm_面板)(StartPage)
            End Sub)
    End Sub

    ''' <summary>
    ''' The test checks the status bar after connecting, then a read over serial, then what a lost
    ''' USB link shows. It restores the USB port at the end so later tests connect again.
    ''' </summary>
    <Fact> Public Sub Connect_OverUsbAndSerial_ShowsStateAlarmAndFault()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Assert.Equal(Info(info_Text.已连接) & " - " & DisplayName, F.ToolStripStatusLabel2.Text)
                Assert.True(F.ToolStripStatusLabel6.Visible)
                Assert.Equal(Info(info_Text.警告报警), F.ToolStripStatusLabel6.Text)
                ' Selecting the serial port in the split button must turn USB_Com off.
                F.ToolStripSplitButton1.SelectedItem = "/dev/ttyUSB0"
                Assert.False(USB_Com)
                ' RealTimeData(170) is zeroed first, so the 7200 the test waits for can only come
                ' from a read over serial.
                RealTimeData(170) = 0
                Assert.True(Pump(Function() RealTimeData(170) = 7200 And Not ComData_Err), "read over serial")
                F.ToolStripSplitButton1.SelectedItem = "USB"
                ' The USB port setting is kept in Port and pointed at port 1. UsbLink is reset
                ' with SetValue(Nothing, Nothing), so the next USB exchange picks up the changed
                ' setting.
                Dim Port As String = Environ("HGM_USB_PORT")
                Environment.SetEnvironmentVariable("HGM_USB_PORT", "1")
                UsbLink.SetValue(Nothing, Nothing)
                ' The status label's Tag is collected until it has held two different values. The
                ' Pump result is not asserted; the count check below reports a timeout.
                Dim Images As New HashSet(Of Object)
                Pump(Function()
                         Images.Add(F.ToolStripStatusLabel2.Tag)
                         Return Images.Count = 2
                     End Function, 5)
                Assert.Equal(Info(info_Text.未连接), F.ToolStripStatusLabel2.Text)
                Assert.Equal(2, Images.Count)
                ' Restoring the port lets the link recover. Waiting for ComData_Err to clear keeps
                ' the next test from starting with the error set.
                Environment.SetEnvironmentVariable("HGM_USB_PORT", Port)
                Assert.True(Pump(Function() Not ComData_Err))
            End Sub)
    End Sub

    <Fact> Public Sub PortAndAddress_RefreshListsPortsAndBadAddressesBecomeOne()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' Refreshing must list the serial port and keep the toolbar list and the port menu
                ' the same length.
                F.ToolStripButton7.PerformClick()
                Assert.Contains("/dev/ttyUSB0", F.ToolStripSplitButton1.Items.Cast(Of Object).Select(Function(i) i.ToString))
                Assert.Equal(F.ToolStripSplitButton1.Items.Count, F.端口UToolStripMenuItem.DropDownItems.Count)
                ' An address typed in the box must survive a switch to Chinese and back to
                ' English. Both 300 and a non-number leave ModAddr at 1.
                F.ToolStripTextBox3.Text = "12"
                F.中文ToolStripMenuItem.PerformClick()
                F.英文ToolStripMenuItem.PerformClick()
                Assert.Equal(12, ModAddr)
                F.ToolStripTextBox3.Text = "300"
                Assert.Equal(1, ModAddr)
                F.ToolStripTextBox3.Text = "abc"
                Assert.Equal(1, ModAddr)
            End Sub)
    End Sub

    <Fact> Public Sub ReadConfiguration_LoadsValuesAndLabels()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' Function code 6 is the Modbus write of one register, so 118 first goes into
                ' register 1201 on the device. IndataConfig(40) is then set to 10, so only a real
                ' read can bring 118 back there.
                Assert.True(ReadWriteData(0, 6, 1201, 118))
                IndataConfig(40) = 10
                F.ToolStripButton9.PerformClick()
                ' Reading counts as done once its completion message shows. By then the progress
                ' bar must be hidden and the text labels decoded.
                Assert.True(Pump(Function() Messages.Contains(Info(info_Text.读取配置完成))))
                Assert.Equal(118, IndataConfig(40))
                Assert.Equal(1500, IndataConfig(41))
                Assert.Equal("TEMP", Config_string.传感器1字符串)
                Assert.Equal(40, IndataConfig(876))
                Assert.Equal("油位", Config_string.开关量输入口1显示字符串)
                Assert.False(F.ToolStripProgressBar1.Visible)
            End Sub)
    End Sub

    ''' <summary>
    ''' The test starts from a read so the changes below are the only ones. It then writes and
    ''' checks the device log for three things: the changed register, an unchanged neighbour left
    ''' out, and a flash write for the new label character.
    ''' </summary>
    <Fact> Public Sub WriteConfiguration_WritesChangedRegistersAndNewLabelCharacters()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Choose(F, "Engine Options")
                F.ToolStripButton9.PerformClick()
                Assert.True(Pump(Function() Messages.Contains(Info(info_Text.读取配置完成))))
                Messages.Clear()
                ' OperatePower is set to 1 before writing, as the other tests that write or clear
                ' also do.
                OperatePower = 1
                Dim Page As Frm_Engine = fr
                Page.NumericUpDown1.Value = 121
                IndataConfig(685) = 22
                Config_string.传感器2字符串 = "燃油"
                ' Before marks the log's length, so the check for a written 22 looks only at what
                ' this write added.
                Dim Before As Integer = DeviceLog().Length
                F.ToolStripButton8.PerformClick()
                Assert.True(Pump(Function() Messages.Contains(Info(info_Text.模块配置写入完成)), 40))
                Dim Log As String = DeviceLog()
                Assert.Contains("register 1201 = 121", Log)
                Assert.DoesNotContain("register 1202 =", Log)
                ' The \s after 22 keeps larger values such as 220 from matching, since their next
                ' character is a digit.
                Assert.DoesNotMatch("= 22\s", Log.Substring(Before))
                ' New label characters go to flash at Chinese_Addr + &H1800. The last check then
                ' waits for the module's character table to hold the new character.
                Assert.Contains("flash write " & Hex(Chinese_Addr + &H1800), Log)
                Assert.True(Pump(Function() Not ComCmd.ReadUcode And LabelStrWord.Contains("燃")), "the module's table holds the new character")
            End Sub)
    End Sub

    <Fact> Public Sub NewConfiguration_EachModelResetsTreeAndChecksModel()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' Items are the new-configuration entries and Checks the model entries, paired by
                ' index. Each new configuration must set the model, check its entry and reset
                ' IndataConfig(40) from 11 to 50.
                Dim Items() As ToolStripMenuItem = {F.HGM7110ToolStripMenuItem2, F.HGM7120ToolStripMenuItem2, F.HGM7210ToolStripMenuItem, F.HGM7220ToolStripMenuItem,
                    F.HGM7110AToolStripMenuItem, F.HGM7120AToolStripMenuItem, F.HGM7110DCToolStripMenuItem}
                Dim Checks() As ToolStripMenuItem = {F.HGM7110MenuItem, F.HGM7120MenuItem, F.HGM7210MenuItem, F.HGM7220MenuItem,
                    F.HGM7110AToolStripMenuItem2, F.HGM7120AToolStripMenuItem2, F.HGM7110DCToolStripMenuItem2}
                For i As Integer = 0 To Items.Length - 1
                    IndataConfig(40) = 11
                    Items(i).PerformClick()
                    Assert.Equal(Items(i).Text, InitValue(0))
                    Assert.True(Checks(i).Checked, Items(i).Text)
                    Assert.Equal(50, IndataConfig(40))
                    Assert.Equal(fr.Text, F.TreeView1.Nodes(0).Nodes(0).Text)
                Next
                ' The loop ends on HGM7110-DC. The first entry of its tree's last branch is the
                ' charge settings page in the current language; InitValue(1) = 0 means Chinese, as
                ' the language test shows.
                Assert.Equal(IIf(InitValue(1) = 0, "充电设置", "Charge Config"), F.TreeView1.Nodes(0).Nodes(F.TreeView1.Nodes(0).Nodes.Count - 1).Nodes(0).Text)
                ' A click on the model menu item also rebuilds the tree, here starting with Mains
                ' for HGM7220.
                F.HGM7220MenuItem.PerformClick()
                Assert.Equal("HGM7220", InitValue(0))
                Assert.Equal("Mains", F.TreeView1.Nodes(0).Nodes(0).Text)
                IndataConfig(40) = 11
                ' ToolStripSplitButton2, the new-configuration button, resets the values as the
                ' menu items do.
                F.ToolStripSplitButton2.PerformClick()
                Assert.Equal(50, IndataConfig(40))
                ' With Answer set to Cancel, New must leave both the values and the model as they
                ' were.
                Answer = DialogResult.Cancel
                IndataConfig(40) = 11
                F.NewToolStripMenuItem.PerformClick()
                Assert.Equal(11, IndataConfig(40))
                Assert.Equal("HGM7220", InitValue(0))
            End Sub)
    End Sub

    <Fact> Public Sub SaveThenOpen_RoundTripsValuesAndLabels_AndRefusesOtherFiles()
        Dim Saved As String = Path.Combine(Path.GetTempPath(), "hgm-test.hgm")
        Dim Other As String = Path.Combine(Path.GetTempPath(), "other.hgm")
        Dim Bad As String = Path.Combine(Path.GetTempPath(), "bad.hgm")
        ' Other names a different controller. Like Bad, which is written later with one spoiled
        ' value, it must be refused on open with the values in memory kept.
        File.WriteAllText(Other, "File version=Ver3.0" & vbCrLf & "Controller Type=HGM9510" & vbCrLf & "x=1" & vbCrLf)
        Run(Sub()
                Dim F As FrmMain = Ready()
                IndataConfig(40) = 77
                Config_string.传感器1字符串 = "OIL"
                ' Save writes to the path in ToolStripTextBox4, as reading Saved right after
                ' shows.
                F.ToolStripTextBox4.Text = Saved
                F.SaveToolStripMenuItem.PerformClick()
                Dim Lines() As String = File.ReadAllLines(Saved)
                Assert.Equal("File version=Ver3.0", Lines(0))
                Assert.Equal("Controller Type=" & DisplayName, Lines(1))
                ' After the two header lines, every line must be name=value with a non-empty name.
                Assert.All(Lines.Skip(2), Sub(l) Assert.Matches("^[^=]+=", l))
                Assert.Contains(GetName(386) & "=OIL", Lines)
                IndataConfig(40) = 1 : Config_string.传感器1字符串 = ""
                Dim Target As String = Saved
                ' OnDialog fills the open dialog: the editable combo box takes Target and the Open
                ' button is clicked. Target is captured, so changing it later reuses the same
                ' handler for Bad and Other.
                OnDialog = Sub(Dialog)
                               ' GetType() Is GetType(ComboBox) keeps out controls derived from
                               ' ComboBox. The DropDown style picks the box that takes typed text.
                               Dim Name As ComboBox = Find(Of ComboBox)(Dialog, Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                               Name.Text = Target
                               Find(Of Button)(Dialog, Function(b) b.Text.Contains("Open")).PerformClick()
                           End Sub
                F.OpenToolStripMenuItem.PerformClick()
                Assert.Equal(77, IndataConfig(40))
                Assert.Equal("OIL", Config_string.传感器1字符串)
                ' A value that is no number refuses the file and leaves the values as they were.
                File.WriteAllLines(Bad, Lines.Select(Function(l, n) If(n = 102, GetName(100) & "=x", l)))
                IndataConfig(40) = 1 : Target = Bad
                ' The toolbar's open button is used from here on and the menu item above, so both
                ' paths are covered.
                F.OpenToolStripButton.PerformClick()
                Assert.Contains(Info(info_Text.文件类型错误), Messages)
                Assert.Equal(1, IndataConfig(40))
                Messages.Clear()
                IndataConfig(40) = 77
                Target = Other
                F.OpenToolStripButton.PerformClick()
                Assert.Contains(Info(info_Text.文件类型错误), Messages)
                Assert.Equal(77, IndataConfig(40))
            End Sub)
    End Sub

    ''' <summary>The lines of the first PDF that the CUPS PDF printer writes to ~/PDF after Before was listed.</summary>
    Private Shared Function PrintedLines(ByVal Before() As String) As String()
        ' Size and Since hold the last length seen and when it was first seen. If no PDF settles
        ' within the limit of 60, Printed stays empty and the caller's line checks fail.
        Dim Printed As String = "", Size As Long = -1, Since As Date = Now
        Pump(Function()
                 ' Except(Before) picks a PDF that was not there before printing.
                 Dim Pdf As String = Directory.GetFiles(PdfFolder, "*.pdf").Except(Before).FirstOrDefault()
                 If Pdf Is Nothing Then Return False
                 ' cups-pdf writes the file in place: it is read once its size has held for a second.
                 Dim Length As Long = New FileInfo(Pdf).Length
                 If Length <> Size Then Size = Length : Since = Now : Return False
                 If Now < Since.AddSeconds(1) Then Return False
                 ' Given -layout and an output of -, pdftotext writes the text to standard output.
                 ' That output is read as UTF-8 before waiting for the process to end.
                 Dim Reader As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & Pdf & """ -") With {
                     .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8})
                 Printed = Reader.StandardOutput.ReadToEnd() : Reader.WaitForExit()
                 Return True
             End Function, 60)
        ' Each printed line is normalized the same way the expected lines are, so spacing and
        ' ligatures cause no mismatch.
        Return Printed.Split(vbLf).Select(Function(l) Normal(l)).ToArray
    End Function

    ''' <summary>A line as text extraction gives it back: ligatures split, runs of spaces as one.</summary>
    Private Shared Function Normal(ByVal Line As String) As String
        ' U+FB01 and U+FB02 are the fi and fl ligatures. After splitting them, each run of
        ' whitespace becomes one space and the ends are trimmed, so "  Oil   Pressure " becomes
        ' "Oil Pressure".
        Return System.Text.RegularExpressions.Regex.Replace(Line.Replace(ChrW(&HFB01), "fi").Replace(ChrW(&HFB02), "fl"), "\s+", " ").Trim()
    End Function

    ''' <summary>
    ''' HOME/PDF is where the test looks for the printer's output; the print test creates it first.
    ''' </summary>
    Private Shared ReadOnly PdfFolder As String = Path.Combine(Environ("HOME"), "PDF")

    <Fact> Public Sub Print_PutsEveryLineOfTheTemporaryFileOnPaperInBothLanguages()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Directory.CreateDirectory(PdfFolder)
                ' For each language, the test prints and then compares the temporary file the
                ' print writes with the text of the PDF produced.
                For Each Language As ToolStripMenuItem In {F.英文ToolStripMenuItem, F.中文ToolStripMenuItem}
                    Language.PerformClick()
                    Dim Before() As String = Directory.GetFiles(PdfFolder, "*.pdf")
                    F.打印PToolStripMenuItem.PerformClick()
                    ' Printing leaves PrintConfigHGM7XXXTemp.hgm next to the program, and its
                    ' first line names the model in the current language.
                    Dim Lines() As String = File.ReadAllLines(Path.Combine(Application.StartupPath, "PrintConfigHGM7XXXTemp.hgm"))
                    Assert.Equal(IIf(InitValue(1) = 0, "控制器型号=HGM7210", "Controller Type=HGM7210"), Lines(0))
                    Assert.True(Lines.Length > 100)
                    For Each Index As Integer In {353, 553}
                        Assert.Contains(Lines, Function(l) l.StartsWith(GetName(Index) & "="))
                    Next
                    ' The value for index 760 is printed as the entry of OutputAv_C or OutputAv_E,
                    ' picked by language and indexed by the stored code.
                    Assert.Contains(GetName(760) & "=" & If(InitValue(1) = 0, OutputAv_C, OutputAv_E)(IndataConfig(760)), Lines)
                    Assert.DoesNotContain(Info(info_Text.打印发生错误), Messages)
                    ' PageNum is a non-public field, read by reflection. More than one page shows
                    ' the print ran past a page break.
                    Assert.True(GetType(FrmMain).GetField("PageNum", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F) > 1)
                    Dim Printed() As String = PrintedLines(Before)
                    ' Every non-empty line of the file, normalized, must appear as a whole line of
                    ' the extracted text.
                    Assert.All(Lines.Where(Function(l) l.Trim() <> ""), Sub(l) Assert.Contains(Normal(l), Printed))
                Next
                ' The loop ends in Chinese, so English is chosen again.
                F.英文ToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    <Fact> Public Sub Language_SwitchesTextsAndIsKeptInInitIni()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' Chinese texts must appear on the menu, toolbar and tree. SaveConfig then keeps
                ' the language as the second line of Init.ini, with 0 for Chinese.
                F.中文ToolStripMenuItem.PerformClick()
                Assert.Equal("文件(&F)", F.FileMenu.Text)
                Assert.Equal("新建配置", F.ToolStripSplitButton2.ToolTipText)
                Assert.Equal("模块配置", F.TreeView1.Nodes(0).Text)
                SaveConfig()
                Assert.Equal("语言=0", File.ReadAllLines(Path.Combine(Application.StartupPath, "Init.ini"))(1))
                F.英文ToolStripMenuItem.PerformClick()
                Assert.Equal("&File", F.FileMenu.Text)
                Assert.Equal("Edit Config", F.TreeView1.Nodes(0).Text)
            End Sub)
    End Sub

    <Fact> Public Sub Permission_PasswordSetsLevelAndChangeDialogStoresPasswords()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' Passwords are seeded so each level has a known one. "22", the password in
                ' OperatePW(0, 1), must give level 2 and open the change dialog; what is typed
                ' into that dialog's TextBox3 becomes OperatePW(1, 0).
                OperatePW(0, 0) = "11" : OperatePW(0, 1) = "22" : OperatePW(1, 0) = "33"
                Dim TypedIntoBox As Boolean = False
                ' The first opening types 1 and cancels with focus on the cancel button, which
                ' sets up the focus check of the second opening.
                OnDialog = Sub(Dialog)
                               CType(Dialog, InPW).TextBox1.Text = "1"
                               CType(Dialog, InPW).CancelButton1.Focus()
                               CType(Dialog, InPW).CancelButton1.PerformClick()
                           End Sub
                F.操作权限ToolStripMenuItem.PerformClick()
                ' The second handler answers two dialogs in turn: the password dialog, then the
                ' change dialog it leads to.
                OnDialog = Sub(Dialog)
                               If TypeOf Dialog Is InPW Then
                                   ' After a cancelled opening, what is typed at once goes to an empty password box.
                                   TypedIntoBox = Dialog.ActiveControl Is CType(Dialog, InPW).TextBox1 And CType(Dialog, InPW).TextBox1.Text = ""
                                   CType(Dialog, InPW).TextBox1.Text = OperatePW(0, 1)
                                   CType(Dialog, InPW).OkButton.PerformClick()
                               ElseIf TypeOf Dialog Is OperateSet Then
                                   CType(Dialog, OperateSet).TextBox3.Text = "9876"
                                   CType(Dialog, OperateSet).OkButton.PerformClick()
                               End If
                           End Sub
                F.操作权限ToolStripMenuItem.PerformClick()
                Assert.True(TypedIntoBox)
                Assert.Equal(2, OperatePower)
                Assert.Equal("9876", OperatePW(1, 0))
                ' The new password must also be written to Init.ini.
                Assert.Contains("=9876", File.ReadAllText(Path.Combine(Application.StartupPath, "Init.ini")))
                OnDialog = Sub(Dialog)
                               CType(Dialog, InPW).TextBox1.Text = "wrong"
                               CType(Dialog, InPW).OkButton.PerformClick()
                           End Sub
                ' A wrong password must drop OperatePower to 0 and show the no-permission message.
                F.操作权限ToolStripMenuItem.PerformClick()
                Assert.Equal(0, OperatePower)
                Assert.Contains(Info(info_Text.密码错误或无权操作), Messages)
            End Sub)
    End Sub

    <Fact> Public Sub EnginePage_ReadsAndWritesTheConfiguration()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' IndataConfig(40) is shown in NumericUpDown1. The page's changes are checked in
                ' IndataConfig after another page is chosen.
                IndataConfig(40) = 118
                Choose(F, "Engine Options")
                Dim Page As Frm_Engine = fr
                Assert.Equal("Engine Options", Page.GroupBox5.Text)
                Assert.Equal(118D, Page.NumericUpDown1.Value)
                Page.NumericUpDown1.Value = 130
                Page.CheckBox6.Checked = True : Page.CheckBox9.Checked = False : Page.CheckBox10.Checked = True
                Choose(F, "Engine Battery Voltage")
                Assert.Equal(130, IndataConfig(40))
                ' With CheckBox6 and CheckBox10 on and CheckBox9 off, IndataConfig(73) must hold
                ' 4.
                Assert.Equal(4, IndataConfig(73))
            End Sub)
    End Sub

    <Fact> Public Sub CombinedOutputs_ReadAndWriteTheirPair()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' Index 760 plus a member of HGM7200_Config_Output picks the stored code. Code 31
                ' must show as entry 31, "031 Reserved".
                Dim Content As Integer = 760 + Mod_ComProtocol.HGM7200_Config_Output.自定义组合输出配置内容3或输出1内容
                IndataConfig(Content) = 31
                Choose(F, "UserCombiOutput3-4")
                Dim Page As Frm_Out_Relay_Com = fr
                Assert.Equal("AND Output", Page.GroupBox6.Text)
                Assert.Equal(31, Page.ComboBox57.SelectedIndex)
                Assert.Equal("031 Reserved", Page.ComboBox57.Text)
                ' ComboBox58's choice must reach the second content entry once another page is
                ' chosen.
                Page.ComboBox58.SelectedIndex = 46
                Choose(F, "UserCombiOutput5-6")
                Assert.Equal(46, IndataConfig(760 + Mod_ComProtocol.HGM7200_Config_Output.自定义组合输出配置内容3或输出2内容))
                ' A code out of range stops the read; closing the page keeps the stored codes.
                Dim Kind As Integer = 760 + Mod_ComProtocol.HGM7200_Config_Output.自定义组合输出配置内容3或输出1有效类型
                ' Stored keeps the original type so it can be put back, since IndataConfig is
                ' shared with later tests.
                Dim Stored As UShort = IndataConfig(Kind)
                IndataConfig(Kind) = 99
                Choose(F, "UserCombiOutput3-4")
                ' The read error message starts with the node's text and three spaces.
                Assert.Contains("UserCombiOutput3-4   " & Info(info_Text.读取配置数据错误), Messages)
                Choose(F, "UserCombiOutput5-6")
                Assert.Equal(99, IndataConfig(Kind))
                Assert.Equal(31, IndataConfig(Content))
                IndataConfig(Kind) = Stored
            End Sub)
    End Sub

    <Fact> Public Sub CurveEditor_DraggedPointIsKeptAfterOk()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Choose(F, "Other")
                ' Opening the curve editor disables the main window until OK. Dragging the third
                ' point down must store ten times its new value at 876 + 8 + 2.
                CType(fr, Frm_Other).CurveButton.PerformClick()
                Assert.False(F.Enabled)
                Dim Editor As Frm_Current_Curve = Application.OpenForms.OfType(Of Frm_Current_Curve).Single()
                Dim Chart As AxTeeChart.AxTChart = Editor.AxTChart1
                Dim Series As TeeChart.ISeries = Chart.Series(0)
                ' Mouse calls Control's protected OnMouseDown, OnMouseMove or OnMouseUp on the
                ' chart by reflection, so no real pointer is involved.
                Dim Mouse = Sub(Name As String, X As Integer, Y As Integer) GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Chart, {New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)})
                ' Point 2 maps to pixels linearly. On a bottom axis from 0 to 100, with
                ' PlotArea.Left 50 and width 400, a value of 25 gives 50 + 0.25 × 400 = 150.
                Dim Px As Integer = Chart.PlotArea.Left + (Series.ValueLists(0)(2) - Chart.Axis.Bottom.Minimum) / (Chart.Axis.Bottom.Maximum - Chart.Axis.Bottom.Minimum) * Chart.PlotArea.Width
                ' Y counts up from the plot's bottom because screen Y grows downward, so moving 60
                ' pixels down lowers the value.
                Dim Py As Integer = Chart.PlotArea.Bottom - (Series.PointValue(2) - Chart.Axis.Left.Minimum) / (Chart.Axis.Left.Maximum - Chart.Axis.Left.Minimum) * Chart.PlotArea.Height
                Mouse("OnMouseDown", Px, Py)
                Mouse("OnMouseMove", Px, Py + 60)
                Mouse("OnMouseUp", Px, Py + 60)
                ' Expected is ten times the point's value read from the series after the drag, and
                ' it must be below 1000.
                Dim Expected As Integer = Series.PointValue(2) * 10
                Assert.True(Expected < 1000)
                Editor.Button1.PerformClick()
                Assert.True(F.Enabled)
                Assert.Equal(Expected, IndataConfig(876 + 8 + 2))
                ' The entry at 876 + 2 must lie between 290 and 310 after the drag.
                Assert.InRange(IndataConfig(876 + 2), 290, 310)
            End Sub)
    End Sub

    <Fact> Public Sub SharedPages_GetTheirCaptionsAndOtherPagesOpen()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' On HGM7220, pages shared by several tree entries must take the caption of the
                ' entry chosen. Each listed page must open with its own title and raise no
                ' message.
                F.HGM7220MenuItem.PerformClick()
                Messages.Clear()
                Choose(F, "Mains Frequency")
                Assert.Equal("Over Frequency", CType(fr, Frm_Mains).CheckBox3.Text)
                Choose(F, "Gens Voltage")
                Assert.Equal("Over Voltage Shutdown", CType(fr, Frm_Gens).CheckBox7.Text)
                Choose(F, "Config Sensor 2")
                Assert.Equal("Config Sensor 2", CType(fr, Frm_Sensor1).GroupBox1.Text)
                Choose(F, "UserDefinedTime4")
                Assert.Equal("4", CType(fr, Frm_Out_Delay_User).Label16.Text)
                For Each Page As String In {"Timers", "Engine Battery Voltage", "Speed Settings", "Load", "Switch", "Module", "Scheduled", "Stop", "GSM",
                                            "Digital Inputs", "Temperature Sensor", "Oil Pressure Sensor", "Fuel Level Sensor", "Relay Outputs", "Alternative 2"}
                    Choose(F, Page)
                    Assert.Equal(Page, fr.Text)
                    Assert.True(fr.Visible, Page)
                Next
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact> Public Sub EveryModelAndLanguage_OpensEveryPageWithoutAnError()
        Run(Sub()
                ' For each language and model, every node is opened, roots included, down to
                ' grandchildren. Any message fails the test and names the model and the messages.
                Dim F As FrmMain = Ready()
                For Each Language As ToolStripMenuItem In {F.中文ToolStripMenuItem, F.英文ToolStripMenuItem}
                    Language.PerformClick()
                    For Each Model As ToolStripMenuItem In ModelItems(F)
                        Model.PerformClick()
                        Messages.Clear()
                        Dim Nodes As New List(Of TreeNode)
                        For Each Root As TreeNode In F.TreeView1.Nodes
                            Nodes.Add(Root)
                            For Each Node As TreeNode In Root.Nodes
                                Nodes.Add(Node)
                                Nodes.AddRange(Node.Nodes.Cast(Of TreeNode))
                            Next
                        Next
                        For Each Node As TreeNode In Nodes
                            ' Setting SelectedNode raises the tree's selection events as a user
                            ' click does.
                            F.TreeView1.SelectedNode = Node
                        Next
                        Assert.True(Messages.Count = 0, Model.Text & ": " & String.Join(" / ", Messages))
                    Next
                Next
            End Sub)
    End Sub

    <Fact> Public Sub AnalogDisplay_ShowsScreenBytesAndLedsAndSendsPanelCommands()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Choose(F, "Analog Display")
                Dim Panel As Frm_面板 = fr
                ' The screen bytes come from the device. Byte 13 is checked against the position
                ' of 自 in StrWord, the font table that the start test requires.
                Assert.True(Pump(Function() LCD_Buffer(2) = Asc("H")))
                Assert.Equal(Asc("M"), LCD_Buffer(4))
                Assert.Equal(250, LCD_Buffer(12))
                Assert.Equal(StrWord.IndexOf("自"c), CInt(LCD_Buffer(13)))
                ' The LCD back colour and a green LED pixel are waited for. The pixel in
                ' PictureBox9 must be grey C0C0C0.
                Assert.True(Pump(Function() Panel.LCD.BackColor.ToArgb = Color.Lime.ToArgb))
                Assert.True(Pump(Function() Panel.PictureBox2.Image IsNot Nothing AndAlso CType(Panel.PictureBox2.Image, Bitmap).GetPixel(1, 1).G = 255))
                Assert.Equal(Color.FromArgb(&HC0, &HC0, &HC0).ToArgb, CType(Panel.PictureBox9.Image, Bitmap).GetPixel(1, 1).ToArgb)
                ' Label7's OnClick is protected, so it is called by reflection. The click must
                ' switch coil 1 on at the device.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Panel.Label7, {EventArgs.Empty})
                Assert.True(Pump(Function() DeviceLog().Contains("coil 1 = ON")))
            End Sub)
    End Sub

    <Fact> Public Sub EventLog_ReadsIntoTheGridAndClears()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Choose(F, "Event Log And Module Info")
                Dim Page As Frm_Event = fr
                ' The test reads the event log into the grid, newest first, then clears it with
                ' OperatePower 1, which must write 0 to register 10000.
                Page.ReadButton.PerformClick()
                Assert.True(Pump(Function() Messages.Contains(Info(info_Text.读历史记录成功))))
                Assert.Equal(3, Page.DataGridView1.Rows.Count)
                Dim Newest As DataGridViewRow = Page.DataGridView1.Rows(0)
                ' The newest row's four cells are the date, the time, the event text and the
                ' action name for code &HC1.
                Assert.Equal({"2026-12-03", "10:00:45", Info(info_Text.跳闸停机报警), GetActionName(&HC1)}, Newest.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray)
                Assert.Equal(GetActionName(&H13), Page.DataGridView1.Rows(1).Cells(3).Value)
                OperatePower = 1
                Page.ClearButton.PerformClick()
                Assert.True(Pump(Function() Messages.Contains(Info(info_Text.清除历史记录成功))))
                Assert.Equal(0, Page.DataGridView1.Rows.Count)
                Assert.Contains("register 10000 = 0", DeviceLog())
            End Sub)
    End Sub

    <Fact> Public Sub StatusAndDataPages_TurnWritingOff()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' The status and data pages disable writing in the toolbar and the menu. Going
                ' back to Analog Display enables the toolbar button again.
                For Each Page As String In {"Generator Status", "Data Display"}
                    Choose(F, Page)
                    Assert.True(Pump(Function() Not F.ToolStripButton8.Enabled), Page)
                    Assert.False(F.写入配置WToolStripMenuItem.Enabled)
                Next
                Choose(F, "Analog Display")
                Assert.True(Pump(Function() F.ToolStripButton8.Enabled))
            End Sub)
    End Sub

    <Fact> Public Sub Calibration_DatePageAndHiddenDataAdjustWriteFactors()
        Run(Sub()
                Dim F As FrmMain = Ready()
                Choose(F, "Data/Time And Accumulation")
                Assert.IsType(Of Frm_Calibrate_DateTime)(fr)
                ' Key sends a character to the main window's protected OnKeyPress. Characters 10
                ' then 26 add Data Adjust as the second entry under the third root, and the same
                ' pair later removes it.
                Dim Key = Sub(c As Char) GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {New KeyPressEventArgs(c)})
                Key(ChrW(10)) : Key(ChrW(26))
                Dim Page As Frm_Calibrate_VoltCurrent = fr
                Assert.Equal("Data Adjust", F.TreeView1.Nodes(2).Nodes(1).Text)
                ' The test waits for three things at once: the page showing 230, 1000 at
                ' JZSJData(10) and Button6 enabled.
                Assert.True(Pump(Function() Page.Label11.Text = "230" And JZSJData(10) = 1000 And Page.Button6.Enabled))
                Assert.True(Pump(Function() Not Page.GroupBox2.Enabled), "no mains on this model")
                OperatePower = 1
                Page.NumericUpDown6.Value = 240
                Page.Button6.PerformClick()
                ' Right after the click, WriteJZData holds 610, and it drops to 0 once the device
                ' log shows the write.
                Assert.Equal(CUInt(610), ComCmd.WriteJZData)
                Assert.True(Pump(Function() ComCmd.WriteJZData = 0 And DeviceLog().Contains("register 610 = 1043")))
                ' A value of 400 is refused with the error-too-large message, and WriteJZData
                ' stays 0.
                Page.NumericUpDown6.Value = 400
                Page.Button6.PerformClick()
                Assert.Contains(Info(info_Text.误差太大_不能写入), Messages)
                Assert.Equal(CUInt(0), ComCmd.WriteJZData)
                Page.NumericUpDown24.Value = 500 : Page.NumericUpDown25.Value = 24.1D : Page.NumericUpDown26.Value = 3.2D
                ' The three accumulation values set WriteJZData to 601, and the log must then show
                ' 1000 at register 604.
                Page.Button53.PerformClick()
                Assert.Equal(CUInt(601), ComCmd.WriteJZData)
                Assert.True(Pump(Function() ComCmd.WriteJZData = 0 And DeviceLog().Contains("register 604 = 1000")))
                Key(ChrW(10)) : Key(ChrW(26))
                Assert.Equal(1, F.TreeView1.Nodes(2).Nodes.Count)
            End Sub)
    End Sub

    <Fact> Public Sub Tools_WritesLanguageStringsAndNewCharactersWhileItsWindowStaysOpen()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' The translate tool writes its text while it stays open. OnDialog closes any
                ' dialog that comes up.
                OnDialog = Sub(Dialog) Dialog.Close()
                F.系统工具TToolStripMenuItem.PerformClick()
                Dim Tool As Frm_Translate = Application.OpenForms.OfType(Of Frm_Translate).Single()
                ' Two lines plus 48 repeats make 50 lines, and MenuString must hold 44 characters
                ' for each, 50 × 44 = 2200.
                Tool.TextBox1.Text = "Hello" & vbCrLf & "测量" & String.Concat(Enumerable.Repeat(vbCrLf & "Language string", 48))
                Tool.Button2.PerformClick()
                Assert.True(Pump(Function() Tool.Button2.Enabled, 60), "the write ends and the button comes back")
                Assert.True(Tool.Visible)
                Assert.Contains(Info(info_Text.模块配置写入完成), Messages)
                Assert.Contains("flash write " & Hex(MainOtherString_Addr), DeviceLog())
                Assert.StartsWith("48656C6C6F20", MenuString)
                Assert.Equal(50 * 44, MenuString.Length)
                Assert.True(Pump(Function() OtherStrWord.Contains("测")))
                Tool.Close()
            End Sub)
    End Sub

    <Fact> Public Sub Help_About_AndOnlineUpdate()
        Dim Opened As String = Environ("HGM_OPENED_LOG")
        ' HGM_OPENED_LOG is emptied first. The help file and the update download the program opens
        ' are checked after Run returns.
        File.WriteAllText(Opened, "")
        Run(Sub()
                Dim F As FrmMain = Ready()
                F.ContentsToolStripMenuItem.PerformClick()
                F.AboutToolStripMenuItem.PerformClick()
                Assert.False(F.Enabled)
                Dim About As Frm_About = Application.OpenForms.OfType(Of Frm_About).Single()
                Assert.Contains(DisplayName & "  V1.0.0.0", About.Controls(0).Text)
                About.Close()
                Assert.True(F.Enabled)
                F.在线更新ToolStripMenuItem.PerformClick()
                Assert.Contains(Messages, Function(m) m.Contains("Latest Version:V1.0.0.1"))
                ' This waits up to 5 for the download to be logged, and the checks after Run read
                ' the file.
                Pump(Function() File.ReadAllText(Opened).Contains(".rar"), 5)
            End Sub)
        Dim Log As String = File.ReadAllText(Opened)
        Assert.Contains("Help_US.chm", Log)
        Assert.Contains("http://www.genset-vendor.example/soft/shuomingshu/HGM7X00V1.0.0.1.rar", Log)
    End Sub

    <Fact> Public Sub Exit_AsksAndSavesInitIni()
        Run(Sub()
                Dim F As FrmMain = Ready()
                ' With Init.ini deleted and exit cancelled, the question must be asked and the
                ' window must stay. Init.ini must still be written, with the model as its first
                ' line.
                File.Delete(Path.Combine(Application.StartupPath, "Init.ini"))
                Answer = DialogResult.Cancel
                F.ExitToolStripMenuItem.PerformClick()
                Assert.True(F.Visible)
                Assert.Contains(Info(info_Text.退出), Messages)
                Assert.Equal("Module=HGM7210", File.ReadAllLines(Path.Combine(Application.StartupPath, "Init.ini"))(0))
            End Sub)
    End Sub
End Class
