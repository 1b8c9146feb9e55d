' Stand-in for the TeeChart ActiveX chart control (AxTeeChart.AxTChart and TeeChart.ISeries):
' only the members Frm_Current_Curve uses. It draws one line series on two axes, maps between
' screen and value, finds the point under the mouse and raises the mouse events.
Imports System.ComponentModel

Namespace TeeChart
    Public Interface ISeries
        Sub Clear()
        Sub AddXY(ByVal X As Double, ByVal Y As Double, ByVal Label As String, ByVal Color As Integer)
        Property Cursor As Integer
        Function Clicked(ByVal X As Integer, ByVal Y As Integer) As Integer
        Function XScreenToValue(ByVal X As Integer) As Double
        Function YScreenToValue(ByVal Y As Integer) As Double
        Property PointValue(ByVal Index As Integer) As Double
        ReadOnly Property ValueLists(ByVal Index As Integer) As ValueList
    End Interface

    Public Class ValueList
        Friend ReadOnly Values As New List(Of Double)
        Default Public Property Item(ByVal Index As Integer) As Double
            Get
                Return Values(Index)
            End Get
            Set(ByVal value As Double)
                Values(Index) = value
            End Set
        End Property
    End Class
End Namespace

Namespace AxTeeChart
    Public Class ITChartEvents_OnMouseDownEvent
        Public x, y As Integer
        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            Me.x = x : Me.y = y
        End Sub
    End Class
    Public Class ITChartEvents_OnMouseMoveEvent
        Inherits ITChartEvents_OnMouseDownEvent
        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            MyBase.New(x, y)
        End Sub
    End Class
    Public Class ITChartEvents_OnMouseUpEvent
        Inherits ITChartEvents_OnMouseDownEvent
        Public Sub New(ByVal x As Integer, ByVal y As Integer)
            MyBase.New(x, y)
        End Sub
    End Class

    Public Class ChartText
        Public ControlDefault As String
    End Class
    Public Class ChartHeader
        Public ReadOnly Text As New ChartText
    End Class
    Public Class ChartAxis
        Public Minimum As Double, Maximum As Double = 1
        Public Sub SetMinMax(ByVal Min As Double, ByVal Max As Double)
            Minimum = Min : Maximum = Max
        End Sub
    End Class
    Public Class ChartAxes
        Public ReadOnly Bottom As New ChartAxis, Left As New ChartAxis
    End Class
    Public Class ChartZoom
        ''' <summary>
        ''' Enable is only stored here and the stub never zooms, unlike TeeChart, which zooms the
        ''' axes on a mouse drag while zoom is enabled.
        ''' </summary>
        Public Enable As Boolean = True
    End Class
    Public Class ChartAnnotation
        Public Text As String = ""
    End Class
    Public Class ChartTool
        Public ReadOnly asAnnotation As New ChartAnnotation
    End Class

    Public Class AxTChart
        Inherits Control
        Implements ISupportInitialize

        Public Event OnMouseDown(ByVal sender As Object, ByVal e As ITChartEvents_OnMouseDownEvent)
        Public Event OnMouseMove(ByVal sender As Object, ByVal e As ITChartEvents_OnMouseMoveEvent)
        Public Event OnMouseUp(ByVal sender As Object, ByVal e As ITChartEvents_OnMouseUpEvent)
        ''' <summary>
        ''' The state is only kept; this stub restores nothing from it, unlike an AxHost control,
        ''' which loads its saved properties from OcxState.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property ClipPoints As Boolean
        Public ReadOnly Header As New ChartHeader
        Public ReadOnly Axis As New ChartAxes
        Public ReadOnly Zoom As New ChartZoom
        Private ReadOnly Line As New LineSeries(Me)
        Private ReadOnly ToolList As New Dictionary(Of Integer, ChartTool)

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        ''' <summary>
        ''' Index is ignored and the one line series comes back for any index, unlike TeeChart,
        ''' where Series(Index) gives the series at that position in the chart's series list.
        ''' </summary>
        Public Function Series(ByVal Index As Integer) As TeeChart.ISeries
            Return Line
        End Function

        Public Function Tools(ByVal Index As Integer) As ChartTool
            If Not ToolList.ContainsKey(Index) Then ToolList(Index) = New ChartTool
            Return ToolList(Index)
        End Function

        Public Sub Repaint()
            Invalidate()
        End Sub

        ''' <summary>The plot area inside the axis margins.</summary>
        Friend Function PlotArea() As Rectangle
            Return New Rectangle(50, 30, Math.Max(1, Width - 70), Math.Max(1, Height - 60))
        End Function

        Friend Function XToScreen(ByVal Value As Double) As Integer
            With Axis.Bottom
                Return PlotArea.Left + (Value - .Minimum) / (.Maximum - .Minimum) * PlotArea.Width
            End With
        End Function

        Friend Function YToScreen(ByVal Value As Double) As Integer
            With Axis.Left
                Return PlotArea.Bottom - (Value - .Minimum) / (.Maximum - .Minimum) * PlotArea.Height
            End With
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim Area As Rectangle = PlotArea()
            g.DrawRectangle(Pens.Gray, Area)
            g.DrawString(Header.Text.ControlDefault, Font, Brushes.Black, Area.Left, 5)
            g.DrawString(Tools(1).asAnnotation.Text, Font, Brushes.Black, 5, 5)
            g.DrawString(Format(Axis.Left.Maximum, "0.0"), Font, Brushes.Black, 2, Area.Top)
            g.DrawString(Format(Axis.Left.Minimum, "0.0"), Font, Brushes.Black, 2, Area.Bottom - 12)
            g.DrawString(Format(Axis.Bottom.Minimum, "0.0"), Font, Brushes.Black, Area.Left, Area.Bottom + 4)
            g.DrawString(Format(Axis.Bottom.Maximum, "0.0"), Font, Brushes.Black, Area.Right - 30, Area.Bottom + 4)
            Dim Xs As List(Of Double) = Line.ValueLists(0).Values, Ys As List(Of Double) = Line.ValueLists(1).Values
            For i As Integer = 0 To Xs.Count - 1
                Dim P As New Point(XToScreen(Xs(i)), YToScreen(Ys(i)))
                If i > 0 Then g.DrawLine(Pens.Red, XToScreen(Xs(i - 1)), YToScreen(Ys(i - 1)), P.X, P.Y)
                g.FillRectangle(Brushes.Red, P.X - 3, P.Y - 3, 7, 7)
            Next
        End Sub

        Private Sub Chart_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
            RaiseEvent OnMouseDown(Me, New ITChartEvents_OnMouseDownEvent(e.X, e.Y))
        End Sub

        Private Sub Chart_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
            RaiseEvent OnMouseMove(Me, New ITChartEvents_OnMouseMoveEvent(e.X, e.Y))
        End Sub

        Private Sub Chart_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
            RaiseEvent OnMouseUp(Me, New ITChartEvents_OnMouseUpEvent(e.X, e.Y))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The chart's one series: ValueLists(0) holds X, ValueLists(1) holds Y.</summary>
    Friend Class LineSeries
        Implements TeeChart.ISeries
        Private ReadOnly Chart As AxTChart
        Private ReadOnly Lists() As TeeChart.ValueList = {New TeeChart.ValueList, New TeeChart.ValueList}

        Public Sub New(ByVal Chart As AxTChart)
            Me.Chart = Chart
        End Sub

        Public Property Cursor As Integer Implements TeeChart.ISeries.Cursor

        Public Sub Clear() Implements TeeChart.ISeries.Clear
            Lists(0).Values.Clear()
            Lists(1).Values.Clear()
            Chart.Invalidate()
        End Sub

        ''' <summary>
        ''' Label and Color are dropped here, while TeeChart stores them with the point and uses
        ''' them when drawing.
        ''' </summary>
        Public Sub AddXY(ByVal X As Double, ByVal Y As Double, ByVal Label As String, ByVal Color As Integer) Implements TeeChart.ISeries.AddXY
            Lists(0).Values.Add(X)
            Lists(1).Values.Add(Y)
            Chart.Invalidate()
        End Sub

        ''' <summary>The index of the point within 5 pixels of (X, Y), or -1.</summary>
        Public Function Clicked(ByVal X As Integer, ByVal Y As Integer) As Integer Implements TeeChart.ISeries.Clicked
            For i As Integer = 0 To Lists(0).Values.Count - 1
                If Math.Abs(Chart.XToScreen(Lists(0)(i)) - X) <= 5 And Math.Abs(Chart.YToScreen(Lists(1)(i)) - Y) <= 5 Then Return i
            Next
            Return -1
        End Function

        Public Function XScreenToValue(ByVal X As Integer) As Double Implements TeeChart.ISeries.XScreenToValue
            With Chart.Axis.Bottom
                Return .Minimum + (X - Chart.PlotArea.Left) / Chart.PlotArea.Width * (.Maximum - .Minimum)
            End With
        End Function

        Public Function YScreenToValue(ByVal Y As Integer) As Double Implements TeeChart.ISeries.YScreenToValue
            With Chart.Axis.Left
                Return .Minimum + (Chart.PlotArea.Bottom - Y) / Chart.PlotArea.Height * (.Maximum - .Minimum)
            End With
        End Function

        Public Property PointValue(ByVal Index As Integer) As Double Implements TeeChart.ISeries.PointValue
            Get
                Return Lists(1)(Index)
            End Get
            Set(ByVal value As Double)
                Lists(1)(Index) = value
            End Set
        End Property

        Public ReadOnly Property ValueLists(ByVal Index As Integer) As TeeChart.ValueList Implements TeeChart.ISeries.ValueLists
            Get
                Return Lists(Index)
            End Get
        End Property
    End Class
End Namespace
