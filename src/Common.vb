' Reads and writes controller data over a serial port or a USB HID link, and provides the helpers
' the UI uses to show and edit that data. OpenCom chooses the link from InitValue(2).
' ReadWriteData and ReadWriteZiKu build request frames, checksum them with Calc_CRC and ShiftR,
' send them, and wait for replies that the Tmr_Rxd timer bounds. ReadModConfig opens the link and
' chains many register reads that fill InData block by block. The transfer state lives in shared
' module globals: Com_Err, USB_Com, Com_Hold, ComData_Err, the YzCode sequence byte and the
' CRCH/CRCL pair. The remaining routines test bits for images, pick language-dependent texts,
' format durations, load and save Init.ini, parse fonts.h, limit text length and compare versions.
Imports System.IO.Ports

''' <summary>
''' 通用类,定义一些控件和基本公用函数
''' </summary>
''' <remarks></remarks>
Module Common
    ''' <summary>
    ''' Receive timeout timer. Its Tick only raises Tmr_Rxd_Flag and stops the timer. The wait loops
    ''' in ReadWriteData and ReadWriteZiKu poll that flag while calling DoEvents, because a Windows
    ''' Forms timer ticks only while messages are pumped.
    ''' </summary>
    Public WithEvents Tmr_Rxd As New Timer
    ''' <summary>
    ''' Four prompt texts for a version check: an offer to update, an already-current notice, and
    ''' two malformed-version messages, in that order.
    ''' </summary>
    Public ChkType_Result() As String = {"有最新版本是否更新?", "您的测试软件已经是最新版本!", "您的版本号有误，请通知厂商！", "版本号有误，请通知厂商！"}
    ''' <summary>
    ''' 打开COM口
    ''' </summary>
    Public Function OpenCom() As Boolean
        ' Any exception from closing or opening the port jumps to Err_Handle, which shows the
        ' message, sets Com_Err and returns False.
        On Error GoTo Err_Handle
        ' InitValue(2) is the port setting loaded by ReadInitValue. The text "USB" selects the HID
        ' link, so any open serial port is closed and USB_Com tells ReadWriteData to use USB_HID
        ' instead of COM.
        If InitValue(2) = "USB" Then
            If COM.IsOpen Then COM.Close()
            USB_Com = True
        Else
            USB_Com = False
            ' An open port whose name still matches the setting is reused as is, so repeated calls
            ' do not reopen it. A different name closes the port before it is switched.
            If COM.IsOpen Then
                If COM.PortName <> InitValue(2) Then
                    COM.Close()
                Else
                    Com_Err = False
                    Return True
                End If
            ElseIf Com_Err And COM.PortName = InitValue(2) Then
                ' If the last open of this same port failed, no new attempt is made and no message
                ' box appears again. Com_Err stays True and False is returned until the setting
                ' names another port or Com_Err is cleared elsewhere.
                Return False
            End If
            COM.PortName = InitValue(2)
            COM.Open()
        End If
        ' Reached for USB and after a successful Open. Clearing Com_Err matters because
        ' ReadWriteData and ReadWriteZiKu abort at once while it is set.
        Com_Err = False
        Return True
