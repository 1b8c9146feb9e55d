''' <summary>
''' Changes the three stored passwords (technician 1, technician 2, engineer); SaveConfig keeps
''' them in Init.ini.
''' </summary>
Public Class OperateSet
    Inherits Form
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(120, 10), .Width = 140, .UseSystemPasswordChar = True}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(120, 40), .Width = 140, .UseSystemPasswordChar = True}
    Friend WithEvents TextBox3 As New TextBox With {.Location = New Point(120, 70), .Width = 140, .UseSystemPasswordChar = True}
    ''' <summary>
    ''' Either button ends a modal showing with its result; only OkButton's handler copies the boxes
    ''' back, so Cancel leaves OperatePW as it was.
    ''' </summary>
    Friend WithEvents OkButton As New Button With {.Location = New Point(40, 105), .DialogResult = DialogResult.OK}
    Friend WithEvents CancelButton1 As New Button With {.Location = New Point(160, 105), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Name = "OperateSet"
        Dim Chinese As Boolean = (InitValue(1) = 0)
        Text = IIf(Chinese, "密码修改", "Change Passwords")
        OkButton.Text = IIf(Chinese, "确定", "OK")
        CancelButton1.Text = IIf(Chinese, "取消", "Cancel")
        Dim Names() As String = IIf(Chinese, New String() {"技术员1", "技术员2", "工程师"}, New String() {"Technician1", "Technician2", "Engineer"})
        For i As Integer = 0 To 2
            ' Labels sit 30 pixels apart from y 13, level with the boxes at 10, 40 and 70.
            Controls.Add(New Label With {.Text = Names(i), .Location = New Point(10, 13 + 30 * i)})
        Next
        Controls.AddRange(New Control() {TextBox1, TextBox2, TextBox3, OkButton, CancelButton1})
        ' The boxes start with the current passwords, so a box left alone keeps its password when
        ' OK saves.
        TextBox1.Text = OperatePW(0, 0) : TextBox2.Text = OperatePW(0, 1) : TextBox3.Text = OperatePW(1, 0)
        AcceptButton = OkButton
        CancelButton = CancelButton1
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(280, 145)
    End Sub

    ''' <summary>
    ''' The boxes are written to the slots InPW checks in order, so if two passwords are equal, the
    ''' lower level matches first.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        OperatePW(0, 0) = TextBox1.Text
        OperatePW(0, 1) = TextBox2.Text
        OperatePW(1, 0) = TextBox3.Text
        SaveConfig()
    End Sub
End Class
