' Stand-in for DevExpress.XtraCharts: a ChartControl that binds its series to a DataTable through
' their data members (or takes points added by code) and draws them (lines, areas, bars, pies), with
' titles, a legend, the Y axis range and its constant lines. The chart kinds and styles the help desk names.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevExpress.XtraCharts

    Public Enum ViewType
        Bar
        SideBySideBar
        StackedBar
        FullStackedBar
        Pie
        Doughnut
        Point
        Line
        StepLine
        Spline
        Area
        StackedArea
        FullStackedArea
        SplineArea
        StackedSplineArea
        FullStackedSplineArea
        Stock
        CandleStick
        RangeBar
        SideBySideRangeBar
        Gantt
        SideBySideGantt
        PolarPoint
        PolarLine
        PolarArea
        RadarPoint
        RadarLine
        RadarArea
        ManhattanBar
        StackedBar3D
        FullStackedBar3D
        Pie3D
        Doughnut3D
        Line3D
        StepLine3D
        Area3D
        StackedArea3D
        FullStackedArea3D
        Spline3D
        SplineArea3D
        StackedSplineArea3D
        FullStackedSplineArea3D
    End Enum

    Public Enum DashStyle
        Empty
        Solid
        Dash
        Dot
        DashDot
        DashDotDot
    End Enum

    Public Enum MarkerKind
        Square
        Diamond
        Triangle
        InvertedTriangle
        Circle
        Plus
        Cross
        Star
    End Enum

    Public Enum PaletteScaleMode
        Repeat
        Extrapolate
    End Enum

    Public Enum ScaleType
        Qualitative
        Numerical
        DateTime
    End Enum

    ''' <summary>The chart: its series, diagram, titles and palette; it draws itself.</summary>
    Partial Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize
        Private _source As Object
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Titles As New ChartTitleCollection
        Public ReadOnly Property PaletteRepository As New PaletteRepository
        Public Property PaletteName As String = ""
        Public Property Diagram As XYDiagram = New XYDiagram
        Public Event BoundDataChanged As EventHandler

        Public Sub New()
            Series = New SeriesCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public WriteOnly Property SeriesSerializable As Series()
            Set(ByVal value As Series())
                Series.Clear()
                For Each s As Series In value : Series.Add(s) : Next
            End Set
        End Property

        ''' <summary>A DataTable (or DataView); its row changes rebind the series.</summary>
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                Dim t As DataTable = TableOf(_source)
                If t IsNot Nothing Then
                    RemoveHandler t.RowChanged, AddressOf TableChanged
                    RemoveHandler t.RowDeleted, AddressOf TableChanged
                    RemoveHandler t.TableCleared, AddressOf TableChanged
                End If
                _source = value
                t = TableOf(value)
                If t IsNot Nothing Then
                    AddHandler t.RowChanged, AddressOf TableChanged
                    AddHandler t.RowDeleted, AddressOf TableChanged
                    AddHandler t.TableCleared, AddressOf TableChanged
                End If
                RefreshData()
            End Set
        End Property

        ''' <summary>
        ''' Only a DataTable or a DataView binds here. DevExpress charts also bind to other list
        ''' sources, such as IList or IListSource, which this code treats as no data.
        ''' </summary>
        Private Shared Function TableOf(ByVal source As Object) As DataTable
            If TypeOf source Is DataView Then Return CType(source, DataView).Table
            Return TryCast(source, DataTable)
        End Function

        Private Sub TableChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshData()
        End Sub

        ''' <summary>Rebuilds the bound series' points from the rows.</summary>
        Public Sub RefreshData()
            Dim t As DataTable = TableOf(_source)
            If t IsNot Nothing Then
                For Each s As Series In Series
                    If s.ArgumentDataMember = "" OrElse s.ValueDataMembers.Count = 0 Then Continue For
                    s.Points.Clear()
                    If Not t.Columns.Contains(s.ArgumentDataMember) OrElse Not t.Columns.Contains(s.ValueDataMembers(0)) Then Continue For
                    For Each r As DataRow In t.Rows
                        If r.RowState = DataRowState.Deleted OrElse IsDBNull(r(s.ArgumentDataMember)) Then Continue For
                        ' Only the first value data member is read. Views that need several values
                        ' per point (Stock, CandleStick, range bars) therefore get one value each,
                        ' unlike DevExpress.
                        Dim v As Object = r(s.ValueDataMembers(0))
                        s.Points.Add(New SeriesPoint(r(s.ArgumentDataMember), New Double() {If(IsDBNull(v), Double.NaN, CDbl(v))}))
                    Next
                Next
                RaiseEvent BoundDataChanged(Me, EventArgs.Empty)
            End If
            Invalidate()
        End Sub

        Friend Function SeriesColor(ByVal s As Series, ByVal index As Integer) As Color
            If s.View IsNot Nothing AndAlso Not s.View.Color.IsEmpty Then Return s.View.Color
            Dim p As Palette = Nothing
            If PaletteRepository.TryGetValue(PaletteName, p) AndAlso p.Entries.Length > 0 Then Return p.Entries(index Mod p.Entries.Length).Color
            Dim def() As Color = {Color.SteelBlue, Color.IndianRed, Color.Goldenrod, Color.SeaGreen, Color.MediumPurple}
            Return def(index Mod def.Length)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Draw(e.Graphics, ClientRectangle)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>Draws the whole chart into r (the screen, or a printed page).</summary>
        Friend Sub Draw(ByVal g As Graphics, ByVal r As Rectangle)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillRectangle(Brushes.White, r)
            Dim top As Integer = r.Top + 4
            For Each t As ChartTitle In Titles
                If t.Text = "" Then Continue For
                Dim f As Font = If(t.Font, Font)
                Dim sz As SizeF = g.MeasureString(t.Text, f, r.Width)
                g.DrawString(t.Text, f, Brushes.Black, New RectangleF(r.Left + (r.Width - sz.Width) / 2, top, sz.Width + 1, sz.Height))
                top += CInt(sz.Height) + 4
            Next
            Dim shown As New List(Of Series)
            For Each s As Series In Series
                If s.Visible Then shown.Add(s)
            Next
            ' legend
            Dim legendW As Integer = 0
            For Each s As Series In shown
                legendW = Math.Max(legendW, CInt(g.MeasureString(s.Name, Font).Width) + 24)
            Next
            For i As Integer = 0 To shown.Count - 1
                Dim y As Integer = top + 10 + i * 18
                Using b As New SolidBrush(SeriesColor(shown(i), Series.IndexOf(shown(i))))
                    g.FillRectangle(b, r.Right - legendW - 4, y + 2, 12, 10)
                End Using
                g.DrawString(shown(i).Name, Font, Brushes.Black, r.Right - legendW + 12, y)
            Next
            Dim plot As New Rectangle(r.Left + 50, top + 10, r.Width - 70 - legendW, r.Bottom - top - 50)
            If plot.Width < 20 OrElse plot.Height < 20 Then Exit Sub
            ' When the first visible series is a pie, only that series is drawn. Doughnuts and 3D
            ' pies come out as flat full pies. DevExpress draws every pie series and the
            ' doughnut's hole.
            If shown.Count > 0 AndAlso shown(0).View.IsPie Then
                DrawPie(g, shown(0), plot)
                Exit Sub
            End If
            ' scales
            Dim args As New List(Of Object)
            Dim yMin As Double = 0, yMax As Double = 1
            For Each s As Series In shown
                For Each p As SeriesPoint In s.Points
                    If Not args.Contains(p.Argument) Then args.Add(p.Argument)
                    If Not Double.IsNaN(p.Values(0)) Then yMax = Math.Max(yMax, p.Values(0)) : yMin = Math.Min(yMin, p.Values(0))
                Next
            Next
            ' Only AxisY's range and constant lines are used. AxisX settings have no effect on the
            ' drawing here.
            If Diagram IsNot Nothing AndAlso Not Diagram.AxisY.Range.Auto Then
                If Diagram.AxisY.Range.MinValue IsNot Nothing Then yMin = CDbl(Diagram.AxisY.Range.MinValue)
                If Diagram.AxisY.Range.MaxValue IsNot Nothing Then yMax = CDbl(Diagram.AxisY.Range.MaxValue)
            End If
            If yMax <= yMin Then yMax = yMin + 1
            Dim numeric As Boolean = args.Count > 0 AndAlso args.TrueForAll(Function(a) TypeOf a Is Date OrElse IsNumeric(a))
            Dim xs As New List(Of Double)
            For i As Integer = 0 To args.Count - 1
                xs.Add(If(numeric, ArgValue(args(i)), i))
            Next
            Dim xMin As Double = If(xs.Count = 0, 0, xs.Min), xMax As Double = If(xs.Count = 0, 1, xs.Max)
            If xMax <= xMin Then xMin -= 1 : xMax += 1
            Dim px As Func(Of Object, Single) = Function(a) CSng(plot.Left + 10 + (plot.Width - 20) * ((If(numeric, ArgValue(a), args.IndexOf(a))) - xMin) / (xMax - xMin))
            Dim py As Func(Of Double, Single) = Function(v) CSng(plot.Bottom - plot.Height * (Math.Max(yMin, Math.Min(yMax, v)) - yMin) / (yMax - yMin))
            ' axes, grid and labels
            For i As Integer = 0 To 4
                Dim v As Double = yMin + (yMax - yMin) * i / 4
                g.DrawLine(Pens.Gainsboro, plot.Left, py(v), plot.Right, py(v))
                g.DrawString(v.ToString("0.##"), Font, Brushes.Black, r.Left + 2, py(v) - 7)
            Next
            g.DrawRectangle(Pens.Gray, plot)
            Dim lastLabel As Single = -1000
            For Each a As Object In args.OrderBy(Function(x) If(numeric, ArgValue(x), args.IndexOf(x)))
                Dim text As String = If(TypeOf a Is Date, CDate(a).ToString("dd/MM/yyyy"), a.ToString)
                Dim w As Single = g.MeasureString(text, Font).Width
                If px(a) - w / 2 < lastLabel + 4 Then Continue For
                g.DrawString(text, Font, Brushes.Black, px(a) - w / 2, plot.Bottom + 4)
                lastLabel = px(a) + w / 2
            Next
            ' series
            Dim barIndex As Integer = 0, bars As Integer = shown.Where(Function(x) x.View.IsBar).Count
            Dim slot As Single = CSng((plot.Width - 20) / Math.Max(1, args.Count) / (bars + 1))
            For Each s As Series In shown
                Dim c As Color = SeriesColor(s, Series.IndexOf(s))
                Dim pts = s.Points.Where(Function(p) Not Double.IsNaN(p.Values(0))).OrderBy(Function(p) If(numeric, ArgValue(p.Argument), args.IndexOf(p.Argument))).Select(Function(p) New PointF(px(p.Argument), py(p.Values(0)))).ToArray
                If pts.Length = 0 Then Continue For
                If s.View.IsBar Then
                    Using b As New SolidBrush(c)
                        For Each p As PointF In pts
                            ' Stacked and full-stacked bars are placed side by side here rather
                            ' than stacked as in DevExpress. Gantt, Stock and CandleStick are
                            ' drawn as plain bars from one value.
                            Dim x As Single = p.X - slot * bars / 2 + slot * barIndex
                            g.FillRectangle(b, x, Math.Min(p.Y, py(0)), slot, Math.Abs(py(0) - p.Y))
                        Next
                    End Using
                    barIndex += 1
                    Continue For
                End If
                If s.View.IsArea AndAlso pts.Length > 1 Then
                    Dim poly As New List(Of PointF)(pts)
                    poly.Add(New PointF(pts(pts.Length - 1).X, py(yMin)))
                    poly.Add(New PointF(pts(0).X, py(yMin)))
                    Using b As New SolidBrush(Color.FromArgb(110, c))
                        g.FillPolygon(b, poly.ToArray)
                    End Using
                End If
                Using pen As New Pen(c, 2)
                    ' Spline, step-line, polar, radar and 3D kinds are joined with straight
                    ' segments on a flat XY plot here. DevExpress draws curves, steps, circular
                    ' diagrams and depth for them.
                    If pts.Length > 1 AndAlso s.View.Kind <> ViewType.Point Then g.DrawLines(pen, pts)
                    Using b As New SolidBrush(c)
                        For Each p As PointF In pts
                            g.FillEllipse(b, p.X - 3, p.Y - 3, 6, 6)
                        Next
                    End Using
                End Using
            Next
            ' constant lines
            If Diagram IsNot Nothing Then
                For Each cl As ConstantLine In Diagram.AxisY.ConstantLines
                    If cl.AxisValue Is Nothing OrElse Not IsNumeric(cl.AxisValue) Then Continue For
                    Using pen As New Pen(If(cl.Color.IsEmpty, Color.Blue, cl.Color), 2)
                        pen.DashStyle = Drawing2D.DashStyle.Dash
                        Dim y As Single = py(CDbl(cl.AxisValue))
                        g.DrawLine(pen, plot.Left, y, plot.Right, y)
                        g.DrawString(cl.Name, Font, Brushes.Black, plot.Left + 4, y - 15)
                    End Using
                Next
            End If
        End Sub

        Private Sub DrawPie(ByVal g As Graphics, ByVal s As Series, ByVal plot As Rectangle)
            Dim total As Double = s.Points.Where(Function(p) p.Values(0) > 0).Sum(Function(p) p.Values(0))
            Dim d As Integer = Math.Min(plot.Width, plot.Height)
            Dim box As New Rectangle(plot.Left + (plot.Width - d) \ 2, plot.Top, d, d)
            If total <= 0 Then g.DrawEllipse(Pens.Gray, box) : Exit Sub
            Dim start As Single = -90
            For i As Integer = 0 To s.Points.Count - 1
                If Not s.Points(i).Values(0) > 0 Then Continue For
                Dim sweep As Single = CSng(360 * s.Points(i).Values(0) / total)
                Using b As New SolidBrush(SeriesColor(New Series, i))
                    g.FillPie(b, box, start, sweep)
                End Using
                start += sweep
            Next
        End Sub

        Private Shared Function ArgValue(ByVal a As Object) As Double
            If TypeOf a Is Date Then Return CDate(a).ToOADate
            Return CDbl(a)
        End Function

        ''' <summary>
        ''' BeginInit and EndInit do nothing here, whereas the DevExpress chart suspends its updates
        ''' between them.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of Series)
        Private ReadOnly _chart As ChartControl
        Public Sub New(ByVal chart As ChartControl)
            _chart = chart
        End Sub
        ''' <summary>The series of this name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Series
            Get
                For Each s As Series In Me
                    If s.Name = name Then Return s
                Next
                Return Nothing
            End Get
        End Property
        Public Sub AddRange(ByVal items() As Series)
            For Each s As Series In items : Add(s) : Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Series)
            MyBase.InsertItem(index, item)
            item.Chart = _chart
            _chart.Invalidate()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            _chart.Invalidate()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _chart.Invalidate()
        End Sub
    End Class

    ''' <summary>A series: its points (bound through ArgumentDataMember/ValueDataMembers, or added) and its view.</summary>
    Partial Public Class Series
        Implements ISupportInitialize
        Public Property Name As String = ""
        Public Property View As SeriesViewBase = New LineSeriesView
        Public Property ArgumentDataMember As String = ""
        Public ReadOnly Property ValueDataMembers As New System.Collections.Specialized.StringCollection
        Public Property ArgumentScaleType As ScaleType = ScaleType.Qualitative
        Public Property ValueScaleType As ScaleType = ScaleType.Numerical
        Public Property Visible As Boolean = True
        Public ReadOnly Property Points As New List(Of SeriesPoint)
        Friend Chart As ChartControl

        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal type As ViewType)
            Me.Name = name
            ChangeView(type)
        End Sub

        ''' <summary>Shows the series as another kind of chart, redrawn at once.</summary>
        Public Sub ChangeView(ByVal type As ViewType)
            Dim v As SeriesViewBase = If(type.ToString.Contains("Line") OrElse type = ViewType.Point, New LineSeriesView, New SeriesViewBase)
            v.Kind = type
            View = v
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SeriesPoint
        Public Property Argument As Object
        Public Property Values As Double()
        Public Sub New(ByVal argument As Object, ByVal values As Double())
            Me.Argument = argument
            Me.Values = values
        End Sub
    End Class

    ''' <summary>How a series is drawn: Kind (a ViewType) and its colour.</summary>
    Partial Public Class SeriesViewBase
        Implements ISupportInitialize
        Public Property Color As Color = Color.Empty
        Public Property Kind As ViewType = ViewType.Line
        Friend ReadOnly Property IsPie As Boolean
            Get
                Return Kind.ToString.Contains("Pie") OrElse Kind.ToString.Contains("Doughnut")
            End Get
        End Property
        Friend ReadOnly Property IsArea As Boolean
            Get
                Return Kind.ToString.Contains("Area")
            End Get
        End Property
        Friend ReadOnly Property IsBar As Boolean
            Get
                Dim k As String = Kind.ToString
                Return k.Contains("Bar") OrElse k.Contains("Gantt") OrElse Kind = ViewType.Stock OrElse Kind = ViewType.CandleStick
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class PointSeriesView
        Inherits SeriesViewBase
    End Class

    Partial Public Class LineSeriesView
        Inherits PointSeriesView
    End Class

    Partial Public Class XYDiagram
        Implements ISupportInitialize
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class Axis
        Public ReadOnly Property Range As New AxisRange
        Public ReadOnly Property ConstantLines As New ConstantLineCollection
    End Class

    ''' <summary>The axis' range: MinValue/MaxValue are used when Auto is False.</summary>
    Partial Public Class AxisRange
        Public Property Auto As Boolean = True
        Public Property MinValue As Object
        Public Property MaxValue As Object
        Public Property MinValueSerializable As String
            Get
                Return If(MinValue Is Nothing, "", MinValue.ToString)
            End Get
            Set(ByVal value As String)
                MinValue = Val(value)
            End Set
        End Property
        Public Property MaxValueSerializable As String
            Get
                Return If(MaxValue Is Nothing, "", MaxValue.ToString)
            End Get
            Set(ByVal value As String)
                MaxValue = Val(value)
            End Set
        End Property
    End Class

    Public Class ConstantLineCollection
        Inherits List(Of ConstantLine)
    End Class

    ''' <summary>A line across the diagram at AxisValue.</summary>
    Partial Public Class ConstantLine
        Public Property Name As String = ""
        Public Property AxisValue As Object
        Public Property Color As Color = Color.Empty
        Public Property AxisValueSerializable As String
            Get
                Return If(AxisValue Is Nothing, "", AxisValue.ToString)
            End Get
            Set(ByVal value As String)
                AxisValue = Val(value)
            End Set
        End Property
    End Class

    Partial Public Class ChartTitle
        Public Property Text As String = ""
        Public Property Font As Font
    End Class

    Public Class ChartTitleCollection
        Inherits List(Of ChartTitle)
    End Class

    Public Class Palette
        Public ReadOnly Property Name As String
        Public ReadOnly Property Entries As PaletteEntry()
        ''' <summary>
        ''' scaleMode is ignored here, whereas DevExpress keeps it in the palette's ScaleMode.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal scaleMode As PaletteScaleMode, ByVal entries As PaletteEntry())
            Me.Name = name
            Me.Entries = entries
        End Sub
    End Class

    Public Class PaletteEntry
        Public ReadOnly Property Color As Color
        Public ReadOnly Property Color2 As Color
        Public Sub New(ByVal color As Color, ByVal color2 As Color)
            Me.Color = color
            Me.Color2 = color2
        End Sub
    End Class

    Public Class PaletteRepository
        Inherits Dictionary(Of String, Palette)
    End Class

End Namespace

Namespace DevExpress.XtraCharts.Printing

    Public Enum PrintSizeMode
        None
        Stretch
        Zoom
    End Enum

End Namespace