Err_Handle:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Com_Err = True
        Return False
    End Function
    ''' <summary>
    ''' Reinterprets a 16-bit register value as signed two's complement: 0xFFFE (65534) becomes
    ''' 65534 − 65536 = −2, and values below 0x8000 pass through unchanged.
    ''' </summary>
    Public Function Cint16(ByVal Data As UShort) As Int16
        If Data >= &H8000 Then 'HGM9520内存为ushort
            Return Data - &H10000
        Else
            Return Data
        End If
    End Function
    ''' <summary>
    ''' Inverse of Cint16: −2 becomes 65536 − 2 = 65534, and non-negative values pass through
    ''' unchanged.
    ''' </summary>
    <Extension()>
    Public Function Cuint16(ByVal Data As Int16) As UShort
        If Data < 0 Then
            Return &H10000 + Data
        Else
            Return Data
        End If
    End Function
    ''' <summary>
    ''' Reads the configuration register blocks one after another into InData. Only the first block
    ''' at 1000 decides the result: later blocks are tried independently and a failed one does not
    ''' turn the True result into False. Returns False when the port cannot be opened or the first
    ''' block fails. The progress bar moves only while ComCmd.WConfig is not set.
    ''' </summary>
    Public Function ReadModConfig() As Boolean
        Dim ReadState As Boolean = False
        If OpenCom() Then
            ' Function 3 with a register count. ReadWriteData splits counts larger than one frame
            ' (93 words over USB, 120 over serial) into several requests. For example, 227 words
            ' at 2000 over USB become 93, 93 and 41.
            If ReadWriteData(ModAddr, 3, 1000, 26) Then
                If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 10
                If ReadWriteData(ModAddr, 3, 1100, 13) Then '10-12
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 20
                End If
                If ReadWriteData(ModAddr, 3, 1200, 38) Then '13-22-31-39-30-51-32-31-51-36-18-22-36
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 30
                End If
                If ReadWriteData(ModAddr, 3, 1300, 39) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 40
                End If
                If ReadWriteData(ModAddr, 3, 1400, 19) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 50
                End If
                If ReadWriteData(ModAddr, 3, 1500, 7) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 55
                End If
                If ReadWriteData(ModAddr, 3, 1600, 10) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 60
                End If
                If ReadWriteData(ModAddr, 3, 1700, 107) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 70
                End If
                ' The length of the block at 1900 depends on RealTimeData(171): above 23 the
                ' 94-word block is read, otherwise only 18 words.
                If RealTimeData(171) > 23 Then
                    If ReadWriteData(ModAddr, 3, 1900, 94) Then 'IO
                        If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 75
                    End If
                Else
                    If ReadWriteData(ModAddr, 3, 1900, 18) Then 'IO输出
                        If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 75
                    End If
                End If
                If ReadWriteData(ModAddr, 3, 2000, 227) Then '2000-2113
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 80
                End If
                If ReadWriteData(ModAddr, 3, 2500, 105) Then '2500,双机单机控制系统
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 90
                End If
                If ReadWriteData(ModAddr, 3, 3000, 86) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 95
                End If
                If ReadWriteData(ModAddr, 3, 4000, 10) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 97
                End If
                If ReadWriteData(ModAddr, 3, 4100, 10) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 98
                End If
                If ReadWriteData(ModAddr, 3, 4200, 10) Then
                    If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 99
                End If
                ' The block at OtherConfig_Addr is read only for the HGM7210 control type, and it
                ' reuses progress value 99.
                If RealTimeControlType = "HGM7210" Then
                    If ReadWriteData(ModAddr, 3, OtherConfig_Addr, 25) Then
                        If Not ComCmd.WConfig Then FrmMain.ToolStripProgressBar1.Value = 99
                    End If
                End If
                Return True
            End If
        End If
        Return ReadState
    End Function
    ''' <summary>
    ''' 通过COM对象模块通信
    ''' </summary>
    ''' <param name="Addr">发送地址</param>
    ''' <param name="FunNum">功能参数,3,读寄存器，5,写单线圈,6,写单寄存器,12,读取历史记录区域的数据(时间，名称等)</param>
    ''' <param name="StartAddr">通过起始地址</param>
    ''' <param name="DataLeng">读取的数据长度,单位字节,写时，则为写入的数据 0，解锁，1加锁,写寄存器时，传入数据</param>
    ''' <param name="ByteNum">替代数据长度（DataLeng),则读取时，将数据-5长度后，作为返回的RealTimeData；发送，则按发送数据+5长度，写入数据,12命令时，为整条记录的长度</param>
    ''' <returns>通信是否正确</returns>
    ''' <remarks></remarks>
    Public Function ReadWriteData(ByVal Addr As Byte, ByVal FunNum As Byte, ByVal StartAddr As UInt16, _
                    ByVal DataLeng As UInt16, Optional ByVal ByteNum As UInt16 = 0) As Boolean
        ' SendBytes is reused: first as the 8-byte request, then resized to ByteNum to receive the
        ' reply.
        Dim SendBytes() As Byte
        Dim i As UInt16
        ' Word offset of the current chunk from StartAddr. It advances both the request address
        ' and the InData destination.
        Dim Num As UInt16 = 0
        ' Maximum words per request: 93 over USB, 120 over serial.
        Dim Num1 As UInt16
        Dim RxdNum As UInt16 = 0
        Dim DataLeng1 As UInt16
        Dim ComState As Boolean
        ' Tries per chunk: each chunk is sent up to three times before the call gives up.
        Dim ComNumRatio As Byte = 3
        ' Byte index in the reply where the data words begin; it depends on the function code.
        Dim InDataStar As Byte = 3
        ' Base index in InData for this block. It stays 0 unless a configuration read maps
        ' StartAddr to one of the HGM7200_PY offsets.
        Dim IndataOffset As UInt16 = 0
        On Error GoTo Com_Exit
        ' Com_Hold marks a transfer in progress and is lowered again at Com_Exit.
        Com_Hold = True
        Do
            ' Over USB the address byte is replaced by the rolling sequence number YzCode, which
            ' runs 1 to 255 and then wraps to 1, so each frame carries a new value and the
            ' caller's Addr is not sent.
            If USB_Com Then
                Num1 = 93
                If YzCode = 255 Then YzCode = 0
                YzCode += 1
                Addr = YzCode
            Else
                Num1 = 120
            End If
            ' Only reads (function 3) are split. A 26-word read stays one frame, while 107 words
            ' over USB go out as 93 and then 14.
            If DataLeng > Num1 And FunNum = 3 Then
                DataLeng1 = Num1
            Else
                DataLeng1 = DataLeng
            End If
            Do
                ComState = False
                If Com_Err Then GoTo Com_Exit
                ' With ByteNum 0 the reply length comes from the function code. A 26-word read
                ' expects 26*2+5 = 57 bytes: three leading bytes, 52 data bytes copied from index
                ' 3, and two checksum bytes. Functions 5 and 6 expect 8 bytes and copy 2 data
                ' bytes, from index 4 and index 3 respectively.
                If ByteNum = 0 Then
                    If FunNum = 3 Then
                        ByteNum = DataLeng1 * 2 + 5
                        RxdNum = ByteNum - 5
                        InDataStar = 3
                    ElseIf FunNum = 5 Then
                        ByteNum = 8
                        RxdNum = ByteNum - 6
                        InDataStar = 4
                    ElseIf FunNum = 6 Then
                        ByteNum = 8
                        RxdNum = ByteNum - 6
                        InDataStar = 3
                    End If
                ElseIf FunNum = 12 Then
                    ' A caller-given reply length is used as is. For function 12 the data starts
                    ' at byte 2 and 4 bytes of overhead are excluded; for other functions the data
                    ' starts at byte 3 and 5 bytes are excluded.
                    RxdNum = ByteNum - 4
                    InDataStar = 2
                Else
                    RxdNum = ByteNum - 5
                    InDataStar = 3
                End If

                ' The request is always 8 bytes: address, function, the 16-bit start address
                ' already advanced by Num, and the 16-bit count or value, both high byte first,
                ' then the checksum low byte first.
                ReDim SendBytes(7) '读写地址，字节数,把发送数据放在最后一位
                SendBytes(0) = Addr
                SendBytes(1) = FunNum
                SendBytes(2) = (StartAddr + Num) >> 8
                SendBytes(3) = (StartAddr + Num) And 255
                SendBytes(4) = DataLeng1 >> 8
                SendBytes(5) = DataLeng1 And 255

                '' CRC 校验 
                CRCH = 255 : CRCL = 255
                ' The checksum starts from 0xFFFF in CRCH:CRCL and is folded byte by byte by
                ' Calc_CRC. It must be reset before every frame because the pair is shared module
                ' state that the reply check reuses.
                Calc_CRC(SendBytes(0))
                Calc_CRC(SendBytes(1))
                Calc_CRC(SendBytes(2))
                Calc_CRC(SendBytes(3))
                Calc_CRC(SendBytes(4))
                Calc_CRC(SendBytes(5))
                ' Low byte first, the same order that is checked on the reply.
                SendBytes(6) = CRCL
                SendBytes(7) = CRCH


                If USB_Com Then
                    ' A HID write that returns 0 aborts the whole call as a failure, with no
                    ' further tries.
                    If USB_HID.WriteReport(SendBytes) = 0 Then GoTo Com_Exit
                Else
                    ' Both buffers are emptied before sending, so stale bytes from an earlier
                    ' exchange are not read as this reply.
                    COM.WriteTimeout = 1000
                    COM.ReadTimeout = 1000
                    COM.DiscardOutBuffer()
                    COM.DiscardInBuffer()
                    COM.Write(SendBytes, 0, 8)
                End If


                ' Reached only when ByteNum is still 0, that is, a function code other than 3, 5
                ' or 6 with no reply length given. The frame is sent without waiting and False is
                ' returned.
                If ByteNum = 0 Then Return ComState
                ' The reply buffer is sized exactly to the expected length.
                ReDim SendBytes(ByteNum - 1) '读返回数据，
                Tmr_Rxd_Flag = False
                ' One second for the whole reply; Tmr_Rxd_Tick sets Tmr_Rxd_Flag when it elapses.
                Tmr_Rxd.Interval = 1000
                Tmr_Rxd.Enabled = True
                If USB_Com Then
                    ' Over USB the first successful report read ends the wait. There is no
                    ' separate timeout branch: the checksum test below decides whether this try
                    ' succeeded.
                    Do Until Tmr_Rxd_Flag
                        If USB_HID.ReadReport(SendBytes) Then Exit Do
                        Application.DoEvents()
                    Loop
                    Tmr_Rxd.Enabled = False
                Else
                    ' Serial: waits until exactly ByteNum bytes are queued or the timer fires,
                    ' with DoEvents keeping the UI responsive and letting the timer tick. After a
                    ' timeout the Read below still runs, and the checksum decides. A Read that
                    ' raises an exception ends the call through Com_Exit.
                    While COM.BytesToRead <> ByteNum '发送及接收时间
                        Application.DoEvents()
                        If Tmr_Rxd_Flag Then
                            Exit While
                        End If
                    End While
                    Tmr_Rxd.Enabled = False
                    COM.Read(SendBytes, 0, ByteNum)
                    ' Bytes beyond the expected length are discarded.
                    COM.DiscardInBuffer()
                End If

                CRCH = 255 : CRCL = 255
                ' Checksum over everything except the last two bytes, which must equal CRCL and
                ' then CRCH.
                For i = 0 To ByteNum - 3
                    Calc_CRC(SendBytes(i))
                    Application.DoEvents()
                Next
                ' Addresses from 10000 (0x2710) upward use a 398-element InData with offset 0, and
                ' lower addresses use 901 elements. ReDim Preserve keeps existing values within
                ' the new size, so switching to the smaller size drops entries above 397.
                If StartAddr >= &H2710 Then
                    ReDim Preserve InData(397) '10000以后的地址放置于新的缓冲区
                    IndataOffset = 0
                Else
                    ReDim Preserve InData(900)
                End If

                ' Only a reply whose checksum matches is copied. Otherwise this try counts as
                ' failed and the chunk is sent again while tries remain.
                If SendBytes(ByteNum - 2) = CRCL And SendBytes(ByteNum - 1) = CRCH Then
                    ' During configuration reads each known block start maps to its own base in
                    ' InData, so the blocks read by ReadModConfig land in separate regions. An
                    ' unlisted StartAddr keeps offset 0.
                    If ComCmd.RConfig Or ComCmd.RModeConfig Then
                        Select Case StartAddr
                            Case 0, JianKongAddr, 1000
                                IndataOffset = 0
                            Case 1100
                                IndataOffset = HGM7200_PY1
                            Case 1200
                                IndataOffset = HGM7200_PY2
                            Case 1300
                                IndataOffset = HGM7200_PY3
                            Case 1400
                                IndataOffset = HGM7200_PY4
                            Case 1500
                                IndataOffset = HGM7200_PY5
                            Case 1600
                                IndataOffset = HGM7200_PY6
                            Case 1700
                                IndataOffset = HGM7200_PY7
                            Case 1900
                                IndataOffset = HGM7200_PY8
                            Case 2000
                                IndataOffset = HGM7200_PY9
                            Case 2500
                                IndataOffset = HGM7200_PY10
                            Case 3000
                                IndataOffset = HGM7200_PY11
                            Case 4000
                                IndataOffset = HGM7200_PY12
                            Case 4100
                                IndataOffset = HGM7200_PY13
                            Case 4200  '8384
                                IndataOffset = HGM7200_PY14
                            Case OtherConfig_Addr
                                IndataOffset = HGM7200_PY15
                        End Select
                    End If
                    ' Data bytes form big-endian pairs: word k = byte(InDataStar+2k) shifted left
                    ' 8 plus the next byte, stored at IndataOffset + Num + k. For example, data
                    ' bytes 12 34 56 78 put 0x1234 and 0x5678 into two consecutive entries.
                    For i = 0 To RxdNum - 1 Step 2
                        InData(IndataOffset + i \ 2 + Num) = SendBytes(i + InDataStar)
                        InData(IndataOffset + i \ 2 + Num) = (InData(IndataOffset + i \ 2 + Num) << 8) + SendBytes(i + InDataStar + 1)
                    Next
                    ComState = True
                End If
                ' Success ends the retry loop at once; otherwise the chunk gets up to three tries
                ' in total.
                If ComState Then Exit Do
                ComNumRatio -= 1
            Loop While (ComNumRatio > 0)
            ' A chunk that failed all three tries ends the read, so the later chunks are not read.
            If Not ComState Then Exit Do
            ' Only multi-chunk reads advance. Num moves by one frame, the remaining count shrinks,
            ' and ByteNum is reset so the next reply length is derived again. For 227 words over
            ' USB, Num takes 0, 93 and 186 with counts 93, 93 and 41.
            If DataLeng > Num1 And FunNum <> 1 And FunNum <> 5 And FunNum <> 6 Then
                Num += Num1
                DataLeng -= Num1
                ByteNum = 0
            Else
                Exit Do
            End If
        Loop
