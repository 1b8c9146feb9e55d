' The settings and monitoring pages the tree opens that hold no control the code reaches: each
' one is an empty page under the caption TreeViewEvents gives it.

Public Class Frm_StateDelay
    Inherits Form
    Public Sub New()
        Name = "Frm_StateDelay"
    End Sub
End Class

Public Class Frm_Volt
    Inherits Form
    Public Sub New()
        Name = "Frm_Volt"
    End Sub
End Class

Public Class Frm_Engine_Speed
    Inherits Form
    Public Sub New()
        Name = "Frm_Engine_Speed"
    End Sub
End Class

Public Class Frm_Loads
    Inherits Form
    Public Sub New()
        Name = "Frm_Loads"
    End Sub
End Class

Public Class Frm_ATS1
    Inherits Form
    Public Sub New()
        Name = "Frm_ATS1"
    End Sub
End Class

Public Class Frm_Module
    Inherits Form
    Public Sub New()
        Name = "Frm_Module"
    End Sub
End Class

Public Class Frm_GSM
    Inherits Form
    Public Sub New()
        Name = "Frm_GSM"
    End Sub
End Class

Public Class Frm_Start
    Inherits Form
    Public Sub New()
        Name = "Frm_Start"
    End Sub
End Class

Public Class Frm_Stop
    Inherits Form
    Public Sub New()
        Name = "Frm_Stop"
    End Sub
End Class

Public Class Frm_Input
    Inherits Form
    Public Sub New()
        Name = "Frm_Input"
    End Sub
End Class

Public Class Frm_Sensor_Temp
    Inherits Form
    Public Sub New()
        Name = "Frm_Sensor_Temp"
    End Sub
End Class

Public Class Frm_Sensor_Oil
    Inherits Form
    Public Sub New()
        Name = "Frm_Sensor_Oil"
    End Sub
End Class

Public Class Frm_Sensor_Level
    Inherits Form
    Public Sub New()
        Name = "Frm_Sensor_Level"
    End Sub
End Class

Public Class Frm_Out_Relay
    Inherits Form
    Public Sub New()
        Name = "Frm_Out_Relay"
    End Sub
End Class

Public Class Frm_Config
    Inherits Form
    Public Sub New()
        Name = "Frm_Config"
    End Sub
End Class

''' <summary>Data display; TmrMain turns writing off while it is the open page.</summary>
Public Class Frm_实时
    Inherits Form
    Public Sub New()
        Name = "Frm_实时"
    End Sub
End Class

''' <summary>Generator status; TmrMain turns writing off while it is the open page.</summary>
Public Class Frm_实时1
    Inherits Form
    Public Sub New()
        Name = "Frm_实时1"
    End Sub
End Class

''' <summary>One form for both programmable sensors; GroupBox1's caption tells which.</summary>
Public Class Frm_Sensor1
    Inherits Form
    Friend WithEvents GroupBox1 As New GroupBox With {.Location = New Point(8, 8), .Size = New Size(400, 200)}
    Public Sub New()
        Name = "Frm_Sensor1"
        Controls.Add(GroupBox1)
    End Sub
End Class

''' <summary>One form for the user-defined time outputs 1-6; Label16 holds the output number.</summary>
Public Class Frm_Out_Delay_User
    Inherits Form
    Friend WithEvents Label16 As New Label With {.Location = New Point(8, 8), .AutoSize = True}
    Public Sub New()
        Name = "Frm_Out_Delay_User"
        Controls.Add(Label16)
    End Sub
End Class

''' <summary>Date/time and accumulated data; the 7100 model has no Groupbox2.</summary>
Public Class Frm_Calibrate_DateTime
    Inherits Form
    Friend WithEvents Groupbox2 As New GroupBox With {.Text = "日期/时间 Date/Time", .Location = New Point(8, 8), .Size = New Size(400, 80)}
    Friend WithEvents Groupbox3 As New GroupBox With {.Text = "累计数据 Accumulation", .Location = New Point(8, 96), .Size = New Size(400, 80)}
    Friend WithEvents Groupbox4 As New GroupBox With {.Text = "维护 Maintenance", .Location = New Point(8, 184), .Size = New Size(400, 80)}
    Public Sub New()
        Name = "Frm_Calibrate_DateTime"
        Controls.AddRange(New Control() {Groupbox2, Groupbox3, Groupbox4})
    End Sub
End Class
