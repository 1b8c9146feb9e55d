''' <summary>The program's name and version; FrmMain is disabled while it is open.</summary>
Public Class Frm_About
    Inherits Form

    Public Sub New()
        Name = "Frm_About"
        ' An InitValue(1) of 0 selects the Chinese title; any other value gives the English one.
        Text = IIf(InitValue(1) = 0, "关于", "About")
        Controls.Add(New Label With {.Text = DisplayName & "  V" & Application.ProductVersion, .AutoSize = True, .Location = New Point(20, 20)})
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(260, 70)
    End Sub

    Private Sub Frm_About_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' This runs however the dialog is closed, including from the title-bar button, so the main
        ' form is re-enabled each time.
        FrmMain.Enabled = True
    End Sub
End Class