Com_Exit:
        ' ComData_Err mirrors the outcome for other code. An exception raised anywhere above also
        ' lands here, with ComState as it was last set.
        If Not ComState Then
            ComData_Err = True
        Else
            ComData_Err = False
        End If
        Com_Hold = False
        Return ComState
    End Function
    ''' <summary>
    ''' 读写字库通信函数
    ''' </summary>
    ''' <param name="Addr">模块地址</param>
    ''' <param name="FunNum">读写功能  9为读字库，10为写字库</param>
    ''' <param name="StartAddr">起始地址</param>
    ''' <param name="DataLeng">读写的数据字节数</param>
    ''' <param name="ByteNum">为写时，传入的读取的字库数据，按字节传入</param>
    ''' <returns>读写是否正确</returns>
    ''' <remarks></remarks>
    Public Function ReadWriteZiKu(ByVal Addr As Byte, ByVal FunNum As Byte, ByVal StartAddr As UInt64, ByVal DataLeng As UInt16, _
                                  Optional ByVal ByteNum As String = "0") As Boolean
        ' Transfers font data over the USB HID link only, in chunks of at most 104 units. Function
        ' 9 sends a read request with a 32-bit address; function 10 sends a write frame whose
        ' payload comes from the hex string ByteNum. Each frame must be answered within 300 ms or
        ' the call fails.
        Dim SendBytes(0) As Byte
        Dim Num As UInt16 = 0 'DataLeng的偏移地址，第二次读取时，StartAddr增加num*2
        Dim Num1 As UInt16
        Dim DataLeng1 As UInt16
        Dim i, j As UInt16
        Dim ComState As Boolean
        Dim ComNumRatio As Byte = 3
        Dim InDataStar As Byte = 3
        Dim IndataOffset As UInt16 = 0

        ' Without the HID link nothing is sent and False is returned.
        If Not USB_Com Then Return ComState
        On Error GoTo Com_Exit
        Com_Hold = True
        Do
            ' Each frame gets a fresh sequence byte in place of the address, taken from the same
            ' YzCode counter that ReadWriteData uses.
            If YzCode = 255 Then YzCode = 0
            YzCode += 1
            Addr = YzCode

            Num1 = 104 '设置每帧发送的数据大小
            If DataLeng > Num1 Then
                DataLeng1 = Num1
            Else
                DataLeng1 = DataLeng
            End If
            ComState = False
            If Com_Err Then GoTo Com_Exit
            ' Read request: sequence byte, function, the 32-bit start address high byte first, the
            ' 16-bit length, then the two checksum bytes, 10 bytes in all.
            If FunNum = 9 Then    '读
                ReDim SendBytes(9)
                SendBytes(0) = Addr
                SendBytes(1) = FunNum
                SendBytes(2) = StartAddr >> 24
                SendBytes(3) = (StartAddr >> 16) And 255
                SendBytes(4) = (StartAddr >> 8) And 255
                SendBytes(5) = StartAddr And 255
                SendBytes(6) = DataLeng1 >> 8
                SendBytes(7) = DataLeng1 And 255

                '' CRC 校验 
                CRCH = 255 : CRCL = 255
                For i = 0 To 7
                    Calc_CRC(SendBytes(i))
                Next
                SendBytes(8) = CRCL
                SendBytes(9) = CRCH
            ElseIf FunNum = 10 Then  '写
                ' Write frame: 7 header bytes (sequence, function, 32-bit byte address, byte
                ' count), then DataLeng1/2 payload bytes, then the checksum. DataLeng counts hex
                ' characters of ByteNum, two per byte, so a 104-character chunk carries 52 bytes
                ' and the address advances by Num/2: the second chunk starts at StartAddr+52.
                ReDim SendBytes(7 + DataLeng1 / 2 + 1)
                SendBytes(0) = Addr
                SendBytes(1) = FunNum
                SendBytes(2) = CLng(StartAddr + Num / 2) >> 24
                SendBytes(3) = (CLng(StartAddr + Num / 2) >> 16) And 255
                SendBytes(4) = (CLng(StartAddr + Num / 2) >> 8) And 255
                SendBytes(5) = CLng(StartAddr + Num / 2) And 255
                SendBytes(6) = DataLeng1 / 2
                If DataLeng1 = 0 Then
                    SendBytes(7) = "&h" & ByteNum.Substring(2 * Num, 2)
                ElseIf DataLeng1 / 2 >= 1 Then
                    For i = 0 To DataLeng1 / 2 - 1
                        ' Each pair of hex characters, prefixed with "&h", converts to one byte;
                        ' the current chunk starts at character offset Num.
                        SendBytes(7 + i) = "&h" & ByteNum.Substring(2 * i + Num, 2)
                    Next
                End If
                '' CRC 校验 
                CRCH = 255 : CRCL = 255
                ' The checksum covers the header and payload, bytes 0 to 6+DataLeng1/2, and is
                ' appended low byte first right after them.
                For i = 0 To 6 + DataLeng1 / 2
                    Calc_CRC(SendBytes(i))
                Next
                SendBytes(7 + DataLeng1 / 2) = CRCL
                SendBytes(8 + DataLeng1 / 2) = CRCH
            End If

            If USB_Com Then
                ' Unlike ReadWriteData there is no retry: a failed HID write or a missing reply
                ' ends the call with False.
                If USB_HID.WriteReport(SendBytes) = 0 Then GoTo Com_Exit
            End If
            ReDim SendBytes(9)
            ' The reply buffer is 10 bytes for reads. For writes it grows to DataLeng1+8 bytes,
            ' since the write reply is longer.
            If FunNum = 10 Then ReDim SendBytes(7 + DataLeng1 + 1) '写汉字的数据应答有255位数据，原接收缓冲区过小，应答接收错误
            Tmr_Rxd_Flag = False
            ' Each frame waits at most 300 ms for one HID report. The reply's content is not
            ' checked.
            Tmr_Rxd.Interval = 300
            Tmr_Rxd.Enabled = True
            Do Until Tmr_Rxd_Flag
                If USB_HID.ReadReport(SendBytes) Then Exit Do
                If Tmr_Rxd_Flag Then Exit Do
                Application.DoEvents()
            Loop
            Tmr_Rxd.Enabled = False
            ' The timer ends the wait only when no reply came.
            If Tmr_Rxd_Flag Then GoTo Com_Exit
            ' Transfers longer than 104 units continue with the next chunk. ComState becomes True
            ' only after every chunk has been answered.
            If DataLeng > Num1 Then
                Num += Num1
                DataLeng -= Num1
            Else
                Exit Do
            End If
        Loop
        ComState = True
