Imports Dundas.Maps.WinControl

''' <summary>The sales map (frmMapAnal), opened from the main window's navigation bar.</summary>
Public Class MapAnalTests
    ''' <summary>
    ''' The year runs from April, so in month 4 or later of year Y this is "Y/Y+1", and in months 1
    ''' to 3 it is "Y-1/Y"; it must match the pyear written into s3accountperiods.
    ''' </summary>
    Private ReadOnly myYear As String = If(Today.Month >= 4, Today.Year & "/" & (Today.Year + 1), (Today.Year - 1) & "/" & Today.Year)

    ''' <summary>
    ''' Two periods (1 ended before today, 2 holds today), outlets North (AB12 3CD) and West (BS1 4DJ),
    ''' a Builder's kitchen order from North to AB12 4EF and a Studio's bedroom order from West to
    ''' BS1 4DJ in period 2, and an old kitchen order to CF72 8LF in period 1.
    ''' </summary>
    Private Sub MakeRows()
        Db.EnsureUser()
        ' to_regclass gives NULL when s3ukpost does not exist; the database is then rebuilt so
        ' that every DELETE below finds its table.
        If Db.Scalar("SELECT to_regclass('s3ukpost')::text") Is DBNull.Value Then Db.DropDatabase() : Db.EnsureUser()
        ' Every table the map reads is emptied, so rows left by other tests cannot add symbols,
        ' tree nodes or list items.
        For Each t As String In {"s3accountperiods", "s3ukpost", "s3salesoutlets", "s3salesoutletsaddresses", "s3orders", "s3ordertype", "s3ordertypelevel1", "s3customeraddresses", "s3customer", "s3customertypes"}
            Db.Exec("DELETE FROM " & t)
        Next
        ' Period 1 runs from today-60 to today-31 and period 2 from today-30 to today+10, so today
        ' falls in period 2 and an order dated today-45 falls in period 1.
        Db.Exec("INSERT INTO s3accountperiods (sysid, pyear, pperiodno, pperiodstart, pperiodend) VALUES (1, @p0, 1, @p1, @p2), (2, @p0, 2, @p3, @p4)", myYear, Today.AddDays(-60), Today.AddDays(-31), Today.AddDays(-30), Today.AddDays(10))
        ' lng becomes a symbol's X and lat its Y, as Plotted and Seen read them.
        Db.Exec("INSERT INTO s3ukpost (pcd, lng, lat, twn) VALUES ('CF72 8LF', -3.4, 51.5, 'Pontyclun'), ('AB12 3CD', -2.1, 57.1, 'Aberdeen'), ('AB12 4EF', -2.2, 57.0, 'Aberdeen'), ('BS1 4DJ', -2.6, 51.45, 'Bristol')")
        Db.Exec("INSERT INTO s3salesoutlets (sysid, name) VALUES (1, 'North'), (2, 'West')")
        Db.Exec("INSERT INTO s3salesoutletsaddresses (sysid, customerid, postcode, physical) VALUES (1, 1, 'AB12 3CD', true), (2, 2, 'BS1 4DJ', true)")
        Db.Exec("INSERT INTO s3ordertypelevel1 (sysid, ldesc) VALUES (1, 'KITCHEN'), (2, 'BEDROOM'), (3, 'BATHROOM')")
        Db.Exec("INSERT INTO s3customertypes (sysid, description) VALUES (1, 'Builder'), (2, 'Studio')")
        Db.Exec("INSERT INTO s3customer (sysid, type) VALUES (1, 1), (2, 2)")
        Db.Exec("INSERT INTO s3customeraddresses (sysid, postcode) VALUES (1, 'AB12 4EF'), (2, 'BS1 4DJ'), (3, 'CF72 8LF')")
        ' Order 1 is North's and goes to address 1 (AB12 4EF) for customer 1 (Builder); order 2 is
        ' West's and goes to address 2 for customer 2 (Studio); order 3 is West's, goes to address
        ' 3 and is dated today-45.
        Db.Exec("INSERT INTO s3orders (sysid, salesoutlet, deladdid, custid, orddate) VALUES (1, 1, 1, 1, @p0), (2, 2, 2, 2, @p0), (3, 2, 3, 1, @p1)", Today, Today.AddDays(-45))
        ' slevel1 1 is KITCHEN for orders 1 and 3 and 2 is BEDROOM for order 2; cbK filters on
        ' this.
        Db.Exec("INSERT INTO s3ordertype (sysid, sordid, slevel1) VALUES (1, 1, 1), (2, 2, 2), (3, 3, 1)")
    End Sub

    ''' <summary>Opens the screen through its navigation item.</summary>
    Private Function OpenMap(ByVal myMain As frmBellerophon) As frmMapAnal
        ' The main window at the display's corner, so that the whole map is on the screen.
        myMain.Location = Point.Empty
        ' The navigation item is found by its caption and its Tag is passed as the screen name, so
        ' the test uses the same route as a click on the bar; First throws if the caption is
        ' missing.
        Dim myItem = myMain.nbcMain.Controls.OfType(Of DevExpress.XtraNavBar.NavBarItem).First(Function(i) i.Caption = "Sales Map")
        myMain.OpenScreen(myItem.Tag)
        UI.Pump()
        ' Single fails if the screen was not opened or was opened twice.
        Return myMain.PanelControl1.Controls.OfType(Of frmMapAnal).Single
    End Function

    ''' <summary>The map's symbols as "postcode's X,Y:colour:style:text", sorted.</summary>
    Private Function Plotted(ByVal f As frmMapAnal) As String
        ' Sorting the joined strings makes the result independent of the order the map stores
        ' symbols in; order diamonds carry empty text and outlet circles carry the outlet's name.
        Return String.Join("|", f.mpUK.Symbols.Select(Function(s) s.X & "," & s.Y & ":" & s.Color.Name & ":" & s.MarkerStyle.ToString & ":" & s.Text).OrderBy(Function(s) s))
    End Function

    ''' <summary>The colour the map shows on the screen at this longitude and latitude (dX, dY are offsets in pixels).</summary>
    Private Function Seen(ByVal f As frmMapAnal, ByVal dLng As Double, ByVal dLat As Double, Optional ByVal dX As Integer = 0, Optional ByVal dY As Integer = 0) As Color
        ' ToScreen turns a longitude and latitude into pixel coordinates on the map control.
        Dim p As PointF = f.mpUK.ToScreen(dLng, dLat)
        ' The pixel is read from a capture of the control as it appears on screen, after CInt
        ' rounds the point to the nearest pixel, so the check covers what is drawn and not only
        ' the symbol properties.
        Return UI.OnScreen(f.mpUK).GetPixel(CInt(p.X) + dX, CInt(p.Y) + dY)
    End Function

    <Fact>
    Public Sub OpenShowsTodaysPeriodOutletsAndCentresTheMap()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmMapAnal = OpenMap(myMain)
        ' bGeograph marks the map screen as open in the main window; the last test shows that
        ' closing clears it.
        Assert.True(myMain.bGeograph)
        Assert.Equal(myYear, f.cbYear.Text)
        ' Both period boxes start on period 2 because its range holds today, and the year box
        ' shows myYear.
        Assert.Equal("2", f.cbPeriodFrom.Text)
        Assert.Equal("2", f.cbPeriodTo.Text)
        Assert.Equal(New String() {"1", "2"}, f.cbPeriodFrom.Items.Cast(Of String).ToArray)
        ' Each outlet item keeps its name in SubItems(1) and its colour in SubItems(0).Tag; North
        ' gets red and West orange, and both start checked.
        Assert.Equal("North:True:Red|West:True:Orange", String.Join("|", f.lvSalesOutlets.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text & ":" & i.Checked & ":" & CType(i.SubItems(0).Tag, Color).Name)))
        ' The map starts centred on CF72 8LF's coordinates (-3.4, 51.5) at zoom 100.
        Assert.Equal(-3.4, f.mpUK.Center.X)
        Assert.Equal(51.5, f.mpUK.Center.Y)
        Assert.Equal(100.0, f.mpUK.Viewport.Zoom)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub OrdersColouredByCustomerTypeWithLegend()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmMapAnal = OpenMap(myMain)
        f.cbAll.Checked = False
        f.btRefresh.PerformClick()
        ' Period 2 only: the old order to CF72 8LF stays off the map.
        Assert.Equal("-2.2,57:Yellow:Diamond:|-2.6,51.45:Blue:Diamond:", Plotted(f))
        Dim myLegend As Legend = f.mpUK.Legends.Single
        Assert.Equal("Customer Types", myLegend.Title)
        ' The legend lists five types in a fixed order, including Retail, Distributor and Other,
        ' which have no rows in s3customertypes, so its items do not come from the rows present.
        Assert.Equal("Retail:Red|Builder:Yellow|Distributor:Green|Studio:Blue|Other:Gray", String.Join("|", myLegend.Items.Select(Function(i) i.Text & ":" & i.Color.Name)))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub OrdersColouredByOutletForTheCheckedOutletsAndTypes()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmMapAnal = OpenMap(myMain)
        f.cbAll.Checked = False
        ' rbOut colours each order by its outlet's list colour (North red, West orange), and no
        ' legend is built in this mode.
        f.rbOut.Checked = True
        f.btRefresh.PerformClick()
        Assert.Equal("-2.2,57:Red:Diamond:|-2.6,51.45:Orange:Diamond:", Plotted(f))
        Assert.Empty(f.mpUK.Legends)
        ' From period 1: only the old order, a kitchen one from West.
        f.cbPeriodFrom.Text = "1"
        f.btRefresh.PerformClick()
        ' Widening the range to periods 1 to 2 adds order 3 at CF72 8LF, orange because West
        ' placed it.
        Assert.Equal("-2.2,57:Red:Diamond:|-2.6,51.45:Orange:Diamond:|-3.4,51.5:Orange:Diamond:", Plotted(f))
        ' The pixel at that point must be the symbol's own orange, which shows the diamond is
        ' drawn there.
        Assert.Equal(Color.Orange.ToArgb, Seen(f, -3.4, 51.5).ToArgb)
        ' With cbK off, orders 1 and 3 (both slevel1 1) drop out, leaving only the bedroom order
        ' 2.
        f.cbK.Checked = False
        f.btRefresh.PerformClick()
        Assert.Equal("-2.6,51.45:Orange:Diamond:", Plotted(f))
        f.cbK.Checked = True
        ' Unchecking West (Items(1)) removes its orders 2 and 3, leaving North's order 1.
        f.lvSalesOutlets.Items(1).Checked = False
        f.btRefresh.PerformClick()
        Assert.Equal("-2.2,57:Red:Diamond:", Plotted(f))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ShowOutletsPlotsEveryPhysicalOutletWithItsRadius()
        MakeRows()
        Db.Exec("INSERT INTO s3salesoutlets (sysid, name) VALUES (3, 'Online')")
        ' Outlet 3's only address has physical false, so it is not plotted although its postcode
        ' has coordinates.
        Db.Exec("INSERT INTO s3salesoutletsaddresses (sysid, customerid, postcode, physical) VALUES (3, 3, 'CF72 8LF', false)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmMapAnal = OpenMap(myMain)
        f.cbOrders.Checked = False
        ' North is unchecked in the list yet still appears below, so this view plots the physical
        ' outlets without regard to the list's checks.
        f.lvSalesOutlets.Items(0).Checked = False
        f.btRefresh.PerformClick()
        ' Outlet circles carry the outlet's name, and West is green here though its list colour is
        ' orange.
        Assert.Equal("-2.1,57.1:Red:Circle:North|-2.6,51.45:Green:Circle:West", Plotted(f))
        Assert.Equal(Color.Red.ToArgb, Seen(f, -2.1, 57.1).ToArgb)
        ' The radius (in degrees) is a line from the outlet to a point 1 north and 1 east of it.
        f.cbRad.Checked = True
        f.tbRadius.Text = "1"
        f.btRefresh.PerformClick()
        ' (-1.9, 57.3) is 0.2 east and 0.2 north of North, so it lies on the radius line toward
        ' (-1.1, 58.1); columns -1, 0 and 1 are tried because a one-pixel-wide line may not land
        ' on the rounded pixel.
        Assert.Contains(Color.White.ToArgb, {-1, 0, 1}.Select(Function(d) Seen(f, -1.9, 57.3, d).ToArgb))
        f.cbAll.Checked = False
        f.btRefresh.PerformClick()
        ' Once cbAll is unchecked, North's location no longer shows the red circle.
        Assert.NotEqual(Color.Red.ToArgb, Seen(f, -2.1, 57.1).ToArgb)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub PostcodeTreeCountsOrdersByAreaDistrictAndOutlet()
        MakeRows()
        ' Address 4 is in district AB12 and address 5 is in AB7, which has no s3ukpost row and so
        ' no town.
        Db.Exec("INSERT INTO s3customeraddresses (sysid, postcode) VALUES (4, 'AB12 3CD'), (5, 'AB7 1XY')")
        ' Orders 4 (North) and 5 (West) go to address 4 and order 6 (West) goes to address 5, all
        ' dated today, so all are inside period 2.
        Db.Exec("INSERT INTO s3orders (sysid, salesoutlet, deladdid, custid, orddate) VALUES (4, 1, 4, 1, @p0), (5, 2, 4, 1, @p0), (6, 2, 5, 1, @p0)", Today)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmMapAnal = OpenMap(myMain)
        ' Each top node is rendered as its trimmed text followed by its children's texts in
        ' brackets, so one string shows both levels.
        Dim Tree = Function() String.Join("|", f.tvPostCode.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text.TrimEnd & "[" & String.Join(",", n.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text)) & "]"))
        ' By district, AB12 holds orders 1, 4 and 5 (North 2, West 1), AB7 holds order 6 with a
        ' blank town, and BS1 holds order 2; order 3 from period 1 is left out.
        Assert.Equal("AB12  : Aberdeen : 3[North : 2,West : 1]|AB7  :  : 1[West : 1]|BS1  : Bristol : 1[West : 1]", Tree())
        f.TabControl1.SelectedTab = f.TabPage2
        f.rbA.PerformClick()
        ' rbA groups by the letters of the postcode area, so AB joins AB12's 3 orders and AB7's 1
        ' to make 4 (North 2, West 2).
        Assert.Equal("AB : Aberdeen : 4[North : 2,West : 2]|BS : Bristol : 1[West : 1]", Tree())
        ' A chosen period with no row leaves the tree as it was.
        Db.Exec("DELETE FROM s3accountperiods WHERE pperiodno = 2")
        f.rbD.PerformClick()
        Assert.Equal("AB : Aberdeen : 4[North : 2,West : 2]|BS : Bristol : 1[West : 1]", Tree())
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub HoverHelpRefreshAndCloseClearTheFlag()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmMapAnal = OpenMap(myMain)
        ' OnMouseHover is protected, so it is called through reflection; the help text appears as
        ' the first control of the main window's message panel.
        GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.btRefresh, {EventArgs.Empty})
        Assert.Equal("Refresh View", myMain.MyTopMenu1.pMessages.Controls(0).Text)
        ' Refresh rebuilds only the visible tab: the tree keeps its rows while the map is shown.
        Db.Exec("DELETE FROM s3orders")
        f.btRefresh.PerformClick()
        ' Only diamonds are counted, because outlet circles come from s3salesoutletsaddresses and
        ' are still on the map.
        Assert.Equal(0, f.mpUK.Symbols.Where(Function(s) s.MarkerStyle = MarkerStyle.Diamond).Count)
        ' The two nodes are AB12 and BS1, built when the screen opened.
        Assert.Equal(2, f.tvPostCode.Nodes.Count)
        f.TabControl1.SelectedTab = f.TabPage2
        f.btRefresh.PerformClick()
        Assert.Equal(0, f.tvPostCode.Nodes.Count)
        ' Opening the map again reuses the open instance rather than adding a second one.
        myMain.OpenScreen("frmMapAnal")
        Assert.Same(f, myMain.PanelControl1.Controls.OfType(Of frmMapAnal).Single)
        f.Close()
        UI.Pump()
        Assert.True(f.IsDisposed)
        ' Closing the screen clears bGeograph in the main window.
        Assert.False(myMain.bGeograph)
        UI.CloseMain(myMain)
    End Sub
End Class
