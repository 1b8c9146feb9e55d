' Stand-in for the Windows HID access of the USB link (USB_HID). Each report goes over loopback
' TCP, with a two-byte length in front, to the device stand-in (stubs/Device) at the port in the
' environment variable HGM_USB_PORT (5020 when unset).
Imports System.Net.Sockets

Module USB_HID
    Private Link As TcpClient

    ''' <summary>Sends one report; returns the bytes sent, or 0 when the device cannot be reached.</summary>
    Public Function WriteReport(ByVal Report() As Byte) As Integer
        Try
            If Link Is Nothing OrElse Not Link.Connected Then
                Link = New TcpClient("localhost", Val(If(Environ("HGM_USB_PORT"), "5020")))
            End If
            Dim Stream As NetworkStream = Link.GetStream()
            While Link.Available > 0 : Stream.ReadByte() : End While
            Stream.Write(New Byte() {Report.Length >> 8, Report.Length And 255}, 0, 2)
            Stream.Write(Report, 0, Report.Length)
            Return Report.Length
        Catch ex As Exception
            If Link IsNot Nothing Then Link.Close()
            Link = Nothing
            Return 0
        End Try
    End Function

    ''' <summary>Fills Buffer with the reply and returns True once a whole reply has come.</summary>
    Public Function ReadReport(ByVal Buffer() As Byte) As Boolean
        Try
            If Link Is Nothing OrElse Link.Available < 2 Then Return False
            Dim Stream As NetworkStream = Link.GetStream()
            Dim Length As Integer = (Stream.ReadByte() << 8) Or Stream.ReadByte()
            Dim Reply(Length - 1) As Byte
            Dim Done As Integer = 0
            While Done < Length
                Done += Stream.Read(Reply, Done, Length - Done)
            End While
            Array.Copy(Reply, Buffer, Math.Min(Length, Buffer.Length))
            Return True
        Catch ex As Exception
            Link = Nothing
            Return False
        End Try
    End Function
End Module
