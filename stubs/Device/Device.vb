' Stand-in for the genset controller: a small Modbus-style device holding registers, coils and
' flash bytes, loaded from a text file. It answers functions 3 (read registers), 5 (write coil),
' 6 (write register), 9 (flash block erase) and 10 (flash write) with the CRC of Common.Calc_CRC,
' on a serial line (a pty) and on loopback TCP for the USB link (USB_HID stand-in), and logs every
' write on standard output. Flash bytes written into the character code table also change the
' table's registers (two bytes a register, high byte first), so the program reads back its writes.
'
' Usage: mono Device.exe DATAFILE [--serial PTY] [--usb PORT]
' Data file lines: "address N", "R START V1 V2 ..." (registers from START), "C COIL 0|1";
' values decimal or &H hex; "#" starts a comment.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Device
    Const UcodeTable As Integer = 8000          ' Mod_ComProtocol.ChineseUcode_Addr
    ReadOnly Registers As New Dictionary(Of Integer, UShort)
    ReadOnly Coils As New Dictionary(Of Integer, Boolean)
    ReadOnly Flash As New Dictionary(Of Long, Byte)
    Dim Address As Integer = 1

    Sub Main(ByVal Args() As String)
        Load(Args(0))
        For i As Integer = 1 To Args.Length - 2
            If Args(i) = "--serial" Then
                Dim Pty As String = Args(i + 1)
                Dim T As New Thread(Sub() Serial(Pty)) With {.IsBackground = True}
                T.Start()
            ElseIf Args(i) = "--usb" Then
                Dim Port As Integer = CInt(Args(i + 1))
                Dim T As New Thread(Sub() Usb(Port)) With {.IsBackground = True}
                T.Start()
            End If
        Next
        Console.WriteLine("device ready, address " & Address)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Sub Load(ByVal FileName As String)
        For Each Line As String In File.ReadAllLines(FileName)
            Dim Parts() As String = Line.Split("#"c)(0).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If Parts.Length < 2 Then Continue For
            Select Case Parts(0)
                Case "address" : Address = Val(Parts(1))
                Case "C" : Coils(Val(Parts(1))) = Val(Parts(2)) <> 0
                Case "R"
                    For i As Integer = 2 To Parts.Length - 1
                        Registers(Val(Parts(1)) + i - 2) = CUShort(Val(Parts(i)) And &HFFFF)
                    Next
            End Select
        Next
    End Sub

    Function Crc(ByVal Data() As Byte, ByVal Count As Integer) As Integer
        Dim Value As Integer = &HFFFF
        For i As Integer = 0 To Count - 1
            Value = Value Xor Data(i)
            For j As Integer = 0 To 7
                Value = If((Value And 1) = 1, (Value >> 1) Xor &HA001, Value >> 1)
            Next
        Next
        Return Value
    End Function

    Function Register(ByVal Number As Integer) As UShort
        Dim Value As UShort = 0
        Registers.TryGetValue(Number, Value)
        Return Value
    End Function

    Sub WriteFlash(ByVal At As Long, ByVal Value As Byte)
        Flash(At) = Value
        If At >= UcodeTable And At < UcodeTable + 4000 Then
            Dim Number As Integer = UcodeTable + (At - UcodeTable) \ 2
            If (At - UcodeTable) Mod 2 = 0 Then
                Registers(Number) = CUShort((CInt(Value) << 8) Or (Register(Number) And &HFF))
            Else
                Registers(Number) = CUShort((Register(Number) And &HFF00) Or Value)
            End If
        End If
    End Sub

    ''' <summary>The length a request frame of this function has, or 0 while it is not yet known.</summary>
    Function FrameLength(ByVal Data As List(Of Byte)) As Integer
        If Data.Count < 2 Then Return 0
        Select Case Data(1)
            Case 3, 5, 6 : Return 8
            Case 9 : Return 10
            Case 10 : Return If(Data.Count < 7, 0, 9 + Data(6))
            Case Else : Return -1
        End Select
    End Function

    ''' <summary>Answers one request; Nothing when its CRC is wrong or it is for another address.</summary>
    Function Answer(ByVal Request() As Byte, ByVal AnyAddress As Boolean) As Byte()
        Dim n As Integer = Request.Length
        If n < 4 OrElse Crc(Request, n - 2) <> (Request(n - 2) Or (CInt(Request(n - 1)) << 8)) Then Return Nothing
        If Not AnyAddress And Request(0) <> Address And Request(0) <> 0 Then Return Nothing
        Dim Start As Integer = (CInt(Request(2)) << 8) Or Request(3)
        Dim Reply As New List(Of Byte) From {Request(0), Request(1)}
        SyncLock Registers
            Select Case Request(1)
                Case 3
                    Dim Count As Integer = (CInt(Request(4)) << 8) Or Request(5)
                    Reply.Add(CByte((Count * 2) And 255))
                    For i As Integer = 0 To Count - 1
                        Dim Value As UShort = Register(Start + i)
                        Reply.Add(CByte(Value >> 8)) : Reply.Add(CByte(Value And 255))
                    Next
                Case 5
                    Coils(Start) = Request(4) = &HFF
                    Console.WriteLine("coil " & Start & " = " & If(Coils(Start), "ON", "OFF"))
                    Reply.AddRange(New Byte() {Request(2), Request(3), Request(4), Request(5)})
                Case 6
                    Registers(Start) = CUShort((CInt(Request(4)) << 8) Or Request(5))
                    Console.WriteLine("register " & Start & " = " & Registers(Start))
                    Reply.AddRange(New Byte() {Request(2), Request(3), Request(4), Request(5)})
                Case 9, 10
                    Dim At As Long = (CLng(Request(2)) << 24) Or (CLng(Request(3)) << 16) Or (CLng(Request(4)) << 8) Or Request(5)
                    If Request(1) = 9 And Request(6) = 0 And Request(7) = 0 Then
                        Dim Block As Long = At - At Mod &H800
                        For b As Long = Block To Block + &H7FF
                            If Flash.ContainsKey(b) Then WriteFlash(b, &HFF)
                        Next
                        Console.WriteLine("flash erase " & Hex(Block))
                    ElseIf Request(1) = 10 Then
                        For i As Integer = 0 To Request(6) - 1
                            WriteFlash(At + i, Request(7 + i))
                        Next
                        Console.WriteLine("flash write " & Hex(At) & " " & Request(6) & " bytes")
                    End If
                    Reply.AddRange(New Byte() {Request(2), Request(3), Request(4), Request(5)})
                Case Else
                    Return Nothing
            End Select
        End SyncLock
        Dim Value2 As Integer = Crc(Reply.ToArray, Reply.Count)
        Reply.Add(CByte(Value2 And 255)) : Reply.Add(CByte(Value2 >> 8))
        Return Reply.ToArray
    End Function

    ''' <summary>The serial line: frames are cut from the byte stream by their function's length.</summary>
    Sub Serial(ByVal Pty As String)
        Using Line As New FileStream(Pty, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), Output As New FileStream(Pty, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            Dim Pending As New List(Of Byte)
            Dim Buffer(511) As Byte
            Do
                Dim Count As Integer = Line.Read(Buffer, 0, Buffer.Length)
                For i As Integer = 0 To Count - 1 : Pending.Add(Buffer(i)) : Next
                Do
                    Dim Length As Integer = FrameLength(Pending)
                    If Length < 0 Then Pending.Clear()
                    If Length <= 0 OrElse Pending.Count < Length Then Exit Do
                    Dim Reply() As Byte = Answer(Pending.GetRange(0, Length).ToArray, False)
                    Pending.RemoveRange(0, Length)
                    If Reply IsNot Nothing Then Output.Write(Reply, 0, Reply.Length) : Output.Flush()
                Loop
            Loop
        End Using
    End Sub

    ''' <summary>The USB link: each report comes and goes with a two-byte length in front.</summary>
    Sub Usb(ByVal Port As Integer)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Do
            Dim Client As TcpClient = Listener.AcceptTcpClient()
            Dim T As New Thread(
                Sub()
                    Try
                        Dim Stream As NetworkStream = Client.GetStream()
                        Do
                            Dim Head(1) As Byte
                            If ReadAll(Stream, Head) = False Then Exit Do
                            Dim Request((CInt(Head(0)) << 8 Or Head(1)) - 1) As Byte
                            If ReadAll(Stream, Request) = False Then Exit Do
                            Dim Reply() As Byte = Answer(Request, True)
                            If Reply IsNot Nothing Then
                                Stream.Write(New Byte() {CByte(Reply.Length >> 8), CByte(Reply.Length And 255)}, 0, 2)
                                Stream.Write(Reply, 0, Reply.Length)
                            End If
                        Loop
                    Catch ex As IOException
                    End Try
                    Client.Close()
                End Sub) With {.IsBackground = True}
            T.Start()
        Loop
    End Sub

    Function ReadAll(ByVal Stream As Stream, ByVal Buffer() As Byte) As Boolean
        Dim Done As Integer = 0
        While Done < Buffer.Length
            Dim n As Integer = Stream.Read(Buffer, Done, Buffer.Length - Done)
            If n = 0 Then Return False
            Done += n
        End While
        Return True
    End Function
End Module
