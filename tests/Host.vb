' Test host: runs the xunit console runner inside this program, so that Application.StartupPath and
' Application.ProductVersion (1.0.0.0) are this program's, as they are for HGM7X00.exe.
Module Host
    <STAThread>
    Function Main(ByVal Args() As String) As Integer
        Return Xunit.ConsoleClient.Program.Main(Args)
    End Function
End Module
