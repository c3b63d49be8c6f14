' Stand-in for Dundas Maps (Dundas.Maps.WinControl), a renderer: the map control keeps the symbols,
' shapes and legends the code adds and draws the shapes' points and the symbols at their longitude (X)
' and latitude (Y) around the centre, with the legends at the top right; adding or removing any of
' them repaints the map.
Namespace Dundas.Maps.WinControl

    Public Structure MapPoint
        Public X As Double
        Public Y As Double
    End Structure

    Public Enum MarkerStyle
        None
        Circle
        Diamond
    End Enum

    Public Enum MapDashStyle
        Solid
    End Enum

    Public Enum TextAlignment
        Bottom
    End Enum

    Public Enum Projection
        Bonne
    End Enum

    Public Enum SegmentType
        Polygon
    End Enum

    Public Structure ShapeSegment
        Public Type As SegmentType
        Public Length As Integer
    End Structure

    Partial Public Class SymbolOffset
        Public X As Double
        Public Y As Double
    End Class

    Partial Public Class Symbol
        Public Name As String
        Public MarkerStyle As MarkerStyle
        Public BorderColor As Color = Color.Black
        Public BorderStyle As MapDashStyle
        Public BorderWidth As Integer = 1
        Public Color As Color = Color.Red
        Public Text As String = ""
        Public TextAlignment As TextAlignment
        Public X As Double
        Public Y As Double
        Public Width As Single = 5
        Public Height As Single = 5
        Public ReadOnly Offset As New SymbolOffset
    End Class

    ''' <summary>The map's symbols, shapes or legends: adding, setting or removing one repaints the map.</summary>
    Public Class MapCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Friend Owner As Control
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class SymbolCollection
        Inherits MapCollection(Of Symbol)
        Public Overloads Function Add(ByVal sName As String) As Symbol
            Dim s As New Symbol
            s.Name = sName
            Add(s)
            Return s
        End Function
        Default Public Overloads ReadOnly Property Item(ByVal sName As String) As Symbol
            Get
                For Each s As Symbol In Me
                    If s.Name = sName Then Return s
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Partial Public Class Shape
        Public Property Name As String
        Public Points As MapPoint()
        Public Segments As ShapeSegment()
        Public Sub AddSegments(ByVal pts As MapPoint(), ByVal segs As ShapeSegment())
            Points = pts
            Segments = segs
        End Sub
    End Class

    Partial Public Class LegendItem
        Public Property Text As String
        Public Property Color As Color
    End Class

    Partial Public Class Legend
        Public Property Name As String
        Public Property Title As String = ""
        Public ReadOnly Items As New List(Of LegendItem)
    End Class

    Partial Public Class MapViewport
        Public Property Zoom As Double = 100
    End Class

    Partial Public Class MapControl
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Symbols As New SymbolCollection
        Public ReadOnly Shapes As New MapCollection(Of Shape)
        Public ReadOnly Legends As New MapCollection(Of Legend)
        Public ReadOnly Viewport As New MapViewport
        Public Center As MapPoint

        Public Sub New()
            DoubleBuffered = True
            Center.X = -3 : Center.Y = 54.5
            Symbols.Owner = Me : Shapes.Owner = Me : Legends.Owner = Me
        End Sub

        Public Sub CenterView(ByVal myPoint As MapPoint)
            Center = myPoint
            Invalidate()
        End Sub

        ''' <summary>Where a longitude/latitude falls on the control: at zoom 100 the height spans 12 degrees.</summary>
        Public Function ToScreen(ByVal dX As Double, ByVal dY As Double) As PointF
            ' Unlike the Dundas map control, which places coordinates through its chosen
            ' projection (Bonne among them), this stub has no projection setting and just scales
            ' degrees flat around Center. Latitude gets the full scale, and longitude is narrowed
            ' by the cosine of the centre latitude. For example, with Height 240 and Zoom 100 the
            ' scale is 20 pixels per degree of latitude. At the default centre latitude of 54.5,
            ' cos is about 0.58, so a degree of longitude spans about 11.6 pixels.
            Dim dScale As Double = Math.Max(Height, 1) / 12.0 * Viewport.Zoom / 100.0
            Return New PointF(CSng(Width / 2 + (dX - Center.X) * dScale * Math.Cos(Center.Y * Math.PI / 180)), CSng(Height / 2 - (dY - Center.Y) * dScale))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            ' Each shape's segments take their Length of its points in turn; each is drawn as a closed line through them.
            For Each sh As Shape In Shapes
                If sh.Points Is Nothing OrElse sh.Segments Is Nothing Then Continue For
                Dim iFirst As Integer = 0
                For Each seg As ShapeSegment In sh.Segments
                    Dim pts As New List(Of PointF)
                    For i As Integer = iFirst To Math.Min(iFirst + seg.Length, sh.Points.Length) - 1
                        pts.Add(ToScreen(sh.Points(i).X, sh.Points(i).Y))
                    Next
                    If pts.Count > 1 Then pts.Add(pts(0)) : g.DrawLines(Pens.White, pts.ToArray)
                    iFirst += seg.Length
                Next
            Next
            For Each s As Symbol In Symbols
                Dim p As PointF = ToScreen(s.X, s.Y)
                Dim w As Single = s.Width / 2, h As Single = s.Height / 2
                Dim myPen As New Pen(s.BorderColor, s.BorderWidth)
                If s.MarkerStyle = MarkerStyle.Diamond Then
                    Dim pts() As PointF = {New PointF(p.X, p.Y - h), New PointF(p.X + w, p.Y), New PointF(p.X, p.Y + h), New PointF(p.X - w, p.Y)}
                    g.FillPolygon(New SolidBrush(s.Color), pts)
                    g.DrawPolygon(myPen, pts)
                Else
                    g.FillEllipse(New SolidBrush(s.Color), p.X - w, p.Y - h, s.Width, s.Height)
                    g.DrawEllipse(myPen, p.X - w, p.Y - h, s.Width, s.Height)
                End If
                If s.Text <> "" Then g.DrawString(s.Text, Font, Brushes.White, p.X - g.MeasureString(s.Text, Font).Width / 2, p.Y + h)
            Next
            Dim y As Single = 4
            For Each l As Legend In Legends
                If l.Title <> "" Then g.DrawString(l.Title, Font, Brushes.White, Width - 120, y) : y += 16
                For Each i As LegendItem In l.Items
                    g.FillRectangle(New SolidBrush(i.Color), Width - 120, y + 2, 10, 10)
                    g.DrawString(i.Text, Font, Brushes.White, Width - 106, y)
                    y += 16
                Next
            Next
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
