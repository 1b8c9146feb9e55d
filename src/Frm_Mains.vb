''' <summary>
''' Mains page: Panel1 holds the options; Panel2 the voltage or frequency limits, whose check boxes
''' TreeViewEvents captions for the node chosen.
''' </summary>
Public Class Frm_Mains
    Inherits Form
    Friend WithEvents Panel1 As New Panel With {.Location = New Point(2, 0), .Size = New Size(420, 160)}
    Friend WithEvents Panel2 As New Panel With {.Location = New Point(2, 0), .Size = New Size(420, 90), .Visible = False}
    Friend WithEvents CheckBox3 As New CheckBox With {.Location = New Point(10, 10), .AutoSize = True}
    Friend WithEvents CheckBox4 As New CheckBox With {.Location = New Point(10, 45), .AutoSize = True}

    Public Sub New()
        Name = "Frm_Mains"
        Panel2.Controls.AddRange(New Control() {CheckBox3, CheckBox4})
        Controls.AddRange(New Control() {Panel1, Panel2})
    End Sub
End Class
