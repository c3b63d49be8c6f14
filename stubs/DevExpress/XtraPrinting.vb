' Stand-in for DevExpress.XtraPrinting and DevExpress.XtraPrintingLinks: links lay their components
' (a grid's rows, a chart, any other control's image) onto A4 pages; the preview form shows the pages
' and prints them through Windows Forms printing (System.Drawing.Printing.PrintDocument).
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace DevExpress.XtraPrinting

    ''' <summary>Holds the links and the pages of the last document a link created.</summary>
    Partial Public Class PrintingSystem
        Inherits Component
        Implements ISupportInitialize
        Private _preview As PrintPreviewFormEx
        Public ReadOnly Property Links As New LinkCollection
        Public ReadOnly Property Pages As New List(Of Bitmap)
        Friend Landscape As Boolean

        Public Sub New()
        End Sub
        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property PreviewFormEx As PrintPreviewFormEx
            Get
                If _preview Is Nothing OrElse _preview.IsDisposed Then _preview = New PrintPreviewFormEx(Me)
                Return _preview
            End Get
        End Property

        ''' <summary>Sends the pages to the default printer.</summary>
        Public Sub Print()
            Dim myDoc As New PrintDocument
            Dim iPage As Integer = 0
            myDoc.DefaultPageSettings.Landscape = Landscape
            ' A page is sized in hundredths of an inch, the printer's unit; Mono's PageBounds stay
            ' portrait on a landscape page.
            AddHandler myDoc.PrintPage, Sub(s, e)
                                            e.Graphics.DrawImage(Pages(iPage), New Rectangle(Point.Empty, Pages(iPage).Size))
                                            iPage += 1
                                            e.HasMorePages = iPage < Pages.Count
                                        End Sub
            If Pages.Count > 0 Then myDoc.Print()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LinkCollection
        Inherits List(Of LinkBase)
        Public Overloads Sub AddRange(ByVal items() As Object)
            For Each o As Object In items : Add(CType(o, LinkBase)) : Next
        End Sub
    End Class

    ''' <summary>A link: content laid top to bottom on pages of PaperKind (A4), in hundredths of an inch.</summary>
    Partial Public Class LinkBase
        Inherits Component
        Public Property PrintingSystem As PrintingSystem
        Public Property PaperKind As PaperKind = PaperKind.A4
        Public Property Landscape As Boolean
        Public Property Margins As New Margins(50, 50, 50, 50)
        Public Property CustomPaperSize As Size

        Public Sub New()
        End Sub
        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>Lays the content onto the printing system's pages.</summary>
        Public Sub CreateDocument()
            Dim ps As PrintingSystem = PrintingSystem
            ' Any paper kind other than A4 takes CustomPaperSize, or A4 when that width is 0, so
            ' Letter prints on A4 here; DevExpress sizes each standard paper kind itself.
            Dim page As Size = If(PaperKind = PaperKind.A4 OrElse CustomPaperSize.Width = 0, New Size(827, 1169), CustomPaperSize)
            If Landscape Then page = New Size(page.Height, page.Width)
            Dim inner As New Rectangle(Margins.Left, Margins.Top, page.Width - Margins.Left - Margins.Right, page.Height - Margins.Top - Margins.Bottom)
            ps.Pages.Clear()
            ps.Landscape = Landscape
            Dim g As Graphics = Nothing
            Dim y As Integer = inner.Bottom
            For Each b As Bitmap In Blocks(inner.Width)
                Dim h As Integer = Math.Min(b.Height, inner.Height)
                If y + h > inner.Bottom Then
                    If g IsNot Nothing Then g.Dispose()
                    ps.Pages.Add(New Bitmap(page.Width, page.Height))
                    g = Graphics.FromImage(ps.Pages(ps.Pages.Count - 1))
                    g.Clear(Color.White)
                    y = inner.Top
                End If
                ' DrawImage scales the block into this rectangle, so a block taller than the
                ' printable area (1069 high on portrait A4 with the default 50 margins) is
                ' squeezed onto one page rather than continued; DevExpress breaks a long grid
                ' across pages.
                g.DrawImage(b, New Rectangle(inner.Left, y, Math.Min(b.Width, inner.Width), h))
                y += h + Gap
            Next
            If g IsNot Nothing Then g.Dispose()
        End Sub

        Friend Overridable ReadOnly Property Gap As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>The content as images no wider than width.</summary>
        Friend Overridable Function Blocks(ByVal width As Integer) As List(Of Bitmap)
            Return New List(Of Bitmap)
        End Function
    End Class

    ''' <summary>Prints one component: a grid as a table of its rows, a chart as drawn, a control as seen.</summary>
    Partial Public Class PrintableComponentLink
        Inherits LinkBase
        Public Property Component As Object

        Public Sub New()
        End Sub
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Friend Overrides Function Blocks(ByVal width As Integer) As List(Of Bitmap)
            Dim list As New List(Of Bitmap)
            If TypeOf Component Is DevExpress.XtraGrid.GridControl Then
                Dim v As DevExpress.XtraGrid.Views.Base.ColumnView = TryCast(CType(Component, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
                If v IsNot Nothing Then list.Add(GridImage(v, width))
            ElseIf TypeOf Component Is DevExpress.XtraCharts.ChartControl Then
                Dim b As New Bitmap(width, width \ 2)
                Using g As Graphics = Graphics.FromImage(b)
                    CType(Component, DevExpress.XtraCharts.ChartControl).Draw(g, New Rectangle(0, 0, b.Width, b.Height))
                End Using
                list.Add(b)
            ElseIf TypeOf Component Is Control Then
                Dim c As Control = Component
                Dim b As New Bitmap(Math.Max(1, c.Width), Math.Max(1, c.Height))
                c.DrawToBitmap(b, New Rectangle(0, 0, b.Width, b.Height))
                list.Add(b)
            End If
            Return list
        End Function

        Private Shared Function GridImage(ByVal v As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal width As Integer) As Bitmap
            Dim cols = v.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList
            ' Each row is a fixed 20 units high and each visible column gets an equal share of the
            ' width here, while DevExpress prints grid columns at their own widths.
            Dim rowH As Integer = 20
            Dim b As New Bitmap(width, rowH * (v.RowCount + 1) + 1)
            Dim w As Single = CSng((width - 1) / Math.Max(1, cols.Count))
            Using g As Graphics = Graphics.FromImage(b), f As New Font("Tahoma", 8), fb As New Font("Tahoma", 8, FontStyle.Bold)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Gainsboro, 0, 0, width - 1, rowH)
                For i As Integer = 0 To cols.Count - 1
                    g.DrawString(cols(i).Caption, fb, Brushes.Black, New RectangleF(i * w + 2, 3, w - 4, rowH - 3))
                    For r As Integer = 0 To v.RowCount - 1
                        g.DrawString(v.GetRowCellDisplayText(r, cols(i)), f, Brushes.Black, New RectangleF(i * w + 2, (r + 1) * rowH + 3, w - 4, rowH - 3))
                    Next
                Next
                For r As Integer = 0 To v.RowCount + 1
                    g.DrawLine(Pens.Gray, 0, r * rowH, width - 1, r * rowH)
                Next
                For i As Integer = 0 To cols.Count
                    g.DrawLine(Pens.Gray, i * w, 0, i * w, b.Height - 1)
                Next
            End Using
            Return b
        End Function
    End Class

    ''' <summary>The preview of a printing system's pages, with Print and Close buttons.</summary>
    Public Class PrintPreviewFormEx
        Inherits Form
        Private ReadOnly _ps As PrintingSystem
        Private ReadOnly _pages As New FlowLayoutPanel
        Private WithEvents bttnPrint As New Button
        Private WithEvents bttnClose As New Button

        Public Sub New(ByVal ps As PrintingSystem)
            _ps = ps
            Text = "Preview"
            Size = New Size(900, 700)
            StartPosition = FormStartPosition.CenterScreen
            bttnPrint.Text = "Print"
            bttnPrint.SetBounds(4, 4, 80, 26)
            bttnClose.Text = "Close"
            bttnClose.SetBounds(90, 4, 80, 26)
            _pages.SetBounds(0, 34, ClientSize.Width, ClientSize.Height - 34)
            _pages.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            _pages.AutoScroll = True
            _pages.BackColor = Color.DimGray
            Controls.AddRange(New Control() {bttnPrint, bttnClose, _pages})
        End Sub

        ''' <summary>Shows the pages of the last document modally.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            _pages.Controls.Clear()
            For Each p As Bitmap In _ps.Pages
                Dim pic As New PictureBox With {.Image = p, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(p.Width * 3 \ 4, p.Height * 3 \ 4), .BackColor = Color.White}
                _pages.Controls.Add(pic)
            Next
            Return MyBase.ShowDialog()
        End Function

        Private Sub bttnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnPrint.Click
            Try
                _ps.Print()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Print")
            End Try
        End Sub

        Private Sub bttnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnClose.Click
            Close()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraPrintingLinks

    ''' <summary>Prints its links one after another, BreakSpace apart.</summary>
    Partial Public Class CompositeLink
        Inherits DevExpress.XtraPrinting.LinkBase
        Public ReadOnly Property Links As New DevExpress.XtraPrinting.LinkCollection
        Public Property BreakSpace As Integer

        Public Sub New()
        End Sub
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Friend Overrides ReadOnly Property Gap As Integer
            Get
                Return BreakSpace
            End Get
        End Property

        Friend Overrides Function Blocks(ByVal width As Integer) As List(Of Bitmap)
            Dim list As New List(Of Bitmap)
            For Each l As DevExpress.XtraPrinting.LinkBase In Links
                list.AddRange(l.Blocks(width))
            Next
            Return list
        End Function
    End Class

End Namespace
