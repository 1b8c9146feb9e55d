''' <summary>
''' Tools: the user's language strings, one per line, are coded by WriteZiKu into MenuString and
''' written to the module by HGM7200_Main step 14; characters the module lacks go to its font first
''' (steps 12 and 13). Button2 stays off until the write has ended.
''' </summary>
Public Class Frm_Translate
    Inherits Form
    Friend WithEvents TextBox1 As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(8, 8), .Size = New Size(400, 240)}
    Friend WithEvents Button2 As New Button With {.Location = New Point(8, 256), .Size = New Size(120, 28)}

    Public Sub New()
        Name = "Frm_Translate"
        Text = IIf(InitValue(1) = 0, "系统工具", "Tools")
        Button2.Text = IIf(InitValue(1) = 0, "写入模块", "Write")
        Controls.AddRange(New Control() {TextBox1, Button2})
        ClientSize = New Size(416, 292)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        MenuString = "" : ByteNum = "" : WriteChinese = False : WriteOther = False
        For Each Line As String In TextBox1.Lines
            WriteZiKu(Line)
        Next
        If WriteChinese Then ComCmd.WriteFlag = True : ComCmd.WriteChars = True
        Button2.Enabled = False
        ReturnFlag = True
        ComCmd.WriteLangString = True
    End Sub
End Class