Com_Exit:
        If Not ComState Then
            ComData_Err = True
        Else
            ComData_Err = False
        End If
        Com_Hold = False
        Return ComState
    End Function
    ''' <summary>
    ''' 通讯接收Timer1定时器时间到
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Tmr_Rxd_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr_Rxd.Tick
        ' Only raises the flag that the wait loops poll. Disabling the timer makes it one-shot
        ' until the next exchange enables it again.
        Tmr_Rxd_Flag = True
        Tmr_Rxd.Enabled = False
    End Sub
    ''' <summary>
    ''' CRC检验
    ''' </summary>
    ''' <param name="Va">检验的数组的一个元素</param>
    ''' <remarks></remarks>
    Public Sub Calc_CRC(ByVal Va As Byte)
        ' CRCH:CRCL form one 16-bit register. The byte is xored into the low half, then eight
        ' rounds shift the pair right by one and, when the bit shifted out was 1, xor it with
        ' 0xA001 (A0 into the high byte, 01 into the low). Callers reset both to 255 before the
        ' first byte and read CRCL and CRCH afterwards.
        Dim j As Byte
        CRCL = CRCL Xor Va
        For j = 0 To 7
            If (CRCL And 1) = 1 Then
                ShiftR(CRCH, CRCL)
                CRCH = CRCH Xor &HA0
                CRCL = CRCL Xor 1
            Else
                ShiftR(CRCH, CRCL)
            End If
        Next
    End Sub
    ''' <summary>
    ''' 右移一位
    ''' </summary>
    ''' <param name="VH">一字节</param>
    ''' <param name="VL"></param>
    ''' <remarks></remarks>
    Public Sub ShiftR(ByRef VH As Byte, ByRef VL As Byte)
        ' Shifts the 16-bit value VH:VL right by one: the low bit of VH moves into bit 7 of VL,
        ' and the top bit of VH becomes 0. For example, VH=0x01, VL=0x02 gives VH=0x00, VL=0x81.
        VL = VL \ 2
        If VH And 1 Then VL = VL Or 128
        VH = VH \ 2
    End Sub
    ''' <summary>
    ''' 取语言类型Info_Text提示信息
    ''' </summary>
    ''' <param name="inftxt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Extension()>
    Public Function Info(ByVal inftxt As info_Text) As String
        ' InitValue(1) is the language setting: 0 picks info_Text_C, the same value that gives the
        ' Chinese texts in EventLogName, and any other number picks info_Text_E. A non-numeric
        ' setting makes the conversion throw.
        If CType(InitValue(1), Double) = 0 Then
            Return info_Text_C(inftxt)
        Else
            Return info_Text_E(inftxt)
        End If
    End Function
    ''' <summary>
    ''' 数据为集合的非首个数据时，前一个数据需要加，需要加的数，左移位，不能用Int_Data*2*2..的方式
    ''' </summary>
    ''' <param name="a">需要赋值的参数</param>
    ''' <param name="b">高位原数据</param>
    ''' <returns>赋值后数据</returns>
    ''' <remarks></remarks>
    Public Function ValueSet(ByVal a As UInt16, ByVal b As UInt16, ByVal c As UInt16) As UInt16
        ' d = Not 0x000F = 0xFFF0. The result keeps the bits of a below position c, and above them
        ' puts ((a>>c) And 0xFFF0) + b shifted back by c. For a=0x0025, b=3, c=4: 2 And 0xFFF0 =
        ' 0, plus 3 is 3, shifted gives 0x30, plus 0x25 Mod 16 = 5 gives 0x35.
        Dim d As UInt16 = &HF
        d = Not d
        Return ((((a >> (c And &HF)) And d) + b) << (c And &HF)) + a Mod (2 ^ c)
    End Function
    ''' <summary>
    ''' 对UI16数据的设置位，可指定多个位，如bitset(checkbox1.checked,ui16_data,0或2^0)
    ''' </summary>
    ''' <param name="Checked"></param>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BitSet(ByVal Checked As Boolean, ByVal a As UInt16, ByVal b As UInt16) As UInt16
        ' Sets or clears bit b of a, using only the low four bits of b. BitSet(True, 0x0001, 3) =
        ' 0x0009 and BitSet(False, 0x0009, 0) = 0x0008.
        Return IIf(Checked, a Or (1 << (b And &HF)), a And Not (1 << (b And &HF)))
    End Function
    ''' <summary>
    ''' Shows 开关_合 when bit bit1 of BitData(Bit) is set and 开关_断 otherwise, using BitDataN's plain
    ''' bit numbering.
    ''' </summary>
    Public Sub DigitalDisplayN(ByRef Pbox As PictureBox, ByVal Bit As UInt16, ByVal bit1 As UInt16)
        If BitDataN(Bit, bit1) Then
            Pbox.Image = My.Resources.开关_合
        Else
            Pbox.Image = My.Resources.开关_断
        End If
    End Sub
    ''' <summary>
    ''' 对RealTimeData数据的指定的个别的Bit是否置位,位置即个位为0,从右到左
    ''' </summary>
    ''' <param name="D"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Sub LedDisplay(ByRef Pbox As PictureBox, ByVal Bit As UInt16)
        ' Uses BitState's byte-swapped bit numbering, unlike LedDisplayN1, which shows the same
        ' two images through BitDataN.
        If BitState(Bit) Then
            Pbox.Image = My.Resources.LED亮
        Else
            Pbox.Image = My.Resources.ULight
        End If
    End Sub
    ''' <summary>
    ''' D addresses one bit across the word array BitData: word D\16 and bit D Mod 16, counted with
    ''' the two bytes swapped, so positions 0–7 read bits 8–15 and positions 8–15 read bits 0–7.
    ''' D=19 reads bit 11 of BitData(1); D=28 reads bit 4 of BitData(1).
    ''' </summary>
    Public Function BitState(ByVal D As UInt16) As Boolean
        If (D Mod 16) < 8 Then
            Return IIf(((BitData(D \ 16) >> (((D Mod 16) + 8) And &HF)) And 1) = 1, True, False)
        Else
            Return IIf(((BitData(D \ 16) >> (((D Mod 16) - 8) And &HF)) And 1) = 1, True, False)
        End If
    End Function
    ''' <summary>
    ''' 对数组BitData的指定的个别的Bit是否置位,位置即个位为0,从右到左
    ''' </summary>
    ''' <param name="Pbox"></param>
    ''' <param name="Bit"></param>
    ''' <remarks></remarks>
    Public Sub LedDisplayN(ByRef Pbox As PictureBox, ByVal Bit As UInt16, ByVal bit1 As UInt16)
        ' LedDisplayN, LedDisplayN1 and LedDisplayN2 share the BitDataN test and differ only in
        ' the pair of images they show.
        If BitDataN(Bit, bit1) Then
            Pbox.Image = My.Resources.Light
        Else
            Pbox.Image = My.Resources.ULightGray
        End If
    End Sub
    ''' <summary>
    ''' 对数组BitData的指定的个别的Bit是否置位,位置即个位为0,从右到左
    ''' </summary>
    ''' <param name="Pbox"></param>
    ''' <param name="Bit"></param>
    ''' <remarks></remarks>
    Public Sub LedDisplayN2(ByRef Pbox As PictureBox, ByVal Bit As UInt16, ByVal bit1 As UInt16)
        If BitDataN(Bit, bit1) Then
            Pbox.Image = My.Resources.BlackL
        Else
            Pbox.Image = My.Resources.ULightBlack
        End If
    End Sub
    ''' <summary>
    ''' 对数组BitData的指定的个别的Bit是否置位,位置即个位为0,从右到左
    ''' </summary>
    ''' <param name="Pbox"></param>
    ''' <param name="Bit"></param>
    ''' <remarks></remarks>
    Public Sub LedDisplayN1(ByRef Pbox As PictureBox, ByVal Bit As UInt16, ByVal bit1 As UInt16)
        If BitDataN(Bit, bit1) Then
            Pbox.Image = My.Resources.LED亮
        Else
            Pbox.Image = My.Resources.ULight
        End If
    End Sub
    ''' <summary>
    ''' 对数组BitData的指定的个别的Bit是否置位,位置即个位为0,从右到左
    ''' </summary>
    ''' <param name="D"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BitDataN(ByVal D As UInt16, ByVal d1 As UInt16) As Boolean
        ' Plain bit test of BitData(D): d1 counts from bit 0, the least significant, and only its
        ' low four bits are used, so d1=17 tests bit 1.
        Return IIf(((BitData(D) >> (d1 And &HF)) And 1) = 1, True, False)
    End Function
    ''' <summary>
    ''' 返回事件记录名（手动停机等）
    ''' </summary>
    ''' <param name="num"></param>
    ''' <param name="Num1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EventLogName(ByVal num As Byte, ByVal Num1 As Byte) As String
        ' num selects the record kind. 0 returns one of eleven fixed texts chosen by Num1, in the
        ' language given by InitValue(1). 1 and 2 delegate to GetActionName with Num1 added to
        ' 0x10 or 0xC0. Any other num returns a single space. With num 0, an unlisted Num1 or a
        ' language value other than 0 or 1 returns the empty string.
        EventLogName = ""
        Select Case num
            Case 0  '事件记录
                If CType(InitValue(1), Double) = 0 Then
                    Select Case Num1
                        Case 0
                            EventLogName = "手动开机"
                        Case 1
                            EventLogName = "手动停机"
                        Case 2
                            EventLogName = "自动停机"
                        Case 3
                            EventLogName = "远端不带载开机"
                        Case 4
                            EventLogName = "远端带载开机"
                        Case 5
                            EventLogName = "输入口市电异常开机"
                        Case 6
                            EventLogName = "市电异常开机"
                        Case 7
                            EventLogName = "调度不带载开机"
                        Case 8
                            EventLogName = "调度带载开机"
                        Case 9
                            EventLogName = "电池组充电开机"
                        Case 10
                            EventLogName = "孤岛开机"
                    End Select
                ElseIf CType(InitValue(1), Double) = 1 Then
                    Select Case Num1
                        Case 0
                            EventLogName = "Manual Start"
                        Case 1
                            EventLogName = "Manual Stop"
                        Case 2
                            EventLogName = "Auto Stop"
                        Case 3
                            EventLogName = "Remote Start(Off Load)"
                        Case 4
                            EventLogName = "Remote Start(On Load)"
                        Case 5
                            EventLogName = "Aux Mains Fail Start"
                        Case 6
                            EventLogName = "Mains Fail Start"
                        Case 7
                            EventLogName = "Scheduled Run Off Load"
                        Case 8
                            EventLogName = "Scheduled Run On Load"
                        Case 9
                            EventLogName = "Bat Charge Start"
                        Case 10
                            EventLogName = "Island Start"
                    End Select
                End If
            Case 1
                Return GetActionName(&H10 + Num1)
            Case 2
                Return GetActionName(&HC0 + Num1)
            Case Else
                Return " "
        End Select
    End Function

    ''' <summary>
    ''' 读取字库列表
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadWords()
        Dim FileK As String
        Dim FileHandle As Int16, i As Int16, MaxNum As Int16
        Dim DataNum As Byte
        Dim RString As String = ""
        Dim Kongge As Boolean = False
        Dim StrBuff(12) As String
        Dim EndFlag As Boolean, BitVal As Byte
        Try
            FileK = Application.StartupPath & "\fonts.h"
            FileHandle = FreeFile()
            FileOpen(FileHandle, FileK, OpenMode.Input)

            StrWord = ""
            ' Input reads one comma-delimited field at a time, so RString holds a field, not
            ' necessarily a whole line.
            Do While EOF(FileHandle) = False '读字库文件
                My.Application.DoEvents()
                Input(FileHandle, RString)
                If EndFlag = False Then
                    If InStr(RString, "/*") > 0 Then '汉字开始
                        Kongge = True
                    ElseIf Kongge Then  '汉字
                        If InStr(RString, "*/") > 0 Then '汉字字符串结束标记
                            Kongge = False
                            EndFlag = True
                            MaxNum = Len(StrWord)
                            ' Each character adds its UTF-16 code in hex without padding: code
                            ' 0x4E2D adds "4E2D", while codes below 0x1000 add fewer digits.
                            For i = 1 To MaxNum '生成UCode编码
                                StrWordUcode = StrWordUcode & Hex(AscW(Mid(StrWord, i, 1)))
                            Next

                        Else
                            StrWord = StrWord & Trim(RString)  '若有汉语空格或??原码不管
                        End If
                    End If
                Else
                    ' A field containing "//" followed by the current Wi starts the next
                    ' double-byte glyph. Its following fields give up to 24 bytes, each taken from
                    ' characters 3–4 of a trimmed field longer than three characters, so "0x3F"
                    ' stores "&h3F".
                    If InStr(RString, "//" & LTrim(Str(Wi))) > 0 Then
                        BitVal = 0
                        Kongge = True 'True只说明其是汉字，因？不是中文，但其亦需要读，加入Hzk
                        Wi += 1
                        DataNum = 0
                    ElseIf Kongge And BitVal = 0 Then  '在缓冲区中  GBK16_HZK替换
                        RString = LTrim(RString)
                        If RString.Length > 3 Then
                            Hzk(Wi - 1, DataNum) = "&h" & Mid(RString, 3, 2)
                            DataNum += 1
                        End If
                        If DataNum >= 24 Then Kongge = False
                    ElseIf InStr(RString, "--" & Hex(Si \ 16) & Hex(Si Mod 16) & "H") > 0 Then   'ENUM_HZK 英文
                        BitVal = 1
                        Kongge = True
                        Si += 1
                        DataNum = 0
                    ElseIf Kongge And BitVal = 1 Then
                        RString = LTrim(RString)
                        If RString.Length > 3 Then
                            Ezk(Si - 1, DataNum) = "&h" & Mid(RString, 3, 2)
                            DataNum += 1
                        End If
                        If DataNum >= 12 Then Kongge = False
                    ElseIf InStr(RString, "Tzk") > 0 Then
                        BitVal = 2

                    ElseIf BitVal = 2 And InStr(RString, "//") > 0 Then
                        Kongge = True
                        Oi += 1
                        DataNum = 0
                    ElseIf Kongge And BitVal = 2 Then
                        RString = LTrim(RString)
                        If RString.Length > 3 Then
                            Tzk(Oi - 1, DataNum) = "&h" & Mid(RString, 3, 2)
                            DataNum += 1
                        End If
                        If DataNum >= 24 Then Kongge = False
                    End If
                End If
            Loop
            FileClose(FileHandle)

        Catch ex As Exception
            ' Any read or parse error shows the font-file message; glyphs stored before the error
            ' stay in the arrays.
            MsgBox(Info(info_Text.字库不正确_请与厂家联系), MsgBoxStyle.Critical)
            FileClose(FileHandle)
        End Try
    End Sub
    ''' <summary>
    ''' 取ByteDantge:Num与InDataStar的运算，css
    ''' </summary>
    ''' <param name="InDataStart"></param>
    ''' <param name="Num"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ByteData(ByVal InDataStart As HGM7200_Config_GSM, ByVal Num As Byte) As Byte
        ' Treats the words of IndataConfig from InDataStart onward as a byte string: byte Num
        ' comes from word Num\2, the high byte for even Num and the low byte for odd Num. Num=5
        ' returns the low byte of IndataConfig(InDataStart+2).
        If (Num Mod 2) = 0 Then
            Return IndataConfig(InDataStart + (Num \ 2)) >> 8
        Else
            Return IndataConfig(InDataStart + (Num \ 2)) And &HFF
        End If
    End Function
    ''' <summary>
    ''' Same as ByteData but low byte first: even Num returns the low byte and odd Num the high
    ''' byte.
    ''' </summary>
    Public Function ByteDataG(ByVal InDataStart As HGM7200_Config_GSM, ByVal Num As Byte) As Byte
        If (Num Mod 2) = 0 Then
            Return IndataConfig(InDataStart + (Num \ 2)) And &HFF
        Else
            Return IndataConfig(InDataStart + (Num \ 2)) >> 8
        End If
    End Function
    ''' <summary>
    ''' ByteData's high-byte-first order, indexed from a HGM7200_Config_Sensor start.
    ''' </summary>
    Public Function ByteDataN(ByVal InDataStart As HGM7200_Config_Sensor, ByVal Num As Byte) As Byte
        If (Num Mod 2) = 0 Then
            Return IndataConfig(InDataStart + (Num \ 2)) >> 8
        Else
            Return IndataConfig(InDataStart + (Num \ 2)) And &HFF
        End If
    End Function
    ''' <summary>
    ''' 输出项目(数组Output_C脚标)返回相对应的项目名
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OutItemStr(ByVal data As UInt16) As String
        ' The table is chosen by language (InitValue(1)) and by whether the model InitValue(0) is
        ' "HGM7110-DC". The first four characters of the entry are dropped.
        If CType(InitValue(1), Double) = 0 Then
            If InitValue(0) = "HGM7110-DC" Then
                Return Output7110DC_C(data).Substring(4)
            Else
                Return Output_C(data).Substring(4)
            End If
        Else
            If InitValue(0) = "HGM7110-DC" Then
                Return Output7110DC_E(data).Substring(4)
            Else
                Return Output_E(data).Substring(4)
            End If
        End If
    End Function
    ''' <summary>
    ''' 返回输入端口列表中相对应Num的述语
    ''' </summary>
    ''' <param name="Num"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DInItemStr(ByVal data As UInt16) As String
        ' Same table choice for inputs, dropping a three-character prefix from the entry.
        Try
            If CType(InitValue(1), Double) = 0 Then
                If InitValue(0) = "HGM7110-DC" Then
                    Return Input7110DC_C(data).Substring(3)
                Else
                    Return Input_C(data).Substring(3)
                End If
            Else
                If InitValue(0) = "HGM7110-DC" Then
                    Return Input7110DC_E(data).Substring(3)
                Else
                    Return Input_E(data).Substring(3)
                End If
            End If
        Catch ex As Exception
            If CType(InitValue(1), Double) = 0 Then
                If InitValue(0) = "HGM7110-DC" Then
                    Return Input7110DC_C(data).Substring(3)

                Else
                    Return Input_C(data).Substring(3)
                End If
            Else
                If InitValue(0) = "HGM7110-DC" Then
                    Return Input7110DC_E(data).Substring(3)
                Else
                    Return Input_E(data).Substring(3)
                End If
            End If
        End Try
    End Function
    ''' <summary>
    ''' Formats Sec*multiple as days, hours, minutes and seconds, leaving out zero parts after the
    ''' leading unit. 3725 gives "1h 2m 5s", 3600 gives "1h ", 90061 gives "1d 1h 1m 1s", and 1.5*45
    ''' = 67.5 gives "1m 7.5s" because fractions stay in the seconds part.
    ''' </summary>
    Public Function DisTime(ByVal Sec As UInt32, Optional ByVal multiple As Decimal = 1) As String
        Dim TmpValue As Decimal
        TmpValue = multiple * Sec
        Select Case TmpValue
            Case Is < 60
                Return TmpValue & "s"
            Case Is < 3600
                If TmpValue Mod 60 = 0 Then
                    Return CLng(Int(TmpValue)) \ 60 & "m "
                Else
                    Return CLng(Int(TmpValue)) \ 60 & "m " & TmpValue Mod 60 & "s"
                End If
            Case Is < 86400
                If CLng(Int(TmpValue Mod 3600)) \ 60 = 0 Then
                    If (TmpValue Mod 3600) Mod 60 = 0 Then
                        Return CLng(Int(TmpValue)) \ 3600 & "h "
                    Else
                        Return CLng(Int(TmpValue)) \ 3600 & "h " & (TmpValue Mod 3600) Mod 60 & "s"
                    End If
                Else
                    If (TmpValue Mod 3600) Mod 60 = 0 Then
                        Return CLng(Int(TmpValue)) \ 3600 & "h " & CLng(Int(TmpValue Mod 3600)) \ 60 & "m "
                    Else
                        Return CLng(Int(TmpValue)) \ 3600 & "h " & CLng(Int(TmpValue Mod 3600)) \ 60 & "m " _
                            & (TmpValue Mod 3600) Mod 60 & "s"
                    End If
                End If
            Case Else
                Return CLng(Int(TmpValue)) \ 86400 & "d " & IIf(CLng(Int(TmpValue Mod 86400)) \ 3600 = 0, "", CLng(Int(TmpValue Mod 86400)) \ 3600 & "h ") _
                   & IIf(CLng(Int((TmpValue Mod 86400) Mod 3600)) \ 60 = 0, "", CLng(Int((TmpValue Mod 86400) Mod 3600)) \ 60 & "m ") _
                   & IIf(((TmpValue Mod 86400) Mod 3600) Mod 60 = 0, "", (TmpValue Mod 86400) Mod 3600 Mod 60 & "s")
        End Select
    End Function

    ''' <summary>
    ''' 按语言ZhCnLanguageName切换界面语言
    ''' </summary>
    ''' <param name="languageName">语言名称简称</param>
    ''' <param name="frm">需要切换的Form</param>
    ''' <remarks></remarks>
    Public Sub changeLanguage(ByVal languageName As String, ByVal frm As Form)
        ' Applies the language to the form and then to each of its MDI children. Any failure is
        ' rethrown to the caller.
        Try
            LanguageHelper.SetLanguage(languageName, frm)
            For Each frmc As Form In frm.MdiChildren
                LanguageHelper.SetLanguage(languageName, frmc)
            Next
        Catch ex As Exception
            ' 可以在此处理该异常
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads Init.ini from the program folder. Each field read by Input contributes its text after
    ''' the first "=" to the next InitValue entry, in the order SaveConfig writes them, and entries
    ''' 3–5 are copied into OperatePW. Without the file, or on any read error, the defaults are port
    ''' "USB" and language 0 when the UI culture name starts with "zh", else 1.
    ''' </summary>
    Public Sub ReadInitValue()
        Dim NumS As Byte
        Dim Instring As String = ""
        Dim FileK As String = System.Windows.Forms.Application.StartupPath & "\Init.ini"
        Dim SReadF As Integer
        '初始化
        If Not System.IO.File.Exists(FileK) Then
            InitValue(0) = "HGM7210"
            InitValue(2) = "USB"
            If Mid(System.Threading.Thread.CurrentThread.CurrentUICulture.CompareInfo.Name, 1, 2) = "zh" Then
                InitValue(1) = 0
            Else
                InitValue(1) = 1
            End If
        Else

            Try
                SReadF = FreeFile()
                FileOpen(SReadF, FileK, OpenMode.Input)

                Do While EOF(SReadF) = False
                    Input(SReadF, Instring)
                    ' IndexOf returns −1 when a field has no "=", so the whole field is kept.
                    Instring = Instring.Substring(Instring.IndexOf("=") + 1)
                    InitValue(NumS) = Instring
                    NumS += 1
                Loop
                FileClose(SReadF)
                OperatePW(0, 0) = InitValue(3) '工程师
                OperatePW(0, 1) = InitValue(4)
                OperatePW(1, 0) = InitValue(5)
                ' A language value other than 0 or 1 falls back to 1; a non-numeric one throws and
                ' lands in the Catch defaults.
                If CType(InitValue(1), Double) <> 0 And CType(InitValue(1), Double) <> 1 Then
                    InitValue(1) = 1 '原为1,默认英文 InitValue(1)
                End If
            Catch ex As Exception
                FileClose(SReadF)
                InitValue(0) = "HGM7210"
                InitValue(2) = "USB"
                If Mid(System.Threading.Thread.CurrentThread.CurrentUICulture.CompareInfo.Name, 1, 2) = "zh" Then
                    InitValue(1) = 0
                Else
                    InitValue(1) = 1
                End If

                Exit Sub
            End Try
        End If
        ' After a successful read the model is still set to "HGM7210", replacing the file's first
        ' entry.
        InitValue(0) = "HGM7210"
        If OperatePW(0, 0) Is Nothing Then OperatePW(0, 0) = "" '工程师
        If OperatePW(0, 1) Is Nothing Then OperatePW(0, 1) = ""
        If OperatePW(1, 0) Is Nothing Then OperatePW(1, 0) = ""
    End Sub
    ''' <summary>
    ''' Rewrites Init.ini with one "name=value" line per InitStr entry, taking the passwords back
    ''' from OperatePW first. The names follow the current language, which does not affect reading
    ''' back, since ReadInitValue uses only the text after "=".
    ''' </summary>
    Public Sub SaveConfig()
        Dim i As Byte
        Dim str As String = ""
        Dim FileK As String = System.Windows.Forms.Application.StartupPath & "\Init.ini"
        Dim SReadF As Integer
        SReadF = FreeFile()
        FileOpen(SReadF, FileK, OpenMode.Output)

        InitValue(3) = OperatePW(0, 0) '工程师
        InitValue(4) = OperatePW(0, 1)
        InitValue(5) = OperatePW(1, 0)
        If CType(InitValue(1), Double) = 0 Then
            InitStr(0) = "模块"
            InitStr(1) = "语言"
            InitStr(2) = "端口"
            InitStr(3) = "技术员1"
            InitStr(4) = "技术员2"
            InitStr(5) = "工程师"
        ElseIf CType(InitValue(1), Double) = 1 Then
            InitStr(0) = "Module"
            InitStr(1) = "Languange"
            InitStr(2) = "COM"
            InitStr(3) = "Technician1"
            InitStr(4) = "Technician2"
            InitStr(5) = "Engineer"
        End If
        For i = 0 To UBound(InitStr)
            Print(SReadF, InitStr(i) & "=" & InitValue(i) & Chr(13) & Chr(10))
        Next
        FileClose(SReadF)
    End Sub
    ''' <summary>
    ''' 把系统默认编码字符串按wi序号存放在Hzk（字库）
    ''' </summary>
    ''' <param name="DataGridstr"></param>
    ''' <param name="LabelStr"></param>
    ''' <remarks></remarks>
    Public Sub WriteZiKu(ByVal DataGridstr As String, Optional ByVal LabelStr As Boolean = False)
        ' Fills a 22-unit field from DataGridstr: a narrow character takes one unit and a
        ' character passing the wide test takes two, and text that runs out is padded with spaces.
        ' Unless LabelStr is set, MenuString gets one hex code per character. A character at
        ' position k of StrWord gives k+0xFA00−1 (k=3 gives "FA02"). A character in OtherStrWord
        ' is numbered after StrWord's range. Any other character gives its plain code.
        Dim Kky As Integer = 1
        Dim Id As Integer = 1
        Dim VarStr As String
        Do
            If Len(DataGridstr) < Kky Then
                VarStr = " "
            Else
                VarStr = Mid(DataGridstr, Kky, 1)
                Kky += 1 'MaxString
            End If
            If (Asc(VarStr) < 0 Or AscW(VarStr) >= 128) Then
                If Not (Asc(VarStr) = &H80 Or AscW(VarStr) < &HF7) Then
                    ' A wide character that would start on the last unit is replaced by a space,
                    ' so the field never exceeds 22 units.
                    If Id = 22 Then VarStr = " "
                    Id += 1
                    ' A wide character not yet in StrWord or OtherStrWord is recorded once: in
                    ' OtherStrWord, or in LabelStrWord when LabelStr is set. Its code goes to the
                    ' matching Ucode string as exactly four hex digits, because 65536 is added and
                    ' the leading 1 dropped, so 0xF7 gives "00F7". ByteNum, Wi and the matching
                    ' count grow with it.
                    If InStr(StrWord, VarStr, vbTextCompare) = 0 And InStr(OtherStrWord, VarStr, vbTextCompare) = 0 Then  '此为多余的汉字
                        If LabelStr = False Then
                            OtherStrWord = OtherStrWord & VarStr
                            OtherStrWordUcode = OtherStrWordUcode & Mid(Hex(AscW(VarStr) + 65536), 2, 4)
                            ByteNum = ByteNum & VarStr
                            ZK_Num_OHZ += 1
                            Wi += 1
                        Else
                            If InStr(LabelStrWord, VarStr, vbTextCompare) = 0 Then
                                LabelStrWord = LabelStrWord & VarStr
                                LabelStrWordUcode = LabelStrWordUcode & Mid(Hex(AscW(VarStr) + 65536), 2, 4)
                                ByteNum = ByteNum & VarStr
                                ZK_Num_Label += 1
                                Wi += 1
                            End If

                        End If
                    End If
                    ' WriteChinese is set for every wide character, whether new or already known.
                    WriteChinese = True
                End If
            End If
            If LabelStr = False Then
                If InStr(StrWord, VarStr, vbTextCompare) > 0 Then '系统默认编码 
                    MenuString &= Hex(InStr(StrWord, VarStr, vbTextCompare) + &HFA00 - 1)
                ElseIf InStr(OtherStrWord, VarStr, vbTextCompare) > 0 Then
                    MenuString &= Hex(InStr(OtherStrWord, VarStr, vbTextCompare) + &HFA00 + Len(StrWord) - 1)
                Else
                    MenuString &= Hex(Asc(VarStr))
                End If
            End If
            Id += 1
        Loop While (Id <= 22)
    End Sub
    ''' <summary>
    ''' 判断TextBox的输入字符，使其不超过指定字符数Maxbyte，且不截断中文
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="MaxByte"></param>
    ''' <remarks></remarks>
    Public Sub ChkTxtMaxByte(ByVal sender As Object, ByVal MaxByte As Integer)
        ' Trims the text so its byte count in the system default encoding stays within MaxByte
        ' without splitting a double-byte character. It tries prefixes from MaxByte/2 characters
        ' upward and keeps the longest one that fits. With MaxByte 5 and four double-byte
        ' characters: 2 characters are 4 bytes, 3 characters are 6 bytes (over 5), so 2 remain.
        Dim i As Integer, nbyte As Integer
        If System.Text.Encoding.Default.GetBytes(sender.Text).Length > MaxByte Then
            For i = Int(MaxByte / 2) To MaxByte
                nbyte = System.Text.Encoding.Default.GetBytes(Left(sender.Text, i)).Length
                If nbyte = MaxByte Then
                    sender.Text = Left(sender.Text, i) : Exit Sub
                ElseIf nbyte > MaxByte Then
                    sender.Text = Left(sender.Text, i - 1) : Exit Sub
                End If
            Next
        End If
        sender.SelectionStart = sender.Text.Length
    End Sub
    ''' <summary>
    ''' 判断版本比较的结果
    ''' </summary>
    ''' <param name="Ver1">版本号1</param>
    ''' <param name="Ver2">版本号2</param>
    ''' <returns>版本号1>=版本号2 返回1,版本号1&lt;版本号2 返回0,版本号1格式有误返回2,版本号2格式有误返回3</returns>
    ''' <remarks></remarks>
    Public Function ChkVersionType(ByVal Ver1 As String, ByVal Ver2 As String) As Byte

        Dim myRegex As String = "^(\d\.){3}\d$"
        Dim VerList(), VerListD() As String
        Dim Va As Byte
        Dim reg As New System.Text.RegularExpressions.Regex(myRegex)
        Ver1 = Trim(Ver1.Replace("V", "")) '保持x.x.x之前的判断
        Ver1 = Trim(Ver1.Replace("v", ""))
        Ver2 = Trim(Ver2.Replace("V", ""))
        Ver2 = Trim(Ver2.Replace("v", ""))
        If Not reg.Match(Ver1).Success Then Return 2 '验证远端文件的版本号是否规范
        If Not reg.Match(Ver2).Success Then Return 3 '验证本地软件的版本号是否规范

        VerList = Ver1.Split(".") '对有效文件进行对比判断
        VerListD = Ver2.Split(".")
        For Va = 0 To VerList.Length - 1 '控制版本号开始的数字大，程序文件版本号大，则更新
            If Val(VerList(Va)) < Val(VerListD(Va)) Then
                Exit For
            ElseIf Val(VerList(Va)) > Val(VerListD(Va)) Then
                Return 1
            End If
        Next
        If Va <= VerList.Length - 1 Then '控制版本号开始的数小，程序文件版本号大，则不更新
            Return 0
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Checks the Options > Module item of the model ConType and unchecks the others; with ifClick
    ''' the tree is also rebuilt for that model.
    ''' </summary>
    Public Sub FreshMenuSelect(ByVal ConType As String, Optional ByVal ifClick As Boolean = False)
        ' Clears the check marks of the module menu and every item below it before the one for
        ' ConType is set. A ConType matching no C_Type case leaves all of them unchecked.
        ClearFlgMenu(FrmMain.模块MToolStripMenuItem)
        Select Case ConType
            Case C_Type.HGM7110 : FrmMain.HGM7110MenuItem.Checked = True
            Case C_Type.HGM7120 : FrmMain.HGM7120MenuItem.Checked = True
            Case C_Type.HGM7210 : FrmMain.HGM7210MenuItem.Checked = True
            Case C_Type.HGM7220 : FrmMain.HGM7220MenuItem.Checked = True
            Case C_Type.HGM7110A : FrmMain.HGM7110AToolStripMenuItem2.Checked = True
            Case C_Type.HGM7120A : FrmMain.HGM7120AToolStripMenuItem2.Checked = True
            Case C_Type.HGM7110DC : FrmMain.HGM7110DCToolStripMenuItem2.Checked = True
        End Select
        If ifClick Then
            ' With ifClick the choice is stored in InitValue(0) as the current model before
            ' TreeLanguage rebuilds the tree and its first node is expanded.
            InitValue(0) = ConType
            FrmMain.TreeLanguage()
            FrmMain.TreeView1.Nodes(0).Expand()
        End If
    End Sub
    ''' <summary>
    ''' Recursive: unchecks TSMenu if it is a ToolStripMenuItem, then every item in its
    ''' DropDownItems at any depth. TSMenu is taken as Object and its members are reached through
    ''' late binding.
    ''' </summary>
    Private Sub ClearFlgMenu(ByVal TSMenu As Object)
        Dim TSMenuItem As ToolStripMenuItem
        If TypeOf TSMenu Is ToolStripMenuItem Then TSMenu.Checked = False
        For Each TSMenuItem In TSMenu.DropDownItems
            ClearFlgMenu(TSMenuItem)
        Next

    End Sub
End Module
