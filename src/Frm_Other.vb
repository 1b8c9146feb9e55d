''' <summary>Other settings: ComboBox1 chooses the curve (0 and 2 in kW, 1 in A) the editor opens on.</summary>
Public Class Frm_Other
    Inherits Form
    Friend WithEvents ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(8, 8), .Width = 220}
    Friend WithEvents CurveButton As New Button With {.Location = New Point(236, 7), .Size = New Size(120, 24)}

    Public Sub New()
        Name = "Frm_Other"
        If InitValue(1) = 0 Then
            ComboBox1.Items.AddRange(New String() {"功率曲线1 (kW)", "电流曲线 (A)", "功率曲线2 (kW)"})
            CurveButton.Text = "曲线设置"
        Else
            ComboBox1.Items.AddRange(New String() {"Power Curve 1 (kW)", "Current Curve (A)", "Power Curve 2 (kW)"})
            CurveButton.Text = "Curve"
        End If
        ComboBox1.SelectedIndex = 0
        Controls.AddRange(New Control() {ComboBox1, CurveButton})
    End Sub

    ''' <summary>Opens the curve editor; FrmMain stays disabled until the editor closes.</summary>
    Private Sub CurveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CurveButton.Click
        Curve_Caption = Text
        Curve_CommBox = ComboBox1
        FrmMain.Enabled = False
        Frm_Current_Curve.Show()
    End Sub
End Class
