' Shows order and sales-outlet locations on a Dundas map of the UK, and a tree of order counts by
' postcode and outlet, for a span of accounting periods held in s3ACCOUNTPERIODS. FrmStart is the
' entry point: it works out the current period, fills the year, period and outlet pickers, centres
' the map, then draws both views. Postcodes become coordinates by an exact lookup in s3UKPOST,
' whose LNG and LAT columns become map X and Y. The outlet list view is shared state: its checked
' items filter the order queries, and the colours stored in its tags colour the order markers.
' Most database work sits inside empty Catch blocks, so a failed query leaves the map or tree
' empty instead of raising an error.
Option Explicit On

Imports Dundas.Maps.WinControl
Imports adodb
Imports System.Math

Public Class frmMapAnal
    ''' <summary>
    ''' Supplies the ADO and OleDb connections and the seed source used for unique symbol names; it
    ''' must be set before FrmStart runs.
    ''' </summary>
    Public myDad As frmBellerophon
    ''' <summary>
    ''' Used only when the form is disposed, to clear its bGeograph flag.
    ''' </summary>
    Public myMum As frmBellerophon

    ''' <summary>
    ''' Filled by CalcPeriodNo from the accounting period that contains today's date.
    ''' </summary>
    Private myPeriodStartDate, myPeriodEndDate As Date
    Private myPeriodYear As String
    Private myPeriodOneStartDate As Date
    ''' <summary>
    ''' Stays 0 when no accounting period contains today, and in that case both period pickers start
    ''' on "0".
    ''' </summary>
    Private myCurrentPeriod As Short = 0

    Private DoDates As mDates

    ''' <summary>
    ''' Paints a diagonal gradient from white to the shared stdC colour. On Error Resume Next skips
    ''' the fill when the brush can't be built, for example when a minimised form has an empty
    ''' client rectangle, which LinearGradientBrush rejects.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(e)
        ' CREATE A LINEAR GRADIENT USING THE BOUNDS OF THE FORM
        ' SPECIFY THE GRADIENT STARTCOLOR, ENDCOLOR, AND ORIENATION
        On Error Resume Next
        Dim linGrBrush As New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Color.White, Color.FromArgb(stdCRed, stdCGreen, stdCBlue), System.Drawing.Drawing2D.LinearGradientMode.BackwardDiagonal)

        ' FILL THE GRADIENT TO THE GRAPHICS OBJECT OF THE FORM
        e.Graphics.FillRectangle(linGrBrush, Me.ClientRectangle)

        ' CLEAN UP
        linGrBrush.Dispose()

    End Sub


    Public Sub New()
        MyBase.new()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Returns the longitude and latitude of one fixed postcode, used as the map's home centre. It
    ''' has no Catch, so if the postcode is missing from s3UKPOST, MoveFirst raises its error to
    ''' CenterMap and on to FrmStart.
    ''' </summary>
    Private Function Home() As MapPoint
        Dim myRs As New Recordset
        Dim lMapCorrd As MapPoint

        lMapCorrd = Nothing

        myRs.ActiveConnection = myDad.myConnection

        myRs.Open("SELECT * FROM s3UKPOST WHERE PCD='CF72 8LF'")
        myRs.MoveFirst()
        ' LNG becomes X and LAT becomes Y, the same mapping PlotPoint and PlotShape use.
        lMapCorrd.X = myRs.Fields("LNG").Value
        lMapCorrd.Y = myRs.Fields("LAT").Value
        myRs.Close()

        Return lMapCorrd

    End Function

    ''' <summary>
    ''' Adds one marker symbol at a postcode's coordinates. Postcodes of four characters or fewer,
    ''' and those starting with "JE", are skipped before any query runs.
    ''' </summary>
    Private Sub PlotPoint(ByVal PostCode As String, ByVal Caption As String, ByVal colour As System.Drawing.Color, ByVal markStyle As Dundas.Maps.WinControl.MarkerStyle, ByVal size As Short)
        Dim SQL, t As String

        If Not (PostCode.Length > 4) Then Exit Sub
        If Mid(PostCode, 1, 2) = "JE" Then Exit Sub

        Dim myRs As New Recordset
        myRs.ActiveConnection = myDad.myConnection
        ' Single quotes are doubled so that a postcode such as O'x can't end the SQL string
        ' literal early.
        SQL = "SELECT * FROM s3UKPOST WHERE PCD='" & Replace(PostCode, "'", "''") & "'"
        myRs.Open(SQL)
        Try
            ' If no row matches the postcode, MoveFirst throws and the Catch skips the marker, so
            ' unknown postcodes are left off the map.
            myRs.MoveFirst()
            ' GetNewSeed gives each symbol a fresh name, so repeated postcodes produce separate
            ' markers instead of clashing on the same key.
            t = GetNewSeed(myDad).ToString

            mpUK.Symbols.Add(t)

            mpUK.Symbols(t).MarkerStyle = markStyle
            mpUK.Symbols(t).BorderColor = System.Drawing.Color.Black
            mpUK.Symbols(t).BorderStyle = Dundas.Maps.WinControl.MapDashStyle.Solid
            mpUK.Symbols(t).BorderWidth = 1
            mpUK.Symbols(t).Color = colour
            mpUK.Symbols(t).Text = Caption
            mpUK.Symbols(t).TextAlignment = Dundas.Maps.WinControl.TextAlignment.Bottom

            ' Val turns the stored coordinate into a number. Text that isn't numeric gives 0,
            ' which places the marker at longitude 0, latitude 0.
            mpUK.Symbols(t).X = Val(myRs.Fields("LNG").Value)
            mpUK.Symbols(t).Y = Val(myRs.Fields("LAT").Value)
            mpUK.Symbols(t).Width = size
            mpUK.Symbols(t).Height = size
            mpUK.Symbols(t).Offset.X = 0
            mpUK.Symbols(t).Offset.Y = 0
        Catch ex As Exception


        End Try
        myRs.Close()

    End Sub

    ''' <summary>
    ''' Adds a two-point polygon shape running diagonally from the postcode's coordinates. The size
    ''' is added directly to both longitude and latitude, so it is measured in degrees: with size 1
    ''' and a point at (x, y), the second point is (x+1, y+1).
    ''' </summary>
    Private Sub PlotShape(ByVal PostCode As String, ByVal Caption As String, ByVal colour As System.Drawing.Color, ByVal markStyle As Dundas.Maps.WinControl.MarkerStyle, ByVal size As Short)
        Dim SQL, t As String

        If Not (PostCode.Length > 4) Then Exit Sub
        If Mid(PostCode, 1, 2) = "JE" Then Exit Sub

        Dim myRs As New Recordset
        myRs.ActiveConnection = myDad.myConnection
        SQL = "SELECT * FROM s3UKPOST WHERE PCD='" & Replace(PostCode, "'", "''") & "'"
        myRs.Open(SQL)

        Try


            myRs.MoveFirst()
            t = GetNewSeed(myDad).ToString

            Dim ss(0) As Dundas.Maps.WinControl.ShapeSegment
            ss(0).Type = Dundas.Maps.WinControl.SegmentType.Polygon
            ' The segment length must equal the number of points passed to AddSegments, which is
            ' two here.
            ss(0).Length = 2

            Dim pts() As Dundas.Maps.WinControl.MapPoint
            ReDim pts(1)
            pts(0).X = Val(myRs.Fields("LNG").Value)
            pts(0).Y = Val(myRs.Fields("LAT").Value)
            pts(1).X = Val(myRs.Fields("LNG").Value) + size
            pts(1).Y = Val(myRs.Fields("LAT").Value) + size

            Dim s As New Dundas.Maps.WinControl.Shape
            s.AddSegments(pts, ss)
            ' Shapes are named from the same seed sequence as symbols, so names stay unique across
            ' both collections.
            s.Name = t.ToString

            mpUK.Shapes.Add(s)
        Catch ex As Exception

        End Try
        myRs.Close()

    End Sub

    ''' <summary>
    ''' Draws every physical sales outlet as a size 10 circle labelled with its name. When cbRad is
    ''' ticked, it also adds a shape whose size is taken from tbRadius.
    ''' </summary>
    Private Sub PlotSalesOutlets()

        Dim SQL As String
        Dim myRs As Recordset
        Dim myColour As System.Drawing.Color
        Dim colouridx As Short
        Dim col1 As String

        'Plot Sales Outlets
        SQL = "SELECT  DISTINCT   s3SALESOUTLETS.NAME, s3SALESOUTLETSADDRESSES.POSTCODE " & _
              "FROM s3SALESOUTLETS " & _
              "INNER JOIN s3SALESOUTLETSADDRESSES ON s3SALESOUTLETS.SYSID = s3SALESOUTLETSADDRESSES.CUSTOMERID " & _
              "WHERE PHYSICAL='true' ORDER BY NAME"

        ' The query uses DISTINCT on name and postcode, so an outlet with several physical
        ' addresses gets one marker at each.
        myRs = New Recordset
        myRs.ActiveConnection = myDad.myConnection
        myRs.Open(SQL)
        ' If no outlets match, MoveFirst throws and there is no Catch here, so the error reaches
        ' the caller (RefreshMap, then FrmStart or btRefresh_Click).
        myRs.MoveFirst()
        colouridx = 1
        While Not myRs.EOF
            ' The colour index cycles from 1 to 12. For example, the 13th outlet is reset to 1 and
            ' is drawn red again, like the first. This palette is separate from the one getOutlets
            ' puts in the list view.
            If colouridx = 13 Then colouridx = 1
            col1 = Trim(Str(colouridx))

            Select Case col1
                Case "1"
                    myColour = System.Drawing.Color.Red
                Case "2"
                    myColour = System.Drawing.Color.Green
                Case "3"
                    myColour = System.Drawing.Color.Yellow
                Case "4"
                    myColour = System.Drawing.Color.Blue
                Case "5"
                    myColour = System.Drawing.Color.Violet
                Case "6"
                    myColour = System.Drawing.Color.Orange
                Case "8"
                    myColour = System.Drawing.Color.Cyan
                Case "9"
                    myColour = System.Drawing.Color.Magenta
                Case "7"
                    myColour = System.Drawing.Color.White

                Case "10"
                    myColour = System.Drawing.Color.Olive
                Case "11"
                    myColour = System.Drawing.Color.LightSteelBlue
                Case "12"
                    myColour = System.Drawing.Color.Pink
            End Select
            PlotPoint(myRs.Fields("POSTCODE").Value, myRs.Fields("NAME").Value, myColour, Dundas.Maps.WinControl.MarkerStyle.Circle, 10)
            ' Val of a non-numeric radius gives 0, which makes both shape points the same.
            If cbRad.Checked Then PlotShape(myRs.Fields("POSTCODE").Value, myRs.Fields("NAME").Value.ToString & "1", myColour, Dundas.Maps.WinControl.MarkerStyle.Diamond, Val(tbRadius.Text))
            myRs.MoveNext()
            colouridx = colouridx + 1
        End While
        myRs.Close()

    End Sub

    ''' <summary>
    ''' Plots one small diamond per distinct outlet and delivery postcode among orders in the chosen
    ''' period range, for the checked outlets and room categories. Each marker takes its outlet's
    ''' colour from the list view.
    ''' </summary>
    Private Sub PlotSales()
        Dim SQL, t, outlets As String
        Dim myRs As Recordset
        Dim mcolour As System.Drawing.Color

        outlets = ""
        For Each lvi As ListViewItem In lvSalesOutlets.CheckedItems
            ' Builds a quoted, comma-separated IN list from the outlet names in column 1 of the
            ' checked rows.
            outlets &= "'" & Replace(lvi.SubItems(1).Text, "'", "''") & "',"
        Next

        Try

            ' This drops the trailing comma. If no outlet is checked, the string is empty, Mid
            ' gets a length of -1 and throws, and the Catch skips the whole plot.
            outlets = Mid(outlets, 1, outlets.Length - 1)
            Dim Period As mDates
            Period = GetDates(cbYear.Text, cbPeriodFrom.Text, cbPeriodTo.Text)
            t = ""
            ' Each ticked category adds a condition plus a four-character joiner. Trimming the
            ' last four characters below removes that final joiner. If no category is ticked, t is
            ' empty, the trim throws, and nothing is plotted.
            If cbK.Checked Then t &= " sLEVEL1=(SELECT SYSID from s3ORDERTYPELEVEL1 WHERE lDESC='KITCHEN') OR "
            If cbBed.Checked Then t &= " sLEVEL1=(SELECT SYSID from s3ORDERTYPELEVEL1 WHERE lDESC='BEDROOM') OR "
            If cbBath.Checked Then t &= " sLEVEL1=(SELECT SYSID from s3ORDERTYPELEVEL1 WHERE lDESC='BATHROOM') AND "
            t = Mid(t, 1, t.Length - 4)

            SQL = "SELECT DISTINCT  s3SALESOUTLETS.NAME, s3CUSTOMERADDRESSES.POSTCODE " & _
                  "FROM   s3ORDERS " & _
                  "INNER JOIN s3ORDERTYPE ON s3ORDERS.SYSID=s3ORDERTYPE.sORDID " & _
                  "INNER JOIN s3SALESOUTLETS ON s3ORDERS.SALESOUTLET = s3SALESOUTLETS.SYSID " & _
                  "INNER JOIN s3CUSTOMERADDRESSES ON s3ORDERS.DELADDID = s3CUSTOMERADDRESSES.SYSID " & _
                  "WHERE (" & t & ") AND s3SALESOUTLETS.NAME IN (" & outlets & ") " & _
                  "and ORDDATE>='" & Format(CDate(Period.mStart), "MM/dd/yyyy") & _
                  "' and ORDDATE<='" & Format(CDate(Period.mEnd), "MM/dd/yyyy") & "' and POSTCODE<>''"


            myRs = New Recordset
            myRs.ActiveConnection = myDad.myConnection
            myRs.Open(SQL)
            myRs.MoveFirst()

            While Not myRs.EOF
                ' Rows with a null postcode are skipped before the IsNot-null string work in
                ' PlotPoint.
                If myRs.Fields("POSTCODE").Value Is DBNull.Value Then
                    myRs.MoveNext()
                    Continue While
                End If
                ' The colour comes from the Tag that getOutlets stored on the matching row. If no
                ' checked row matches the name, mcolour keeps the previous row's colour, or the
                ' default empty colour on the first row.
                For Each lvi As ListViewItem In lvSalesOutlets.CheckedItems
                    If lvi.SubItems(1).Text = myRs.Fields("NAME").Value.ToString Then
                        mcolour = lvi.SubItems(0).Tag
                    End If
                Next
                PlotPoint(myRs.Fields("POSTCODE").Value, "", mcolour, Dundas.Maps.WinControl.MarkerStyle.Diamond, 5)

                myRs.MoveNext()
            End While
            myRs.Close()

        Catch ex As Exception

        End Try

        ' The customer-type legend from PlotSales2 is removed, because here markers are coloured
        ' by outlet.
        mpUK.Legends.Clear()

    End Sub

    ''' <summary>
    ''' Same order selection as PlotSales, but it colours each delivery postcode by customer type
    ''' and then builds a five-entry legend for those colours.
    ''' </summary>
    Private Sub PlotSales2()
        Dim SQL, t, outlets As String
        Dim myRs As Recordset
        Dim osColour As System.Drawing.Color

        outlets = ""
        For Each lvi As ListViewItem In lvSalesOutlets.CheckedItems
            outlets &= "'" & Replace(lvi.SubItems(1).Text, "'", "''") & "',"
        Next

        Try
            outlets = Mid(outlets, 1, outlets.Length - 1)
            Dim Period As mDates
            Period = GetDates(cbYear.Text, cbPeriodFrom.Text, cbPeriodTo.Text)
            t = ""
            If cbK.Checked Then t &= " sLEVEL1=(SELECT SYSID from s3ORDERTYPELEVEL1 WHERE lDESC='KITCHEN') OR "
            If cbBed.Checked Then t &= " sLEVEL1=(SELECT SYSID from s3ORDERTYPELEVEL1 WHERE lDESC='BEDROOM') OR "
            If cbBath.Checked Then t &= " sLEVEL1=(SELECT SYSID from s3ORDERTYPELEVEL1 WHERE lDESC='BATHROOM') AND "
            t = Mid(t, 1, t.Length - 4)

            ' DISTINCT on postcode and customer type means one postcode can get several markers,
            ' one for each type of customer ordering there.
            SQL = "SELECT DISTINCT   s3CUSTOMERADDRESSES.POSTCODE, s3CUSTOMERTYPES.DESCRIPTION " & _
                  "FROM         s3ORDERS INNER JOIN s3ORDERTYPE ON s3ORDERS.SYSID=s3ORDERTYPE.sORDID " & _
                  "INNER JOIN s3SALESOUTLETS ON s3ORDERS.SALESOUTLET = s3SALESOUTLETS.SYSID " & _
                  "INNER JOIN s3CUSTOMERADDRESSES ON s3ORDERS.DELADDID = s3CUSTOMERADDRESSES.SYSID " & _
                  "INNER JOIN s3CUSTOMER ON s3ORDERS.CUSTID = s3CUSTOMER.SYSID " & _
                  "INNER JOIN s3CUSTOMERTYPES ON s3CUSTOMER.TYPE = s3CUSTOMERTYPES.SYSID " & _
                  "WHERE (" & t & ") AND s3SALESOUTLETS.NAME IN (" & outlets & ") and ORDDATE>='" & Format(CDate(Period.mStart), "MM/dd/yyyy") & "' and ORDDATE<='" & Format(CDate(Period.mEnd), "MM/dd/yyyy") & "' AND POSTCODE<>''"

            myRs = New Recordset
            myRs.ActiveConnection = myDad.myConnection
            myRs.Open(SQL)
            Dim ct As String
            myRs.MoveFirst()
            While Not myRs.EOF
                If myRs.Fields("POSTCODE").Value Is DBNull.Value Then
                    myRs.MoveNext()
                    Continue While
                End If
                ct = myRs.Fields("DESCRIPTION").Value.ToString
                Select Case ct
                    ' Retail and End User share red with Hammonds, KCSL and Leisure; the legend
                    ' lists all of these as "Retail". Types not listed fall to gray, "Other".
                    Case "Retail", "End User"
                        osColour = System.Drawing.Color.Red
                    Case "Hammonds", "KCSL", "Leisure"
                        osColour = System.Drawing.Color.Red
                    Case "Builder"
                        osColour = System.Drawing.Color.Yellow
                    Case "Distributor"
                        osColour = System.Drawing.Color.Green
                    Case "Studio"
                        osColour = System.Drawing.Color.Blue
                    Case Else
                        osColour = System.Drawing.Color.Gray
                End Select
                PlotPoint(myRs.Fields("POSTCODE").Value, "", osColour, Dundas.Maps.WinControl.MarkerStyle.Diamond, 5)
                myRs.MoveNext()
            End While
            myRs.Close()

        Catch ex As Exception

        End Try

        ' The legend is rebuilt on every call, even when the query failed and no markers were
        ' drawn.
        mpUK.Legends.Clear()
        Dim myLegend As New Legend
        myLegend.Title = "Customer Types"
        Dim item1 As New LegendItem
        Dim item2 As New LegendItem
        Dim item3 As New LegendItem
        Dim item4 As New LegendItem
        Dim item5 As New LegendItem
        item1.Text = "Retail" : item1.Color = System.Drawing.Color.Red
        item2.Text = "Builder" : item2.Color = System.Drawing.Color.Yellow
        item3.Text = "Distributor" : item3.Color = System.Drawing.Color.Green
        item4.Text = "Studio" : item4.Color = System.Drawing.Color.Blue
        item5.Text = "Other" : item5.Color = System.Drawing.Color.Gray

        myLegend.Items.Add(item1)
        myLegend.Items.Add(item2)
        myLegend.Items.Add(item3)
        myLegend.Items.Add(item4)
        myLegend.Items.Add(item5)

        mpUK.Legends.Add(myLegend)
    End Sub

    ''' <summary>
    ''' Clears only Symbols: shapes added by PlotShape stay on the map across refreshes. Order
    ''' markers are drawn before outlet markers, so outlet circles land on top. rbOut selects
    ''' colouring by outlet, otherwise colouring is by customer type.
    ''' </summary>
    Private Sub RefreshMap()
        mpUK.Symbols.Clear()
        If rbOut.Checked Then
            If cbOrders.Checked Then PlotSales()
        Else
            If cbOrders.Checked Then PlotSales2()
        End If
        If cbAll.Checked Then PlotSalesOutlets()

    End Sub

    ''' <summary>
    ''' Lists the distinct accounting years, then selects the current year found by CalcPeriodNo, so
    ''' CalcPeriodNo must run first.
    ''' </summary>
    Private Sub getYears()
        Dim SQL As String
        Dim myRs As Recordset
        SQL = "SELECT DISTINCT pYEAR from s3ACCOUNTPERIODS order by pYEAR"
        myRs = New Recordset
        myRs.ActiveConnection = myDad.myConnection
        Try
            cbYear.Items.Clear()
            myRs.Open(SQL)
            myRs.MoveFirst()
            Do While Not myRs.EOF
                cbYear.Items.Add(myRs.Fields("pYear").Value.ToString)
                myRs.MoveNext()
            Loop
            cbYear.Text = myPeriodYear

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills both period pickers with the same distinct period numbers and sets both to the current
    ''' period, so by default the range covers one period.
    ''' </summary>
    Private Sub getPeriods()
        Dim SQL As String
        Dim myRs As Recordset
        SQL = "SELECT DISTINCT pPERIODNO from s3ACCOUNTPERIODS order by pPERIODNO"
        myRs = New Recordset
        myRs.ActiveConnection = myDad.myConnection
        cbPeriodFrom.Items.Clear()
        cbPeriodTo.Items.Clear()
        Try
            myRs.Open(SQL)
            myRs.MoveFirst()
            Do While Not myRs.EOF
                cbPeriodFrom.Items.Add(myRs.Fields("pPERIODNO").Value.ToString)
                cbPeriodTo.Items.Add(myRs.Fields("pPERIODNO").Value.ToString)
                myRs.MoveNext()
            Loop
            cbPeriodFrom.Text = myCurrentPeriod
            cbPeriodTo.Text = myCurrentPeriod

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills the outlet list view: column 0 holds SYSID, column 1 holds the name on a coloured
    ''' background, and the colour is also stored in the first subitem's Tag for PlotSales. Every
    ''' row starts checked.
    ''' </summary>
    Private Sub getOutlets()
        Dim SQL As String
        Dim myRs As Recordset
        SQL = "SELECT   s3SALESOUTLETS.SYSID, s3SALESOUTLETS.NAME, s3SALESOUTLETSADDRESSES.POSTCODE " & _
              "FROM s3SALESOUTLETS " & _
              "INNER JOIN s3SALESOUTLETSADDRESSES ON s3SALESOUTLETS.SYSID = s3SALESOUTLETSADDRESSES.CUSTOMERID " & _
              "WHERE PHYSICAL='true' ORDER BY NAME"
        myRs = New Recordset
        myRs.ActiveConnection = myDad.myConnection
        lvSalesOutlets.Items.Clear()
        Try
            myRs.Open(SQL)
            myRs.MoveFirst()
            Dim myColour As System.Drawing.Color
            Dim colouridx As Short = 1
            While Not myRs.EOF
                Dim lvi As New ListViewItem(myRs.Fields("SYSID").Value.ToString)
                lvi.SubItems.Add(myRs.Fields("NAME").Value.ToString)

                lvi.Checked = True
                lvi.UseItemStyleForSubItems = False
                Dim col1 As String
                ' Same 1 to 12 cycle as PlotSalesOutlets, but with a different palette.
                If colouridx = 13 Then colouridx = 1
                col1 = Trim(Str(colouridx))

                Select Case col1
                    Case "1"
                        myColour = System.Drawing.Color.Red
                    Case "2"
                        myColour = System.Drawing.Color.Orange
                    Case "3"
                        myColour = System.Drawing.Color.Yellow
                    Case "4"
                        myColour = System.Drawing.Color.Green
                    Case "5"
                        myColour = System.Drawing.Color.Blue
                    Case "6"
                        myColour = System.Drawing.Color.Indigo
                    Case "7"
                        myColour = System.Drawing.Color.Violet
                    Case "8"
                        myColour = System.Drawing.Color.Cyan
                    Case "9"
                        myColour = System.Drawing.Color.Magenta
                    Case "10"
                        myColour = System.Drawing.Color.White
                    Case "11"
                        myColour = System.Drawing.Color.Gray
                    Case "12"
                        myColour = System.Drawing.Color.Black
                End Select

                colouridx = colouridx + 1
                ' The index has already been advanced, so 5, 6, 7, 10 and 13 here stand for
                ' colours 4, 5, 6, 9 and 12 (green, blue, indigo, magenta and black). Those get
                ' white text so it stays readable; the rest get black text.
                If colouridx = 5 Or colouridx = 7 Or colouridx = 6 Or colouridx = 13 Or colouridx = 10 Then
                    lvi.SubItems(1).ForeColor = Color.White
                Else
                    lvi.SubItems(1).ForeColor = Color.Black
                End If
                lvi.SubItems(1).BackColor = myColour
                lvi.SubItems(0).Tag = myColour
                lvSalesOutlets.Items.Add(lvi)
                myRs.MoveNext()
            End While
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Finds the accounting period that contains today and records its number, bounds and year. A
    ''' second pass then records the start of period 1 for that year.
    ''' </summary>
    Private Sub CalcPeriodNo()
        Dim myFromDate As Date
        Dim myRs As New Recordset
        Dim SQL As String
        Dim x As Integer

        ' Formatting Now and assigning the text back to a Date drops the time of day, so a period
        ' ending today still matches.
        myFromDate = Format(Now, "dd/MM/yyyy")

        SQL = "SELECT * FROM s3ACCOUNTPERIODS"

        ' A keyset cursor is used because ADO reports RecordCount as -1 for a forward-only cursor,
        ' which would skip both loops.
        myRs.Open(SQL, myDad.myConnection, CursorTypeEnum.adOpenKeyset)
        If myRs.RecordCount > 0 Then
            For x = 1 To myRs.RecordCount
                If Not (myRs.Fields("pPERIODSTART").Value Is DBNull.Value) Then
                    ' Every row is checked and no loop exits early, so if periods overlap, the
                    ' last matching row wins.
                    If myFromDate >= myRs.Fields("pPERIODSTART").Value And myFromDate <= myRs.Fields("pPERIODEND").Value Then
                        myCurrentPeriod = myRs.Fields("pPERIODNO").Value
                        myPeriodStartDate = myRs.Fields("pPERIODSTART").Value
                        myPeriodEndDate = myRs.Fields("pPERIODEND").Value
                        myPeriodYear = myRs.Fields("pYEAR").Value

                    End If
                End If
                myRs.MoveNext()

            Next x
            ' The first pass leaves the cursor at EOF, so it must be rewound before the second
            ' scan.
            myRs.MoveFirst()
            For x = 1 To myRs.RecordCount
                If Not (myRs.Fields("pPERIODSTART").Value Is DBNull.Value) Then
                    If myRs.Fields("pYEAR").Value = myPeriodYear And myRs.Fields("pPERIODNO").Value = 1 Then
                        myPeriodOneStartDate = myRs.Fields("pPERIODSTART").Value
                    End If
                End If
                myRs.MoveNext()

            Next x

        End If
        myRs.Close()

    End Sub

    ''' <summary>
    ''' Returns the start of the From period and the end of the To period for the chosen year, plus
    ''' the same two bounds for the prior year. Each date is kept as the first ten characters of the
    ''' field's text. If any lookup fails, the Catch leaves that field and the ones after it as
    ''' Nothing.
    ''' </summary>
    Private Function GetDates(ByVal myYear As String, ByVal myPeriodFrom As String, ByVal myPeriodTo As String) As mDates

        Dim SQL, mLy As String
        Dim myRs As Recordset

        SQL = "Select * from s3ACCOUNTPERIODS where pYear='" & Replace(myYear, "'", "''") & "' and pPeriodNo=" & Val(myPeriodFrom)

        ' The prior-year label is made by subtracting 1 from characters 1 to 4 and from characters
        ' 6 to 9. For a label shaped N/M, this gives N-1/M-1, with no quote doubling.
        mLy = Trim(Str(Val(Mid(myYear, 1, 4)) - 1)) & "/" & Trim(Str(Val(Mid(myYear, 6, 4)) - 1))
        Dim a1 As String = "Select * from s3ACCOUNTPERIODS where pYear='" & mLy & "' and pPeriodNo=" & Val(myPeriodFrom)
        myRs = New Recordset
        myRs.ActiveConnection = myDad.myConnection

        Try
            myRs.Open(SQL)
            myRs.MoveFirst()

            GetDates.mStart = Mid(myRs.Fields("pPeriodStart").Value.ToString, 1, 10)
            myRs.Close()
            SQL = "Select * from s3ACCOUNTPERIODS where pYear='" & Replace(myYear, "'", "''") & "' and pPeriodNo=" & Val(myPeriodTo)
            myRs.Open(SQL)
            myRs.MoveFirst()
            GetDates.mEnd = Mid(myRs.Fields("pPeriodend").Value.ToString, 1, 10)
            myRs.Close()

            myRs.Open(a1)
            myRs.MoveFirst()
            GetDates.mStartLy = Mid(myRs.Fields("pPeriodStart").Value.ToString, 1, 10)
            myRs.Close()
            a1 = "Select * from s3ACCOUNTPERIODS where pYear='" & mLy & "' and pPeriodNo=" & Val(myPeriodTo)
            myRs.Open(a1)
            myRs.MoveFirst()
            GetDates.mEndLy = Mid(myRs.Fields("pPeriodEnd").Value.ToString, 1, 10)
            myRs.Close()
        Catch ex As Exception

        End Try

        Return GetDates

    End Function

    ''' <summary>
    ''' Holds period bounds as date text: mStart and mEnd for the chosen year, and the Ly pair for
    ''' the year before.
    ''' </summary>
    Friend Structure mDates
        Dim mStart As String
        Dim mEnd As String
        Dim mStartLy As String
        Dim mEndLy As String
    End Structure

    ''' <summary>
    ''' Centres the map on Home's coordinates and resets zoom to 100, so it must run after the
    ''' connection on myDad is available.
    ''' </summary>
    Private Sub CenterMap()
        Dim vpCenter As MapPoint
        vpCenter = Nothing

        vpCenter = Home()

        mpUK.CenterView(vpCenter)
        mpUK.Viewport.Zoom = 100

    End Sub


    ''' <summary>
    ''' The call order matters. Period state must exist before the pickers are filled, the pickers
    ''' and the outlet list must be filled before RefreshMap and UpdatePostCodes read them, and the
    ''' map is centred before markers are drawn.
    ''' </summary>
    Public Sub FrmStart()
        'Check what the date is in order to determine what the current period is.
        CalcPeriodNo()

        getPeriods()
        getYears()
        getOutlets()

        CenterMap()
        RefreshMap()
        UpdatePostCodes()

    End Sub

    ''' <summary>
    ''' Clears the bGeograph flag on myMum and removes this screen's entry via DelUserScreen, using
    ''' the form's Tag. Failures here are ignored so closing is never blocked.
    ''' </summary>
    Private Sub frmMapAnal_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            myMum.bGeograph = False
            DelUserScreen(Me.Tag, myDad, 0)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmBlank_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Skin(Me)
    End Sub

    ''' <summary>
    ''' Refreshes only the tab on view: the map on TabPage1, the postcode tree on TabPage2.
    ''' </summary>
    Private Sub btRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRefresh.Click
        Me.Cursor = Cursors.WaitCursor

        If TabControl1.SelectedTab Is TabPage1 Then
            RefreshMap()
        End If
        If TabControl1.SelectedTab Is TabPage2 Then
            UpdatePostCodes()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the town of the first s3UKPOST row whose postcode starts with pcode, using a
    ''' parameterised LIKE with a trailing %. If nothing matches, ExecuteScalar gives Nothing and
    ''' the town shows as blank in the tree.
    ''' </summary>
    Private Function GetTOWN(ByVal pcode As String) As String

        Dim myString As String = ""

        Dim OleDbComm As New OleDb.OleDbCommand
        OleDbComm.Connection = myDad.myOleConnection
        OleDbComm.CommandText = "SELECT TOP 1 TWN FROM s3UKPOST where PCD like ?"
        OleDbComm.Parameters.AddWithValue("@pcode", pcode & "%")

        myString = OleDbComm.ExecuteScalar

        Return myString

    End Function

    ''' <summary>
    ''' Rebuilds the postcode tree: one top-level node per postcode prefix, with a child per outlet
    ''' showing its order count. Each top node's text gets the town and the summed total once the
    ''' prefix's rows are done.
    ''' </summary>
    Private Sub UpdatePostCodes()
        Cursor.Current = Cursors.WaitCursor
        Dim Log As String
        Dim myPeriod As mDates = GetDates(cbYear.Text, cbPeriodFrom.Text, cbPeriodTo.Text)

        Dim myRs As Recordset
        Dim SQL As String
        Dim myValue As String = ""

        ' Chooses how much of the postcode forms the group key. For a postcode written as AB12
        ' 3CD, rbA gives "AB", rbD gives "AB12 " (the space is at position 5), and rbS gives "AB12
        ' 3". If no option is ticked, myValue stays empty, the SQL is invalid, and the Catch
        ' leaves the tree unchanged.
        If rbA.Checked Then myValue = "2"
        If rbD.Checked Then myValue = "CHARINDEX(' ',POSTCODE)"
        If rbS.Checked Then myValue = "CHARINDEX(' ',POSTCODE)+1"

        Try
            SQL = "SELECT   CASE SUBSTRING(POSTCODE,1," & myValue & ") " & _
                            "WHEN '' THEN 'XX99 9XX' ELSE  " & _
                            "SUBSTRING(POSTCODE,1," & myValue & ") END as PCODE, " & _
                            "s3SALESOUTLETS.NAME, COUNT(s3ORDERS.SYSID) AS sCOUNT " & _
                  "FROM         s3ORDERS " & _
                            "INNER JOIN s3CUSTOMERADDRESSES ON s3ORDERS.DELADDID = s3CUSTOMERADDRESSES.SYSID " & _
                            "INNER JOIN s3SALESOUTLETS ON s3ORDERS.SALESOUTLET = s3SALESOUTLETS.SYSID " & _
                  "WHERE s3ORDERS.ORDDATE>='" & Format(CDate(myPeriod.mStart), "MM/dd/yyyy") & "' and s3ORDERS.ORDDATE<='" & Format(CDate(myPeriod.mEnd), "MM/dd/yyyy") & "' " & _
                  "GROUP BY SUBSTRING(POSTCODE,1," & myValue & "), s3SALESOUTLETS.NAME " & _
                  "ORDER BY PCODE ASC ,sCOUNT DESC"

            myRs = New Recordset

            myRs.ActiveConnection = myDad.myConnection
            myRs.Open(SQL)
            tvPostCode.Nodes.Clear()
            myRs.MoveFirst()
            Dim myPCode As String = ""
            Dim myArea As String = ""
            Dim myColour As System.Drawing.Color = Color.White
            Dim i, j As Short
            i = 0 : j = 0
            Dim myTotOrders As Short = 0
            While Not myRs.EOF
                ' The background cycles through three blues each time the first two characters
                ' change, so neighbouring postal areas are told apart even when rbD or rbS split
                ' them finer.
                If Not (Mid(myRs.Fields("PCODE").Value.ToString, 1, 2) = myArea) Then
                    myArea = Mid(myRs.Fields("PCODE").Value.ToString, 1, 2)
                    i = i + 1
                    If i > 3 Then i = 1
                    If i = 1 Then myColour = System.Drawing.Color.LightBlue
                    If i = 2 Then myColour = System.Drawing.Color.LightSteelBlue
                    If i = 3 Then myColour = System.Drawing.Color.LightSkyBlue
                End If
                ' A new PCODE closes the previous node. Its text gets the town and total, and is
                ' then padded with spaces toward 50 characters so the labels line up.
                If Not (myRs.Fields("PCODE").Value.ToString = myPCode) Then
                    If Not (myPCode = "") Then
                        Log = tvPostCode.Nodes(myPCode).Text & " : " & GetTOWN(myPCode) & " : " & myTotOrders.ToString
                        ' Math.Max keeps the pad length at zero or more when the label is already
                        ' 50 characters or longer.
                        Log = Log & Mid("                                                        ", 1, Math.Max(0, 50 - Log.Length))
                        tvPostCode.Nodes(myPCode).Text = Log
                        myTotOrders = 0
                    End If

                    ' myTotOrders is a Short, so a prefix with more than 32767 orders overflows.
                    ' The Catch then stops the build, leaving the tree partly filled.
                    myTotOrders = myTotOrders + myRs.Fields("sCOUNT").Value

                    myPCode = myRs.Fields("PCODE").Value.ToString
                    ' Nodes are keyed by the PCODE text, and that key is how later rows and the
                    ' closing step find the node.
                    tvPostCode.Nodes.Add(myPCode, myPCode)
                    tvPostCode.Nodes(myPCode).BackColor = myColour
                    tvPostCode.Nodes(myPCode).Nodes.Add(myRs.Fields("NAME").Value.ToString & " : " & myRs.Fields("sCOUNT").Value.ToString)
                Else
                    tvPostCode.Nodes(myPCode).Nodes.Add(myRs.Fields("NAME").Value.ToString & " : " & myRs.Fields("sCOUNT").Value.ToString)
                    myTotOrders = myTotOrders + myRs.Fields("sCOUNT").Value
                End If
                myRs.MoveNext()
            End While
            ' The last prefix has no following row to close it, so its town and total are added
            ' here, without padding.
            If Not (myPCode = "") Then tvPostCode.Nodes(myPCode).Text &= " : " & GetTOWN(myPCode) & " : " & myTotOrders.ToString

        Catch ex As Exception

        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Wired to Click on all three grouping options, so the tree regroups as soon as one is chosen.
    ''' </summary>
    Private Sub rbA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbA.Click, rbD.Click, rbS.Click
        UpdatePostCodes()
    End Sub

    ''' <summary>
    ''' Shows help for the hovered control, titled by its Text, or "Help" when the Text is blank or
    ''' can't be read through late binding.
    ''' </summary>
    Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim myString As String
        Try
            myString = sender.text
        Catch ex As Exception
            myString = "Help"
        End Try
        If myString = "" Then myString = "Help"
        ShowHelp(Me.Name, sender.Name, myDad, myString, Nothing)

    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first and attaches DoHelp to MouseHover on every control,
    ''' including containers and their children.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As Control)

        Dim aCont As Control
        For Each aCont In ParentCont.Controls
            If aCont.Controls.Count > 0 Then
                ItterateControls(aCont)
            End If
            Try
                AddHandler aCont.MouseHover, AddressOf DoHelp
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Runs on Load alongside frmBlank_Activated, so each control gets its hover handler once per
    ''' form load.
    ''' </summary>
    Private Sub frmGen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ItterateControls(Me)
    End Sub
End Class
