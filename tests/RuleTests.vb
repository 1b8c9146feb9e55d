' Tests of the rules the jobs rest on: the frame CRC, the label coding, chunked reads over both
' links, bad and missing replies, the retry and the blocks of a configuration write, the message
' tables, the model menu and the version check.
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' This class shares the "Program" collection with JobTests, so the two never run at the same time
''' on the shared program state.
''' </summary>
<Collection("Program")>
Public Class RuleTests
    <Fact> Public Sub Crc_IsTheModbusCrcLowByteFirst()
        ' CRCH and CRCL start at 255 each, the Modbus start value FFFF. Feeding 01 03 00 00 00 01
        ' must give 84 then 0A, low byte first.
        CRCH = 255 : CRCL = 255
        For Each b As Byte In New Byte() {1, 3, 0, 0, 0, 1}
            Calc_CRC(b)
        Next
        Assert.Equal({&H84, &HA}, {CInt(CRCL), CInt(CRCH)})
    End Sub

    <Fact> Public Sub Labels_RoundTripAndAreCutAtTwentyBytes()
        Run(Sub()
                MainWindow()
                ' InData grows to index 900 with its contents kept, so indexes 386 to 395 exist
                ' for the copy.
                ReDim Preserve InData(900)
                For Each Text As String In {"A温度B", "", "温度温度温度温度温度温", "温A"}
                    ' string_Conversion_A codes Text into ten words of IndataConfig from 386, and
                    ' string_Conversion_B decodes them from InData. Each round trip therefore
                    ' copies the ten words across.
                    string_Conversion_A(Text, 386)
                    Array.Copy(IndataConfig, 386, InData, 386, 10)
                    Assert.Equal(Left(Text, 10), string_Conversion_B(386))
                Next
                ' Eleven characters come back as ten.
                string_Conversion_A("A温度温度温度温度温度", 386)
                Array.Copy(IndataConfig, 386, InData, 386, 10)
                Assert.Equal("A温度温度温度温度温", string_Conversion_B(386))
                ' A character in none of the three tables becomes two spaces.
                string_Conversion_A("A" & ChrW(&H2603) & "B", 386)
                Array.Copy(IndataConfig, 386, InData, 386, 10)
                Assert.Equal("A  B", string_Conversion_B(386))
            End Sub)
    End Sub

    <Fact> Public Sub ReadWriteData_ReadsLongBlocksInChunksOverUsbAndSerial()
        Run(Sub()
                Dim F As FrmMain = MainWindow()
                ' TmrMain is stopped while the reads run directly. Finally reopens USB and starts
                ' the timer again.
                F.TmrMain.Stop()
                Try
                    For Each Port As String In {"USB", "/dev/ttyUSB0"}
                        InitValue(2) = Port
                        Assert.True(OpenCom())
                        ReDim InData(900)
                        ' 241 registers from JianKongAddr are read in chunks, and the values at
                        ' 11, 31, 170 and 171 must match on both links.
                        Assert.True(ReadWriteData(1, 3, JianKongAddr, 241))
                        Assert.Equal({220, 230, 7200, 24}, {InData(11), InData(31), InData(170), InData(171)})
                    Next
                Finally
                    InitValue(2) = "USB" : OpenCom()
                    F.TmrMain.Start()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' Stands between the program and the device on the USB link and returns its port: the first
    ''' Spoiled replies get a bad CRC, flash erases get no reply, and register writes are answered
    ''' here and their registers kept in Written.
    ''' </summary>
    Private Shared Function Between(ByVal Spoiled As Integer, ByVal Written As List(Of Integer)) As Integer
        ' Port 0 lets the system pick a free loopback port, which is returned at the end. The
        ' device's port comes from HGM_USB_PORT, or 5020.
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Device As Integer = Val(If(Environ("HGM_USB_PORT"), "5020"))
        Dim Server As New Threading.Thread(
            Sub()
                Using Client As TcpClient = Listener.AcceptTcpClient(), Up As New TcpClient("localhost", Device)
                    Dim FromProgram As New IO.BinaryReader(Client.GetStream()), FromDevice As New IO.BinaryReader(Up.GetStream())
                    Do
                        ' Each frame is a two-byte length, high byte first, then the body, whose
                        ' second byte is the function code.
                        Dim Head() As Byte = FromProgram.ReadBytes(2)
                        If Head.Length < 2 Then Exit Do
                        Dim Reply() As Byte = FromProgram.ReadBytes(Head(0) * 256 + Head(1))
                        ' Code 9 gets no reply and does not count toward Spoiled. Code 6 is
                        ' answered with the request itself and not forwarded. Other codes go to
                        ' the device, and its reply comes back.
                        If Reply(1) = 9 Then Continue Do
                        If Reply(1) <> 6 Then
                            Up.GetStream().Write(Head, 0, 2) : Up.GetStream().Write(Reply, 0, Reply.Length)
                            Head = FromDevice.ReadBytes(2)
                            Reply = FromDevice.ReadBytes(Head(0) * 256 + Head(1))
                        End If
                        ' Spoiled counts down per reply, and while it is not below 0 the reply's
                        ' last byte, part of its CRC, is flipped. Only code 6 replies after the
                        ' spoiled ones are recorded.
                        Spoiled -= 1
                        If Spoiled >= 0 Then
                            Reply(Reply.Length - 1) = Reply(Reply.Length - 1) Xor 1
                        ElseIf Reply(1) = 6 Then
                            Written.Add(Reply(2) * 256 + Reply(3))
                        End If
                        Client.GetStream().Write(Head, 0, 2) : Client.GetStream().Write(Reply, 0, Reply.Length)
                    Loop
                End Using
            End Sub) With {.IsBackground = True}
        ' The thread is a background thread, so it does not keep the test process alive.
        Server.Start()
        Return CType(Listener.LocalEndpoint, IPEndPoint).Port
    End Function

    ''' <summary>Runs Body on the main window with the USB link going through Between.</summary>
    Private Shared Sub ThroughBetween(ByVal Spoiled As Integer, ByVal Written As List(Of Integer), ByVal Body As System.Action)
        ' Finally restores the port setting and Answer and resets UsbLink, even when Body fails,
        ' so later tests reach the real device.
        Dim Port As String = Environ("HGM_USB_PORT")
        Run(Sub()
                Dim F As FrmMain = MainWindow()
                F.TmrMain.Stop()
                Try
                    Environment.SetEnvironmentVariable("HGM_USB_PORT", Between(Spoiled, Written))
                    UsbLink.SetValue(Nothing, Nothing)
                    USB_Com = True
                    Body()
                Finally
                    Environment.SetEnvironmentVariable("HGM_USB_PORT", Port)
                    UsbLink.SetValue(Nothing, Nothing)
                    Answer = DialogResult.OK
                    F.TmrMain.Start()
                End Try
            End Sub)
    End Sub

    <Fact> Public Sub UsbLink_TakesNoBadOrMissingReplyForSuccess()
        ThroughBetween(3, New List(Of Integer),
                       Sub()
                           ' The first of three chunks fails its three tries; the other two would pass.
                           ReDim InData(900)
                           Assert.False(ReadWriteData(1, 3, JianKongAddr, 241))
                           Assert.True(ComData_Err)
                           ' Code 9 gets no reply, so this call must fail too.
                           Assert.False(ReadWriteZiKu(0, 9, MainOtherString_Addr, 0, "0"))
                       End Sub)
    End Sub

    <Fact> Public Sub WriteConfig_RetriesTheFirstWordAndSkipsOnlyTheNewerWordsOfAnOldModule()
        Dim Written As New List(Of Integer)
        ThroughBetween(3, Written,
                       Sub()
                           ' ModConfig is made equal to IndataConfig, so only words 0, &H115 and
                           ' &H161 differ. The three spoiled replies hit the first write, which
                           ' Answer Retry repeats. Only registers 1000 and 2000 may then be
                           ' written.
                           Dim Read() As UShort = ModConfig.Clone()
                           IndataConfig.CopyTo(ModConfig, 0)
                           IndataConfig(0) = ModConfig(0) Xor 1
                           IndataConfig(&H115) = ModConfig(&H115) Xor 1
                           IndataConfig(&H161) = ModConfig(&H161) Xor 1
                           RealTimeData(171) = 23
                           CancelFlag = 1
                           Answer = DialogResult.Retry
                           Assert.True(WriteConfig())
                           ' Both arrays are put back as they were.
                           ModConfig.CopyTo(IndataConfig, 0) : Read.CopyTo(ModConfig, 0)
                       End Sub)
        Assert.Equal({1000, 2000}, Written)
    End Sub

    <Fact> Public Sub Info_GivesTheTextOfTheCurrentLanguageForEveryMessage()
        Dim Saved As String = InitValue(1)
        Try
            ' Every info_Text member needs an entry in both tables. Both the extension form and
            ' Info must follow InitValue(1).
            Dim Count As Integer = [Enum].GetValues(GetType(info_Text)).Length
            Assert.Equal(Count, info_Text_C.Length)
            Assert.Equal(Count, info_Text_E.Length)
            InitValue(1) = 0
            Assert.Equal("误差太大，不能写入", info_Text.误差太大_不能写入.Info)
            InitValue(1) = 1
            Assert.Equal("Prompt", Info(info_Text.提示))
        Finally
            InitValue(1) = Saved
        End Try
    End Sub

    <Fact> Public Sub FreshMenuSelect_ChecksOneModelAndRebuildsTheTreeWhenAsked()
        Run(Sub()
                Dim F As FrmMain = MainWindow()
                Dim Items() As ToolStripMenuItem = ModelItems(F)
                ' Without the second argument only the check moves. With True, InitValue(0) is set
                ' and the tree rebuilt, adding the battery group node for HGM7110-DC and dropping
                ' it for HGM7210.
                FreshMenuSelect("HGM7120A")
                Assert.Equal({F.HGM7120AToolStripMenuItem2}, Items.Where(Function(i) i.Checked))
                FreshMenuSelect("HGM7110-DC", True)
                Assert.Equal({F.HGM7110DCToolStripMenuItem2}, Items.Where(Function(i) i.Checked))
                Assert.Equal("HGM7110-DC", InitValue(0))
                Assert.True(F.TreeView1.Nodes(0).Nodes.ContainsKey("蓄电池组设置"))
                FreshMenuSelect("HGM7210", True)
                Assert.False(F.TreeView1.Nodes(0).Nodes.ContainsKey("蓄电池组设置"))
            End Sub)
    End Sub

    <Fact> Public Sub ChkVersionType_ComparesFourPartVersions()
        ' The results checked are 0 when the second version is newer, with a leading V accepted, 1
        ' when the first is newer, 2 when the first has three parts, and 3 when the second has
        ' two.
        Assert.Equal(0, ChkVersionType("1.0.0.0", "V1.0.0.1"))
        Assert.Equal(1, ChkVersionType("1.0.0.1", "1.0.0.0"))
        Assert.Equal(2, ChkVersionType("1.0.0", "1.0.0.1"))
        Assert.Equal(3, ChkVersionType("1.0.0.0", "1.0"))
    End Sub
End Class
