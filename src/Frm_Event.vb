''' <summary>
''' Event log page: reads the module's log into DataGridView1 (HGM7200_Main step 8, then ReadLog)
''' and clears it (step 9, which asks for a password where the level needs one).
''' </summary>
Public Class Frm_Event
    Inherits Form
    Friend WithEvents DataGridView1 As New DataGridView With {.Location = New Point(0, 40), .Size = New Size(640, 360), .AllowUserToAddRows = False, .ReadOnly = True}
    Friend WithEvents ReadButton As New Button With {.Size = New Size(120, 28), .Location = New Point(8, 6)}
    Friend WithEvents ClearButton As New Button With {.Size = New Size(120, 28), .Location = New Point(136, 6)}

    Public Sub New()
        Name = "Frm_Event"
        Dim Chinese As Boolean = (InitValue(1) = 0)
        ReadButton.Text = IIf(Chinese, "读取记录", "Read Log")
        ClearButton.Text = IIf(Chinese, "清除记录", "Clear Log")
        DataGridView1.ColumnCount = 4
        Dim Headers() As String = IIf(Chinese, New String() {"日期", "时间", "类型", "名称"}, New String() {"Date", "Time", "Type", "Name"})
        For i As Integer = 0 To 3
            DataGridView1.Columns(i).HeaderText = Headers(i)
            DataGridView1.Columns(i).Width = IIf(i = 3, 240, 120)
        Next
        Controls.AddRange(New Control() {DataGridView1, ReadButton, ClearButton})
    End Sub

    ''' <summary>Fills the grid from EventLog: date, time, type and name of each record read.</summary>
    Public Sub ReadLog()
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To EventLog.GetUpperBound(0)
            If EventLog(i, 1) IsNot Nothing Then DataGridView1.Rows.Add(EventLog(i, 2), EventLog(i, 3), EventLog(i, 0), EventLog(i, 1))
        Next
    End Sub

    Private Sub ReadButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReadButton.Click
        ComCmd.ReadEventLog = True
    End Sub

    Private Sub ClearButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearButton.Click
        ComCmd.ClrEventLog = True
    End Sub
End Class
