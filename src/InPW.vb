''' <summary>
''' Password dialog. The password entered sets OperatePower: 1 for the first technician's
''' (OperatePW(0, 0)), 2 for the second's (OperatePW(0, 1)), 3 for the engineer's (OperatePW(1, 0));
''' any other text sets 0. HGM7200_Main checks these levels before writing.
''' </summary>
Public Class InPW
    Inherits Form
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(12, 36), .Width = 220, .UseSystemPasswordChar = True}
    Friend WithEvents OkButton As New Button With {.Location = New Point(12, 70), .DialogResult = DialogResult.OK}
    Friend WithEvents CancelButton1 As New Button With {.Location = New Point(132, 70), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Name = "InPW"
        Dim Chinese As Boolean = (InitValue(1) = 0)
        Text = IIf(Chinese, "操作权限", "Operating Permission")
        OkButton.Text = IIf(Chinese, "确定", "OK")
        CancelButton1.Text = IIf(Chinese, "取消", "Cancel")
        Controls.AddRange(New Control() {New Label With {.Text = IIf(Chinese, "密码", "Password"), .Location = New Point(12, 12)}, TextBox1, OkButton, CancelButton1})
        AcceptButton = OkButton
        CancelButton = CancelButton1
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(250, 110)
    End Sub

    ''' <summary>Each opening starts with an empty password box that has the focus, also after a cancelled one.</summary>
    Private Sub InPW_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        TextBox1.Text = ""
        ActiveControl = TextBox1
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        Select Case TextBox1.Text
            Case OperatePW(0, 0) : OperatePower = 1
            Case OperatePW(0, 1) : OperatePower = 2
            Case OperatePW(1, 0) : OperatePower = 3
            Case Else
                OperatePower = 0
                MsgBox(Info(info_Text.密码错误或无权操作), MsgBoxStyle.Exclamation, Info(info_Text.提示))
        End Select
        TextBox1.Text = ""
    End Sub
End Class
