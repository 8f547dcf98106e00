' A plain stand-in for the Steema TeeChart renderer (not served): the members that the designer
' and the code set or call. It keeps the series' points and the axes' values, draws the series as
' a simple line inside the chart's rectangle and raises AfterDraw while painting.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles

Namespace Steema.TeeChart

    Public Enum LegendAlignments
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum PanelMarginUnits
        Percent
        Pixels
    End Enum

    Public Enum ScrollModes
        None
        Horizontal
        Vertical
        Both
    End Enum

    Public Enum ZoomDirections
        Horizontal
        Vertical
        Both
    End Enum

    ' The parts that the designer only sets.
    Public Class Shadow
        Public Visible As Boolean
    End Class

    Public Class ChartBrush
        Public Color As Color
        Public Solid As Boolean
    End Class

    Public Class ChartPen
        Public Color As Color
        Public DashCap As DashCap
        Public EndCap As LineCap
        Public Style As DashStyle
        Public Transparency As Integer
        Public Width As Integer = 1
        Public Visible As Boolean = True
    End Class

    Public Class ChartFont
        Public Bold As Boolean
        Public Brush As New ChartBrush
        Public Name As String = "Tahoma"
        Public Shadow As New Shadow
        Public Size As Integer = 8
        Public SizeFloat As Single = 8
        Public Unit As GraphicsUnit
    End Class

    Public Class Gradient
        Public MiddleColor As Color
        Public StartColor As Color
        Public UseMiddle As Boolean
        Public Visible As Boolean
    End Class

    Public Class TextPart
        Public AdjustFrame As Boolean
        Public Brush As New ChartBrush
        Public Caption As String = ""
        Public DateTimeFormat As String = ""
        Public Font As New ChartFont
        Public Lines As String() = {}
        Public Pen As New ChartPen
        Public Shadow As New Shadow
        Public Text As String = ""
        Public Visible As Boolean = True
    End Class

    Public Class Legend
        Inherits TextPart
        Public Alignment As LegendAlignments
        Public Title As New TextPart
    End Class

    Public Class Grid
        Public Style As DashStyle
        Public ZPosition As Double
    End Class

    Public Class Axis
        Public Automatic As Boolean
        Public AutomaticMaximum As Boolean = True
        Public AutomaticMinimum As Boolean = True
        Public Grid As New Grid
        Public Labels As New TextPart
        Public Maximum As Double
        Public MaximumOffset As Integer
        Public Minimum As Double
        Public MinorTickCount As Integer
        Public TickOnLabelsOnly As Boolean
        Public Title As New TextPart
        Public Visible As Boolean = True
    End Class

    Public Class Axes
        Public Bottom As New Axis
        Public Left As New Axis
        Public Right As New Axis
        Public Top As New Axis
        Public Depth As New Axis
        Public DepthTop As New Axis
    End Class

    Public Class Aspect
        Public Chart3DPercent As Integer
        Public ElevationFloat As Double
        Public RotationFloat As Double
        Public SmoothingMode As SmoothingMode
        Public TextRenderingHint As TextRenderingHint
        Public View3D As Boolean
    End Class

    Public Class Bevel
        Public Outer As BevelStyles
    End Class

    Public Class ChartPanel
        Public Bevel As New Bevel
        Public Brush As New ChartBrush
        Public Gradient As New Gradient
        Public MarginBottom, MarginLeft, MarginRight, MarginTop As Double
        Public MarginUnits As PanelMarginUnits
        Public Shadow As New Shadow
    End Class

    Public Class Panning
        Public Allow As ScrollModes
        Public MouseButton As MouseButtons
    End Class

    Public Class Zoom
        Public Animated As Boolean
        Public Direction As ZoomDirections
        Public MouseButton As MouseButtons
    End Class

    Public Class Wall
        Public AutoHide As Boolean
        Public Brush As New ChartBrush
        Public Shadow As New Shadow
    End Class

    Public Class Walls
        Public Back, Bottom, Left, Right As New Wall
    End Class

    Public Class SeriesCollection
        Inherits List(Of FastLine)
        Private ReadOnly FChart As TChart

        Public Sub New(ByVal aChart As TChart)
            FChart = aChart
        End Sub

        Public Overloads Sub Add(ByVal aSerie As FastLine)
            aSerie.Chart = FChart
            MyBase.Add(aSerie)
        End Sub
    End Class

    Public Class TChart
        Inherits Control

        Public ReadOnly Aspect As New Aspect
        Public ReadOnly Axes As New Axes
        Public ReadOnly Footer, Header, SubFooter, SubHeader As New TextPart
        Public ReadOnly Legend As New Legend
        Public ReadOnly Panel As New ChartPanel
        Public ReadOnly Panning As New Panning
        Public ReadOnly Series As New SeriesCollection(Me)
        Public ReadOnly Walls As New Walls
        Public ReadOnly Zoom As New Zoom

        Public Event AfterDraw(ByVal sender As Object, ByVal g As Graphics3D)
        ''' <summary>
        ''' TeeChart raises UndoneZoom when a mouse zoom is undone and zooms or pans with the mouse.
        ''' This stub never raises the event and has no mouse handling, so the Zoom and Panning
        ''' settings have no effect here.
        ''' </summary>
        Public Event UndoneZoom(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            DoubleBuffered = True
        End Sub

        ''' <summary>
        ''' The plotting area: the control less room for the left axis' labels and the bottom
        ''' axis' dates.
        ''' </summary>
        Public ReadOnly Property ChartRect As Rectangle
            Get
                ' The margins are fixed at 60, 10, 10 and 25 pixels, and the rectangle is kept at
                ' least one pixel wide and high. Panel margins, header, legend and label sizes are
                ' ignored here, unlike TeeChart, which works its chart rectangle out from them. A
                ' 400×300 control gives (60, 10)-(390, 275).
                Return Rectangle.FromLTRB(60, 10, Math.Max(61, Width - 10), Math.Max(11, Height - 25))
            End Get
        End Property

        ''' <summary>
        ''' The left axis runs from its Minimum (or the lowest point) to its Maximum (or the
        ''' highest point) as its Automatic flags say.
        ''' </summary>
        Public Sub LeftRange(ByRef Low As Double, ByRef High As Double)
            Dim Ys As IEnumerable(Of Double) = Series.SelectMany(Function(S) S.Points).Select(Function(P) P.Y).DefaultIfEmpty(0)
            Low = If(Axes.Left.AutomaticMinimum, Ys.Min(), Axes.Left.Minimum)
            High = If(Axes.Left.AutomaticMaximum, Ys.Max(), Axes.Left.Maximum)
            If High <= Low Then High = Low + 1
            If Axes.Left.AutomaticMaximum Then High += (High - Low) / 10
        End Sub

        ''' <summary>
        ''' This stub paints only a white ground, a frame, the bottom axis' first and last dates,
        ''' the left axis' range and title, and the series. The header, footer, legend, walls, panel
        ''' colours and 3D aspect that TeeChart paints are all left out.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Area As Rectangle = ChartRect
            Dim Low, High As Double
            LeftRange(Low, High)
            e.Graphics.Clear(Color.White)
            e.Graphics.DrawRectangle(Pens.Gray, Area)
            Dim Format As String = If(Axes.Bottom.Labels.DateTimeFormat = "", "d", Axes.Bottom.Labels.DateTimeFormat)
            e.Graphics.DrawString(Date.FromOADate(Axes.Bottom.Minimum).ToString(Format), Font, Brushes.Black, Area.Left, Area.Bottom + 4)
            Dim Last As String = Date.FromOADate(Axes.Bottom.Maximum).ToString(Format)
            e.Graphics.DrawString(Last, Font, Brushes.Black, Area.Right - e.Graphics.MeasureString(Last, Font).Width, Area.Bottom + 4)
            e.Graphics.DrawString(High.ToString("0.##"), Font, Brushes.Black, 2, Area.Top)
            e.Graphics.DrawString(Low.ToString("0.##"), Font, Brushes.Black, 2, Area.Bottom - Font.Height)
            e.Graphics.DrawString(Axes.Left.Title.Text, Font, Brushes.Black, 2, Area.Top + Area.Height \ 2)
            For Each Serie As FastLine In Series
                Serie.Draw(e.Graphics, Area, Low, High)
            Next
            RaiseEvent AfterDraw(Me, New Graphics3D(Me, e.Graphics))
        End Sub
    End Class

End Namespace

Namespace Steema.TeeChart.Drawing

    Public Enum BevelStyles
        None
        Raised
        Lowered
    End Enum

    Public Class Graphics3D
        Public ReadOnly Chart As TChart
        Public ReadOnly Pen As New ChartPen
        Private ReadOnly FGraphics As Graphics

        Public Sub New(ByVal aChart As TChart, ByVal aGraphics As Graphics)
            Chart = aChart
            FGraphics = aGraphics
        End Sub

        Public Sub Line(ByVal X0 As Integer, ByVal Y0 As Integer, ByVal X1 As Integer, ByVal Y1 As Integer)
            Using DrawingPen As New Pen(Color.FromArgb(255 * (100 - Pen.Transparency) \ 100, Pen.Color), Pen.Width)
                DrawingPen.DashStyle = Pen.Style
                FGraphics.DrawLine(DrawingPen, X0, Y0, X1, Y1)
            End Using
        End Sub
    End Class

End Namespace

Namespace Steema.TeeChart.Styles

    Public Enum ArrowHeadStyles
        None
        Line
        Solid
    End Enum

    Public Enum PointerStyles
        Rectangle
        Circle
    End Enum

    Public Enum ValueListOrder
        None
        Ascending
        Descending
    End Enum

    Public Class ValueList
        Public DataMember As String = ""
        Public DateTime As Boolean
        Public Order As ValueListOrder
    End Class

    Public Class Callout
        Public ArrowHead As ArrowHeadStyles
        Public ArrowHeadSize As Integer
        Public Brush As New ChartBrush
        Public Distance As Integer
        Public Draw3D As Boolean
        Public Length As Integer
        Public Style As PointerStyles
    End Class

    Public Class Marks
        Public Arrow As New ChartPen
        Public Brush As New ChartBrush
        Public Callout As New Callout
        Public Font As New ChartFont
        Public Gradient As New Gradient
        Public Symbol As New Wall
        Public Visible As Boolean
    End Class

    Public Class SeriesPoint
        Public X As Double
        Public Y As Double
    End Class

    Public Class FastLine
        Public Chart As TChart
        Public Color As Color = Color.Red
        Public Depth As Integer
        Public LinePen As New ChartPen
        Public Marks As New Marks
        Public Stairs As Boolean
        Public Title As String = ""
        Public XValues As New ValueList
        Public YValues As New ValueList
        Public ReadOnly Points As New List(Of SeriesPoint)

        Public Sub Add(ByVal X As Double, ByVal Y As Double)
            Points.Add(New SeriesPoint With {.X = X, .Y = Y})
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub

        Public Sub Add(ByVal X As Date, ByVal Y As Double)
            Add(X.ToOADate(), Y)
        End Sub

        Public Sub Clear()
            Points.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Points.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As SeriesPoint
            Get
                Return Points(Index)
            End Get
        End Property

        ''' <summary>
        ''' The bottom axis' value under a screen X of the chart.
        ''' </summary>
        Public Function XScreenToValue(ByVal ScreenX As Integer) As Double
            Dim Area As Rectangle = Chart.ChartRect
            With Chart.Axes.Bottom
                Return .Minimum + (ScreenX - Area.Left) / Area.Width * (.Maximum - .Minimum)
            End With
        End Function

        ''' <summary>
        ''' Points are scaled by the bottom axis' Minimum and Maximum exactly as set, and its
        ''' Automatic flags are ignored, unlike TeeChart, which fits an automatic axis to the data.
        ''' A 6-pixel dot is also drawn at every point, where TeeChart's FastLine draws a plain line
        ''' without markers.
        ''' </summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal Area As Rectangle, ByVal Low As Double, ByVal High As Double)
            Dim Screen As New List(Of PointF)
            With Chart.Axes.Bottom
                For Each P As SeriesPoint In Points
                    Dim Here As New PointF(CSng(Area.Left + (P.X - .Minimum) / (.Maximum - .Minimum) * Area.Width),
                                           CSng(Area.Bottom - (P.Y - Low) / (High - Low) * Area.Height))
                    If Stairs And Screen.Count > 0 Then Screen.Add(New PointF(Here.X, Screen(Screen.Count - 1).Y))
                    Screen.Add(Here)
                Next
            End With
            If Screen.Count = 0 Then Return
            g.SetClip(Area)
            Using LineDrawer As New Pen(Color, Math.Max(1, LinePen.Width \ 2))
                If Screen.Count > 1 Then g.DrawLines(LineDrawer, Screen.ToArray())
                For Each P As PointF In Screen
                    g.FillEllipse(New SolidBrush(Color), P.X - 3, P.Y - 3, 6, 6)
                Next
            End Using
            g.ResetClip()
        End Sub
    End Class

End Namespace
