' Tests of the rules the jobs rest on: the frame CRC, the label coding, chunked reads over both
' links and a reply with a bad CRC, the message tables, the model menu and the version check.
Imports System.Net
Imports System.Net.Sockets

<Collection("Program")>
Public Class RuleTests
    <Fact> Public Sub Crc_IsTheModbusCrcLowByteFirst()
        CRCH = 255 : CRCL = 255
        For Each b As Byte In New Byte() {1, 3, 0, 0, 0, 1}
            Calc_CRC(b)
        Next
        Assert.Equal({&H84, &HA}, {CInt(CRCL), CInt(CRCH)})
    End Sub

    <Fact> Public Sub Labels_RoundTripAndAreCutAtTwentyBytes()
        Run(Sub()
                MainWindow()
                ReDim Preserve InData(900)
                For Each Text As String In {"A温度B", "", "温度温度温度温度温度温"}
                    string_Conversion_A(Text, 386)
                    Array.Copy(IndataConfig, 386, InData, 386, 10)
                    Assert.Equal(Left(Text, 10), string_Conversion_B(386))
                Next
                string_Conversion_A("A温度温度温度温度温度", 386)
                Array.Copy(IndataConfig, 386, InData, 386, 10)
                Assert.Equal("A温度温度温度温度温", string_Conversion_B(386))
            End Sub)
    End Sub

    <Fact> Public Sub ReadWriteData_ReadsLongBlocksInChunksOverUsbAndSerial()
        Run(Sub()
                Dim F As FrmMain = MainWindow()
                F.TmrMain.Stop()
                Try
                    For Each Port As String In {"USB", "/dev/ttyUSB0"}
                        InitValue(2) = Port
                        Assert.True(OpenCom())
                        ReDim InData(900)
                        Assert.True(ReadWriteData(1, 3, JianKongAddr, 241))
                        Assert.Equal({220, 230, 7200, 24}, {InData(11), InData(31), InData(170), InData(171)})
                    Next
                Finally
                    InitValue(2) = "USB" : OpenCom()
                    F.TmrMain.Start()
                End Try
            End Sub)
    End Sub

    <Fact> Public Sub ReadWriteData_RefusesAReplyWithABadCrc()
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Server As New Threading.Thread(Sub()
                                               Using Client As TcpClient = Listener.AcceptTcpClient(), Stream As NetworkStream = Client.GetStream()
                                                   Dim Request(9) As Byte
                                                   For Try1 As Integer = 1 To 3
                                                       Stream.Read(Request, 0, 10)
                                                       Stream.Write(New Byte() {0, 7, Request(2), 3, 2, 0, 1, &H12, &H34}, 0, 9)
                                                   Next
                                               End Using
                                           End Sub) With {.IsBackground = True}
        Server.Start()
        Dim Port As String = Environ("HGM_USB_PORT")
        Run(Sub()
                Dim F As FrmMain = MainWindow()
                F.TmrMain.Stop()
                Try
                    Environment.SetEnvironmentVariable("HGM_USB_PORT", CType(Listener.LocalEndpoint, IPEndPoint).Port)
                    UsbLink.SetValue(Nothing, Nothing)
                    USB_Com = True
                    Assert.False(ReadWriteData(1, 3, 100, 1))
                    Assert.True(ComData_Err)
                Finally
                    Environment.SetEnvironmentVariable("HGM_USB_PORT", Port)
                    UsbLink.SetValue(Nothing, Nothing)
                    F.TmrMain.Start()
                End Try
            End Sub)
        Listener.Stop()
    End Sub

    <Fact> Public Sub Info_GivesTheTextOfTheCurrentLanguageForEveryMessage()
        Dim Saved As String = InitValue(1)
        Try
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
        Assert.Equal(0, ChkVersionType("1.0.0.0", "V1.0.0.1"))
        Assert.Equal(1, ChkVersionType("1.0.0.1", "1.0.0.0"))
        Assert.Equal(2, ChkVersionType("1.0.0", "1.0.0.1"))
        Assert.Equal(3, ChkVersionType("1.0.0.0", "1.0"))
    End Sub
End Class
