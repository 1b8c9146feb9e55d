''' <summary>
''' Lets the user view and drag the eight points of a curve stored in the shared IndataConfig
''' registers, then save them or discard them. On load, Initial_Curve copies the register values
''' into DisCurve.Points and Refurbish_display plots them scaled down by ten. The mouse handlers
''' share CurrentPoint: OnMouseDown picks a point, OnMouseMove moves it within the axes and between
''' its neighbours, and OnMouseUp releases it. Button1 writes the chart's points back multiplied by
''' ten, while Button2 closes without writing.
''' </summary>
Public Class Frm_Current_Curve

    ''' <summary>
    ''' Two-by-two tables, each cell a row of eight space-separated numbers, filled with fixed
    ''' values by Initial_Curve.
    ''' </summary>
    Public Current1_Curve(,) As String
    Public Current2_Curve(,) As String

    Private Sub Frm_Current_Curve_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path (Ok, Cancel or the window's close box), so the main form is
        ' re-enabled each time.
        FrmMain.Enabled = True
    End Sub

    Private Sub Frm_Current_Curve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If InitValue(1) = 0 Then
            Button1.Text = "确定"
            Button2.Text = "取消"
        ElseIf InitValue(1) = 1 Then
            Button1.Text = "Ok"
            Button2.Text = "Cancel"
        End If

        Initial_Curve()
        ' Starts with no point grabbed, so mouse moves before the first click change nothing.
        CurrentPoint = -1
        Refurbish_display()
    End Sub
    Private Sub Refurbish_display()
        Dim i As Byte
        ' These start at the Int16 default of 0, so the minimum never rises above 0 and the
        ' maximum never falls below 0; assigning the Double quotients to them rounds.
        Dim Xmax As Int16, Ymax As Int16, Xmin As Int16, Ymin As Int16

        AxTChart1.ClipPoints = True
        AxTChart1.Series(0).Clear()
        Text = Curve_Caption
        AxTChart1.Header.Text.ControlDefault = Curve_CommBox.SelectedItem

        For i = 0 To 7
            ' Registers hold tenths; for example, a raw X of 400 is plotted at 40.
            AxTChart1.Series(0).AddXY(DisCurve.Points(i).X / 10, DisCurve.Points(i).Y / 10, "", &HFF)
            If (Xmax < (DisCurve.Points(i).X / 10)) Then Xmax = (DisCurve.Points(i).X / 10)
            If (Xmin > (DisCurve.Points(i).X / 10)) Then Xmin = (DisCurve.Points(i).X / 10)

            If (Ymax < (DisCurve.Points(i).Y / 10)) Then Ymax = (DisCurve.Points(i).Y / 10)
            If (Ymin > (DisCurve.Points(i).Y / 10)) Then Ymin = (DisCurve.Points(i).Y / 10)
        Next i
        ' Gives a margin around the data: with X points from 4 to 80, Xmin stays 0 and the axis
        ' runs from -1 to 88.
        AxTChart1.Axis.Bottom.SetMinMax(Xmin * 0.9 - 1, Xmax * 1.1)
        AxTChart1.Axis.Left.SetMinMax(Ymin * 0.9 - 1, Ymax * 1.2)
        AxTChart1.Series(0).Cursor = 2020
    End Sub

    ''' <summary>
    ''' Index (0 to 7) of the point being dragged, or -1 when no point is held.
    ''' </summary>
    Dim CurrentPoint As Int16

    Private Sub AxTChart1_OnMouseDown(ByVal sender As Object, ByVal e As AxTeeChart.ITChartEvents_OnMouseDownEvent) Handles AxTChart1.OnMouseDown
        ' Clicked returns the index of the point under the cursor, or a negative value when there
        ' is none.
        CurrentPoint = AxTChart1.Series(0).Clicked(e.x, e.y)

        ' Zoom is turned off while a point is held, so the drag moves the point instead of drawing
        ' a zoom box.
        If CurrentPoint < 0 Then
            AxTChart1.Zoom.Enable = True
        Else
            AxTChart1.Zoom.Enable = False
        End If
    End Sub
    Private Sub AxTChart1_OnMouseMove(ByVal sender As Object, ByVal e As AxTeeChart.ITChartEvents_OnMouseMoveEvent) Handles AxTChart1.OnMouseMove
        Dim aSeries As TeeChart.ISeries = AxTChart1.Series(0)

        If (CurrentPoint > -1) Then
            ' Y is clamped to 0 and the left axis range; otherwise it is rounded to one decimal by
            ' the "0.0" format.
            If aSeries.YScreenToValue(e.y) < 0 Then
                aSeries.PointValue(CurrentPoint) = 0
            ElseIf aSeries.YScreenToValue(e.y) > AxTChart1.Axis.Left.Maximum Then
                aSeries.PointValue(CurrentPoint) = AxTChart1.Axis.Left.Maximum
            ElseIf aSeries.YScreenToValue(e.y) < AxTChart1.Axis.Left.Minimum Then
                aSeries.PointValue(CurrentPoint) = AxTChart1.Axis.Left.Minimum
            Else
                aSeries.PointValue(CurrentPoint) = Format(aSeries.YScreenToValue(e.y), "0.0")
            End If

            If Format(aSeries.XScreenToValue(e.x), "0.0") < 0 Then
                aSeries.ValueLists(0)(CurrentPoint) = 0
            ElseIf Format(aSeries.XScreenToValue(e.x), "0.0") > AxTChart1.Axis.Bottom.Maximum Then
                aSeries.ValueLists(0)(CurrentPoint) = AxTChart1.Axis.Bottom.Maximum
            ElseIf Format(aSeries.XScreenToValue(e.x), "0.0") < AxTChart1.Axis.Bottom.Minimum Then
                aSeries.ValueLists(0)(CurrentPoint) = AxTChart1.Axis.Bottom.Minimum
            Else
                aSeries.ValueLists(0)(CurrentPoint) = Format(aSeries.XScreenToValue(e.x), "0.0")
            End If
            ' Keeps X values in non-decreasing order: a point dragged past a neighbour snaps to
            ' that neighbour's X. The test uses the raw cursor X, not the clamped value.
            If (CurrentPoint > 0) AndAlso (aSeries.ValueLists(0)(CurrentPoint - 1) > Format(aSeries.XScreenToValue(e.x), "0.0")) Then
                aSeries.ValueLists(0)(CurrentPoint) = aSeries.ValueLists(0)(CurrentPoint - 1)
            ElseIf (CurrentPoint < 7) AndAlso (aSeries.ValueLists(0)(CurrentPoint + 1) < Format(aSeries.XScreenToValue(e.x), "0.0")) Then
                aSeries.ValueLists(0)(CurrentPoint) = aSeries.ValueLists(0)(CurrentPoint + 1)
            End If

            AxTChart1.Repaint()
        End If
    End Sub
    Private Sub AxTChart1_OnMouseUp(ByVal sender As Object, ByVal e As AxTeeChart.ITChartEvents_OnMouseUpEvent) Handles AxTChart1.OnMouseUp
        ' Releasing the button drops the point, so later moves leave it in place.
        CurrentPoint = -1
        AxTChart1.Repaint()
    End Sub

    Private Sub Initial_Curve()
        ReDim Current1_Curve(1, 1)
        ReDim Current2_Curve(1, 1)

        Current1_Curve(0, 0) = "    4   20   30   40   50   60   70   80"
        Current1_Curve(0, 1) = "    4   20   30   40   50   60   70   80"
        Current1_Curve(1, 0) = "    0  100  100  100  100  100  100  100"
        Current1_Curve(1, 1) = "    0  100  100  100  100  100  100  100"

        Current2_Curve(0, 0) = "    4   20   30   40   50   60   70   80"
        Current2_Curve(0, 1) = "    4   20   30   40   50   60   70   80"
        Current2_Curve(1, 0) = "    0  100  100  100  100  100  100  100"
        Current2_Curve(1, 1) = "    0  100  100  100  100  100  100  100"

        '=================显示初始曲线======================
        Dim i As Byte

        ' Sized for indices 0 to 7, matching the eight points in each loop.
        ReDim DisCurve.Points(7)

        For i = 0 To 7
            DisCurve.Points(i).X = IndataConfig(HGM7200_PY15 + OtherConfig.曲线X1 + i)
            DisCurve.Points(i).Y = IndataConfig(HGM7200_PY15 + OtherConfig.曲线Y1 + i)
        Next i

        AxTChart1.Tools(1).asAnnotation.Text = "V"

        ' The unit label shows kW for the other form's selections 0 and 2, and A otherwise.
        If Frm_Other.ComboBox1.SelectedIndex = 0 Or Frm_Other.ComboBox1.SelectedIndex = 2 Then
            Label1.Text = "kW"
        Else
            Label1.Text = "A"
        End If
        Label1.BackColor = System.Drawing.Color.FromArgb(129, 255, 255)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '将曲线点写入到寄存器中
        Dim i As Byte

        For i = 0 To 7
            ' Restores register units: a plotted 40 is stored as 400. A negative Y is stored as 0.
            IndataConfig(HGM7200_PY15 + OtherConfig.曲线X1 + i) = AxTChart1.Series(0).ValueLists(0)(i) * 10
            If (AxTChart1.Series(0).PointValue(i) < 0) Then
                IndataConfig(HGM7200_PY15 + OtherConfig.曲线Y1 + i) = 0
            Else
                IndataConfig(HGM7200_PY15 + OtherConfig.曲线Y1 + i) = AxTChart1.Series(0).PointValue(i) * 10
            End If
        Next i

        Me.Close()

    End Sub

End Class
