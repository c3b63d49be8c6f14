''' <summary>The machine processing lists screen (frmMachineProcessList), worked from the main window.</summary>
Public Class MachineProcessListTests

    ''' <summary>
    ''' Counts the days since Monday as (DayOfWeek + 6) Mod 7. Monday (1) gives 0 and Sunday (0)
    ''' gives 6, so on a Wednesday (3) it subtracts 2. As a Shared ReadOnly field it is worked out
    ''' once, when the class is first used, and every week assertion compares against it.
    ''' </summary>
    Private Shared ReadOnly Monday As Date = Today.AddDays(-((CInt(Today.DayOfWeek) + 6) Mod 7))

    ''' <summary>
    ''' Two machine groups (Panels, the default, with saws 10 and 11), six colours planned on saw 10
    ''' for Monday, a cabinet (100) made of a side (201, 3 in stock) and a shelf (202, none held),
    ''' and three live Normal kitchen orders of the cabinet: 501 (2 red) and 502 (1 white) due this
    ''' week, 503 (1 red) due in the fourth week, past the three weeks the list pulls.
    ''' </summary>
    Private Shared Sub NewData()
        Db.EnsureUser()
        ' Every test calls NewData first. Emptying these tables keeps saw rows, batches or
        ' security grants left by an earlier test from changing the counts asserted later.
        For Each sTable As String In {"agmachinegroups", "agmachines", "agmachinedowntime", "agmachineproducttypes", "agmachineparttypes", "s3cutplan", "s3colours", "s3materialtype",
                                      "s3sawlist", "s3stockstructure", "s3stockdescription", "s3stocktypes", "s3orderbom", "s3orderbatch", "s3ordermissing", "s3orderinfo", "s3orderdetail",
                                      "s3ranges", "s3stockcolours", "s3stocklevels", "s3billofmaterials", "s3orders", "s3ordertype", "s3ordertypelevel1", "s3customer", "s3securitybuttons", "s3securityforms", "s3securityaccess"}
            Db.Exec("DELETE FROM " & sTable)
        Next
        ' Resetting the seed makes the next send land in batch 1001 with sequence 1002, the
        ' numbers the send and missing-parts tests expect.
        Db.Exec("UPDATE s3seeds SET nextbatch = 1000")
        ' The third value marks the group the screen opens on. Panels has it, so saws 10 and 11
        ' fill the send list, and the Edger only appears once Edging is picked.
        Db.Exec("INSERT INTO agmachinegroups VALUES (1, 'Panels', true, 'Colour'), (2, 'Edging', false, 'Colour')")
        Db.Exec("INSERT INTO agmachines VALUES (10, 'Saw A', 1), (11, 'Saw B', 1), (12, 'Edger', 2)")
        ' The last value is the colour as an ARGB integer. The day-2 check compares the White
        ' row's shade with Color.White.ToArgb.
        Db.Exec("INSERT INTO s3colours VALUES (1, 'RED', 'Red', -65536), (2, 'WHITE', 'White', -1), (3, 'OAK', 'Oak', -7650029), (4, 'GREY', 'Grey', -8355712), (5, 'BLACK', 'Black', -16777216), (6, 'BLUE', 'Blue', -16776961)")
        ' Columns are saw, day, slot, colour and share. Saw 10's six Monday slots add to
        ' 20+20+15+15+10+20 = 100, the plan total shown. Day 2 holds only White at 100, and saw
        ' 11's Monday holds only Oak at 50.
        Db.Exec("INSERT INTO s3cutplan VALUES (10, 1, 1, 1, 20), (10, 1, 2, 2, 20), (10, 1, 3, 3, 15), (10, 1, 4, 4, 15), (10, 1, 5, 5, 10), (10, 1, 6, 6, 20), (10, 2, 1, 2, 100), (11, 1, 1, 3, 50)")
        Db.Exec("INSERT INTO s3materialtype VALUES (1, 'MFC'), (2, 'MDF')")
        Db.Exec("INSERT INTO s3stocktypes VALUES (1, 'CAB', 'Cabinets'), (2, 'PNL', 'Panels')")
        Db.Exec("INSERT INTO agmachineproducttypes VALUES ('CAB', 10), ('PNL', 11)")
        Db.Exec("INSERT INTO agmachineparttypes VALUES ('PNL', 10)")
        Db.Exec("INSERT INTO s3stockdescription VALUES (100, 'CAB600', 1, true), (201, 'SIDE720', 2, true), (202, 'SHELF560', 2, true)")
        ' Sizes are in millimetres, with material 1 (MFC). Divided by a million, a side is 720 x
        ' 560 = 0.4032 and a shelf 560 x 500 = 0.28, the figures behind the colour volume boxes.
        Db.Exec("INSERT INTO s3stockstructure VALUES (201, 720, 560, 18, 1), (202, 560, 500, 18, 1)")
        Db.Exec("INSERT INTO s3billofmaterials (bstockid, bchild) VALUES (100, 201), (100, 202)")
        ' The first value is the stock-colour id that s3stocklevels keys on. Ids 1 and 2 are the
        ' side and the shelf in red, and ids 3 and 4 the same parts in white.
        Db.Exec("INSERT INTO s3stockcolours VALUES (1, 1, 201), (2, 1, 202), (3, 2, 201), (4, 2, 202)")
        ' Only the red side (stock-colour 1) holds stock. Exploding a red cabinet can therefore
        ' allocate sides from stock, while every shelf, and every white part, has to be made.
        Db.Exec("INSERT INTO s3stocklevels VALUES (201, 1, 10, 3, 0, 0), (202, 2, 0, 0, 0, 0), (201, 3, 0, 0, 0, 0), (202, 4, 0, 0, 0, 0)")
        Db.Exec("INSERT INTO s3ranges VALUES (1, 'Classic')")
        Db.Exec("INSERT INTO s3ordertypelevel1 VALUES (1, 'KITCHEN'), (2, 'BEDROOM')")
        Db.Exec("INSERT INTO s3customer (sysid, name) VALUES (7, 'Smith Kitchens')")
        ' Each array holds the order id, colour, cabinet quantity and the number of days after
        ' Monday that the order is due.
        For Each myOrder As Object() In {New Object() {501, 1, 2, 3}, New Object() {502, 2, 1, 3}, New Object() {503, 1, 1, 24}}
            ' Progress starts at 50. Exploding moves it to 60 and sets ordcut, and removing the
            ' order puts both back.
            Db.Exec("INSERT INTO s3orders (sysid, custid, legacyno, ordstatus, ordprogress) VALUES (@p0, 7, 'L' || @p0, 1, 50)", myOrder(0))
            Db.Exec("INSERT INTO s3ordertype (sysid, sordid, slevel1, slevel3) VALUES (@p0, @p0, 1, 1)", myOrder(0))
            ' The second column is the due date the week filter reads. 503's Monday+24 falls just
            ' outside the three weeks counted from this Monday.
            Db.Exec("INSERT INTO s3orderinfo VALUES (@p0, @p1)", myOrder(0), Monday.AddDays(myOrder(3)))
            ' Each order has one detail line: cabinet 100 in the order's colour at its quantity.
            Db.Exec("INSERT INTO s3orderdetail VALUES (@p0, 100, @p1, @p2, 1, 0, 0, false)", myOrder(0), myOrder(1), myOrder(2))
        Next
    End Sub

    ''' <summary>The parts of 501 and 502 waiting in the batch, as an explode leaves them.</summary>
    Private Shared Sub AddBom()
        ' Columns are order, colour, part, quantity and range, the order the explode test reads
        ' them back in. Red 501 needs two sides and two shelves; white 502 needs one side.
        Db.Exec("INSERT INTO s3orderbom VALUES (501, 1, 201, 2, 1), (501, 1, 202, 2, 1), (502, 2, 201, 1, 1)")
    End Sub

    ''' <summary>
    ''' Opening goes through the main window and pumps messages so the screen is built and parented.
    ''' It is then found among PanelControl1's children; if it isn't hosted there, Nothing comes
    ''' back and the caller's first use throws.
    ''' </summary>
    Private Shared Function OpenScreen(ByVal myMain As frmBellerophon) As frmMachineProcessList
        myMain.OpenScreen("frmMachineProcessList")
        UI.Pump()
        For Each myControl As Control In myMain.PanelControl1.Controls
            If TypeOf myControl Is frmMachineProcessList Then Return myControl
        Next
        Return Nothing
    End Function

    ''' <summary>The values of one column of a view, in row order or sorted, joined by "|".</summary>
    Private Shared Function ColumnText(ByVal myView As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal sField As String, Optional ByVal bSort As Boolean = False) As String
        Dim myValues As New List(Of String)
        For i As Integer = 0 To myView.RowCount - 1
            myValues.Add(FixNull(myView.GetRowCellValue(i, sField)))
        Next
        If bSort Then myValues.Sort()
        Return String.Join("|", myValues)
    End Function

    ''' <summary>
    ''' Matches on cell text, so an integer 501 finds "501". Returns -1 when no row matches.
    ''' </summary>
    Private Shared Function RowOf(ByVal myView As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal sField As String, ByVal myValue As Object) As Integer
        For i As Integer = 0 To myView.RowCount - 1
            If FixNull(myView.GetRowCellValue(i, sField)) = myValue.ToString Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Raises a control's protected On(sEvent) as the user's mouse does.</summary>
    Private Shared Sub Raise(ByVal myControl As Control, ByVal sEvent As String, ByVal e As EventArgs)
        ' Looks the protected handler up on Control by name, so an override on the given control
        ' still runs through the virtual call. An unknown event name makes GetMethod return
        ' Nothing and Invoke throw. Pumping afterwards lets queued work from the handler finish
        ' before anything is asserted.
        GetType(Control).GetMethod("On" & sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myControl, New Object() {e})
        UI.Pump()
    End Sub

    ''' <summary>
    ''' The screen opens on the default group, its first saw and this week. The plan total 100 is
    ''' saw 10's Monday slots. Only 501 and 502 are due within three weeks, and the " Cabinets"
    ''' column, whose name starts with a space, shows 501's quantity of 2.
    ''' </summary>
    <Fact>
    Public Sub OpenShowsDefaultGroupMachinesThisWeekPlanAndDueOrders()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        Assert.True(myMain.bMyMachineProclist)
        Assert.Equal("Panels", myScreen.Groupcombo2.Text)
        Assert.Equal("Normal", myScreen.cbtype.Text)
        Assert.Equal("KITCHEN", myScreen.cbkbb.Text)
        Assert.Equal("MFC", myScreen.cbmattype.Text)
        Assert.Equal("Saw A", myScreen.planForSawDropDown.Text)
        Assert.Equal(2, myScreen.SawToSendDropDown.Properties.Items.Count)
        Assert.Equal(Monday.ToShortDateString, myScreen.tbweek.Text)
        Assert.Equal("Red", myScreen.tbmon1.Text)
        Assert.Equal("100", myScreen.tbplantot.Text)
        Assert.Equal("501|502", ColumnText(myScreen.GVorders, "Order No", True))
        Assert.Equal("2", myScreen.GVorders.GetRowCellValue(RowOf(myScreen.GVorders, "Order No", 501), " Cabinets").ToString)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub GroupWeekMachineAndDayChangeThePlanAndTheDueOrders()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        ' Index 1 is Edging, whose only machine is the Edger.
        myScreen.Groupcombo2.SelectedIndex = 1
        Assert.Equal("Routes for Edging", myScreen.LabelControl9.Text)
        Assert.Equal("Edger", myScreen.planForSawDropDown.Text)
        myScreen.Groupcombo2.SelectedIndex = 0
        ' A week forward moves the window to Monday+7 through Monday+27, which takes in 503, due
        ' on Monday+24.
        myScreen.btwcfwd.PerformClick()
        Assert.Equal(Monday.AddDays(7).ToShortDateString, myScreen.tbweek.Text)
        Assert.Equal("501|502|503", ColumnText(myScreen.GVorders, "Order No", True))
        myScreen.btwcback.PerformClick()
        myScreen.btwcback.PerformClick()
        Assert.Equal(Monday.AddDays(-7).ToShortDateString, myScreen.tbweek.Text)
        ' Clicking the week box returns it to this week's Monday.
        Raise(myScreen.tbweek, "Click", EventArgs.Empty)
        Assert.Equal(Monday.ToShortDateString, myScreen.tbweek.Text)
        ' Day 2 has one slot, White at 100. The second slot therefore reads Empty and its tick box
        ' can't be used, while the first is ticked.
        myScreen.cbday.SelectedIndex = 1
        Assert.Equal("White|Empty|100", myScreen.tbmon1.Text & "|" & myScreen.tbmon2.Text & "|" & myScreen.tbmon1perc.Text)
        Assert.Equal(Color.White.ToArgb, myScreen.tbmon1.BackColor.ToArgb)
        Assert.True(myScreen.cbi1.Checked)
        Assert.False(myScreen.cbi2.Enabled)
        myScreen.cbday.SelectedIndex = 0
        ' Index 1 is Saw B, whose Monday plan is Oak at 50 and nothing else.
        myScreen.planForSawDropDown.SelectedIndex = 1
        Assert.Equal("Oak|50|Empty", myScreen.tbmon1.Text & "|" & myScreen.tbmon1perc.Text & "|" & myScreen.tbmon2.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ListsShowPartsWithSlotTotalsOrdersBatchesAndMissingPartsAndRefreshUnlessHeld()
        NewData()
        AddBom()
        ' Row 1 (cutstatus 1, 3 red sides) counts towards the red totals; row 2 (cutstatus 3, 5
        ' sides) does not. Red is therefore 2 + 2 from the batch plus 3 = 7.
        Db.Exec("INSERT INTO s3sawlist (sysid, saw, colour, part, qty, cutstatus) VALUES (1, 10, 1, 201, 3, 1), (2, 10, 1, 201, 5, 3)")
        Db.Exec("INSERT INTO s3ordermissing VALUES (2, 202, 3)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        Assert.Equal("RED|RED|WHITE", ColumnText(myScreen.GVcutlist, "Colour"))
        Assert.Equal("SIDE720|SHELF560|SIDE720", ColumnText(myScreen.GVcutlist, "Part"))
        ' The 5 is the batch quantities 2 + 2 + 1. The saw-list rows are not included.
        Assert.Equal("Total Parts on List = 5", myScreen.label24.Text)
        Assert.Equal("7|1|0", myScreen.tbGT1.Text & "|" & myScreen.tbGT2.Text & "|" & myScreen.tbGT3.Text)
        ' Red volume is (2 + 3) x 0.4032 + 2 x 0.28 = 2.576, shown as 2.58. White is one side,
        ' 0.4032. The list size 8 is the 7 red parts plus 1 white.
        Assert.Equal("2.58|0.40|8", myScreen.tbcv1.Text & "|" & myScreen.tbcv2.Text & "|" & myScreen.tbTotalListSize.Text)
        Assert.Equal("RED|WHITE", ColumnText(myScreen.GVmatList, "Colour"))
        Assert.Equal("4|1", ColumnText(myScreen.GVmatList, "Parts"))
        Assert.Equal("501|502", ColumnText(myScreen.GVbatchOrders, "Order No", True))
        Assert.Equal("WHITE|SHELF560|3", ColumnText(myScreen.GVmissing, "Colour") & "|" & ColumnText(myScreen.GVmissing, "Code") & "|" & ColumnText(myScreen.GVmissing, "QTY"))
        ' Material MDF has none of these parts; hold keeps the list while the timer runs
        myScreen.cbmattype.SelectedIndex = 1
        ' None of the batch parts are MDF, so filtering on MDF leaves the list empty.
        Assert.Equal(0, myScreen.GVcutlist.RowCount)
        myScreen.cbmattype.SelectedIndex = 0
        ' Hold is ticked before the new shelves are added, so the timer must not reload the list
        ' while it stays ticked.
        myScreen.cbhold.Checked = True
        Db.Exec("INSERT INTO s3orderbom VALUES (501, 2, 202, 4, 1)")
        ' A short interval fits several ticks into the 400 ms pump.
        myScreen.Timer1.Interval = 100
        UI.Pump(400)
        Assert.Equal("Total Parts on List = 5", myScreen.label24.Text)
        myScreen.cbhold.Checked = False
        UI.Pump(400)
        ' 5 + the 4 new white shelves = 9.
        Assert.Equal("Total Parts on List = 9", myScreen.label24.Text)
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>
    ''' 501 needs 2 red sides and 2 red shelves. Sides come from the 3 in stock: 2 are allocated,
    ''' none go on order, and none stay to be cut. Shelves have no stock, so 2 are allocated, 2 go
    ''' on order, and a 2-shelf row stays in the batch.
    ''' </summary>
    <Fact>
    Public Sub ExplodeMakesTheShortPartsAllocatesStockAndBatchesTheOrder()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.GVorders.SelectRow(RowOf(myScreen.GVorders, "Order No", 501))
        UI.AnswerBox("OK")
        myScreen.btnExplodeOrders.PerformClick()
        UI.Pump()
        Dim myBom As DataTable = Db.Rows("SELECT orderid, colorid, partid, qty, rangeid FROM s3orderbom")
        Assert.Equal(1, myBom.Rows.Count)
        Assert.Equal("501|1|202|2|1", String.Join("|", myBom.Rows(0).ItemArray))
        Assert.Equal("2|0|2|2", String.Join("|", Db.Rows("SELECT (SELECT sallocated FROM s3stocklevels WHERE sstockid = 201 AND scolourid = 1), (SELECT sonorder FROM s3stocklevels WHERE sstockid = 201 AND scolourid = 1), (SELECT sallocated FROM s3stocklevels WHERE sstockid = 202 AND scolourid = 2), (SELECT sonorder FROM s3stocklevels WHERE sstockid = 202 AND scolourid = 2)").Rows(0).ItemArray))
        ' The exploded order moves to 60 and is marked cut, which leaves only 502 to explode.
        Assert.Equal("60|True", String.Join("|", Db.Rows("SELECT ordprogress, ordcut FROM s3orders WHERE sysid = 501").Rows(0).ItemArray))
        Assert.Equal("502", ColumnText(myScreen.GVorders, "Order No"))
        Assert.Equal("RED|SHELF560|2", ColumnText(myScreen.GVcutlist, "Colour") & "|" & ColumnText(myScreen.GVcutlist, "Part") & "|" & ColumnText(myScreen.GVcutlist, "QTY"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SendPutsTheListOnTheSawInOneBatchAndClearsTheParts()
        NewData()
        AddBom()
        ' 503, due past the weeks pulled, is not on the list and keeps its part.
        Db.Exec("INSERT INTO s3orderbom VALUES (503, 1, 201, 1, 1)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.tbsendtosaw.PerformClick()
        UI.Pump()
        Dim mySaw As DataTable = Db.Rows("SELECT saw, colour, part, material, qty, cutstatus, useradded, batchno, batchseq, missing, dateadded FROM s3sawlist ORDER BY colour, part")
        Assert.Equal(3, mySaw.Rows.Count)
        ' The first row is saw 10, red side, material MFC, quantity 2, cutstatus 1, useradded 1,
        ' batch 1001 with sequence 1002, not missing, and dated today.
        Assert.Equal("10|1|201|1|2|1|1|1001|1002|False|" & Today.ToString, String.Join("|", mySaw.Rows(0).ItemArray))
        Assert.Equal("1|202|2", mySaw.Rows(1)("colour") & "|" & mySaw.Rows(1)("part") & "|" & mySaw.Rows(1)("qty"))
        Assert.Equal("503", Db.Scalar("SELECT string_agg(orderid::text, ',') FROM s3orderbom"))
        ' Each batch row sent gives one row in s3orderbatch, all under 1001, so 501 with its two
        ' parts appears twice.
        Assert.Equal("501|1001|2|0;501|1001|2|0;502|1001|1|0", String.Join(";", Db.Rows("SELECT * FROM s3orderbatch ORDER BY orderid").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray))))
        Assert.Equal(0, myScreen.GVcutlist.RowCount)
        ' With the list orders cleared from the batch, the red total is the saw's 2 sides + 2
        ' shelves = 4.
        Assert.Equal("4", myScreen.tbGT1.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SendWithBatchAllBatchesEachOrder()
        NewData()
        AddBom()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.XtraTabControl1.SelectedTabPage = myScreen.XtraTabPage3
        ' YES answers the prompt that ticking Batch All raises.
        UI.AnswerBox("YES")
        UI.Click(myScreen.cbbatchall)
        myScreen.tbsendtosaw.PerformClick()
        UI.Pump()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM s3orderbom"))
        Assert.Equal("501,501,502", Db.Scalar("SELECT string_agg(orderid::text, ',' ORDER BY orderid) FROM s3orderbatch"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SendToAMachineThatIsDownIsRefused()
        NewData()
        AddBom()
        ' A downtime window on saw 10, the default send saw, spanning from an hour ago to an hour
        ' ahead.
        Db.Exec("INSERT INTO agmachinedowntime VALUES (10, @p0, @p1, 'Blade change', 'DOWN')", Now.AddHours(-1), Now.AddHours(1))
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        UI.Answered.Clear()
        UI.AnswerBox("Ok")
        myScreen.tbsendtosaw.PerformClick()
        UI.Pump()
        Assert.Equal("The machine is not active in the desired time frame, please send to another", String.Join("|", UI.Answered))
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM s3sawlist"))
        ' A refused send leaves no saw row and keeps all three batch rows.
        Assert.Equal(3L, Db.Scalar("SELECT COUNT(*) FROM s3orderbom"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub TickedMissingPartsAreSentToTheSawOrDeleted()
        NewData()
        ' Columns are colour, part and quantity: 3 white shelves and 4 red sides.
        Db.Exec("INSERT INTO s3ordermissing VALUES (2, 202, 3), (1, 201, 4)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.XtraTabControl1.SelectedTabPage = myScreen.XtraTabPage4
        Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = myScreen.GVmissing
        myView.FocusedColumn = myView.Columns("CHECK")
        ' Ticks only the white shelf row.
        myView.SetRowCellValue(RowOf(myView, "PARTID", 202), "CHECK", True)
        myScreen.btsendmissing.PerformClick()
        ' The shelf goes to the default saw as a missing row in batch 1001 with its quantity of 3.
        ' Sent rows leave the grid, so only the red side remains.
        Assert.Equal("10|2|202|1|3|True|1001", String.Join("|", Db.Rows("SELECT saw, colour, part, material, qty, missing, batchno FROM s3sawlist").Rows(0).ItemArray))
        Assert.Equal("201", ColumnText(myView, "PARTID"))
        myView.SetRowCellValue(0, "CHECK", True)
        ' Yes confirms deleting the ticked row.
        UI.AnswerBox("Yes")
        myScreen.btnDelMiss.PerformClick()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM s3ordermissing"))
        Assert.Equal(0, myView.RowCount)
        UI.Answered.Clear()
        UI.AnswerBox("Ok")
        ' Nothing is ticked now, so send only shows the message.
        myScreen.btsendmissing.PerformClick()
        Assert.Equal("There are no Missing Items Ticked to Send.", String.Join("|", UI.Answered))
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>Gives the user the screen's two remove buttons.</summary>
    Private Shared Sub AllowRemove()
        ' Grants user 1 the btremove and RemChecked buttons on this form. The ticked-removal test
        ' shows that rights granted after the screen opens apply on the next press.
        Db.Exec("INSERT INTO s3securityforms (sysid, sformname) VALUES (1, 'frmMachineProcessList')")
        Db.Exec("INSERT INTO s3securitybuttons (sysid, fformid, bbuttonsysname) VALUES (1, 1, 'btremove'), (2, 1, 'RemChecked')")
        Db.Exec("INSERT INTO s3securityaccess (sysid, userid, ooptionid) VALUES (1, 1, 1), (2, 1, 2)")
    End Sub

    <Fact>
    Public Sub RemovingAnExplodedOrderReturnsItsStockAndPutsItBack()
        NewData()
        AllowRemove()
        Dim myMain As frmBellerophon = UI.StartMain()
        ' 502's part is added before the screen opens, as if 502 had been exploded earlier.
        Db.Exec("INSERT INTO s3orderbom VALUES (502, 2, 201, 1, 1)")
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.GVorders.SelectRow(RowOf(myScreen.GVorders, "Order No", 501))
        UI.AnswerBox("OK")
        myScreen.btnExplodeOrders.PerformClick()
        UI.Pump()
        myScreen.XtraTabControl1.SelectedTabPage = myScreen.XtraTabPage2
        Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = myScreen.GVbatchOrders
        ' Clicking 502 and then 501 leaves the remove box naming the last row clicked.
        ClickRow(myView, RowOf(myView, "Order No", 502))
        ClickRow(myView, RowOf(myView, "Order No", 501))
        Assert.Equal("501", myScreen.tbremove.Text)
        UI.AnswerBox("Yes")
        myScreen.btremove.PerformClick()
        Assert.Equal("502", Db.Scalar("SELECT string_agg(orderid::text, ',') FROM s3orderbom"))
        ' The 2 shelves that 501 had allocated and on order go back to zero.
        Assert.Equal("0|0", String.Join("|", Db.Rows("SELECT sallocated, sonorder FROM s3stocklevels WHERE sstockid = 202 AND scolourid = 2").Rows(0).ItemArray))
        Assert.Equal("50|False", String.Join("|", Db.Rows("SELECT ordprogress, ordcut FROM s3orders WHERE sysid = 501").Rows(0).ItemArray))
        ' 501 is due again, so it reappears among the orders to explode.
        Assert.Equal("501|502", ColumnText(myScreen.GVorders, "Order No", True))
        Assert.Equal("502", ColumnText(myView, "Order No"))
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>A click on a row: it alone is selected, then focused.</summary>
    Private Shared Sub ClickRow(ByVal myView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal iRow As Integer)
        ' Selection is cleared and set before focus moves, so whatever reacts to the focus change
        ' sees a single selected row.
        myView.ClearSelection()
        myView.SelectRow(iRow)
        myView.FocusedRowHandle = iRow
    End Sub

    <Fact>
    Public Sub TickedOrdersAreRemovedOnlyForAUserAllowedTo()
        NewData()
        AddBom()
        ' Marks both orders as exploded, so removal has progress and a cut flag to undo.
        Db.Exec("UPDATE s3orders SET ordprogress = 60, ordcut = true WHERE sysid IN (501, 502)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.XtraTabControl1.SelectedTabPage = myScreen.XtraTabPage2
        Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = myScreen.GVbatchOrders
        For i As Integer = 0 To myView.RowCount - 1
            myView.SetRowCellValue(i, "CHECK", True)
        Next
        ' An earlier removal left tbremove empty; the ticked rows still name the orders.
        myScreen.tbremove.Text = ""
        ' Without the right, the press asks nothing and removes nothing.
        myScreen.RemChecked.PerformClick()
        Assert.Equal(3L, Db.Scalar("SELECT COUNT(*) FROM s3orderbom"))
        AllowRemove()
        UI.AnswerBox("Yes")
        myScreen.RemChecked.PerformClick()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM s3orderbom"))
        ' Both orders are back at 50 and not cut.
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM s3orders WHERE ordprogress = 50 AND NOT ordcut"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub BatchAllColoursMixesTheListAndBinEmptiesIt()
        NewData()
        AddBom()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.XtraTabControl1.SelectedTabPage = myScreen.XtraTabPage3
        ' Ticking asks first; No leaves the box unticked, Yes ticks it; unticking asks nothing.
        UI.AnswerBox("NO")
        UI.Click(myScreen.cbbatchall)
        Assert.False(myScreen.cbbatchall.Checked)
        UI.AnswerBox("YES")
        UI.Click(myScreen.cbbatchall)
        Assert.True(myScreen.cbbatchall.Checked)
        ' With Batch All, every list row's colour reads MIXED COLOURS.
        Assert.Equal("MIXED COLOURS|MIXED COLOURS|MIXED COLOURS", ColumnText(myScreen.GVcutlist, "Colour"))
        ' Unexpected gathers message boxes that had no queued answer. An unchanged count shows
        ' that unticking asked nothing.
        Dim iUnanswered As Integer = UI.Unexpected.Count
        UI.Click(myScreen.cbbatchall)
        Assert.Equal(iUnanswered, UI.Unexpected.Count)
        Assert.False(myScreen.cbbatchall.Checked)
        ' The handler refreshed before the box toggled; Refresh shows the colours apart again.
        myScreen.btrefresh.PerformClick()
        Assert.Equal("RED|RED|WHITE", ColumnText(myScreen.GVcutlist, "Colour"))
        UI.AnswerBox("Yes")
        ' Yes confirms binning, which deletes every batch row.
        myScreen.btchkedtobin.PerformClick()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM s3orderbom"))
        Assert.Equal(0, myScreen.GVcutlist.RowCount)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub OrdersMenuSelectsAllNoneOrTheOthersAndSumsAProductColumn()
        NewData()
        ' Setting every due date to Monday lists all three orders.
        Db.Exec("UPDATE s3orderinfo SET sactdate = @p0", Monday)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = myScreen.GVorders
        ' The three menu items select all, select none, and invert the selection.
        myScreen.BarButtonItem1.PerformClick()
        Assert.Equal(3, myView.SelectedRowsCount)
        myScreen.BarButtonItem2.PerformClick()
        Assert.Equal(0, myView.SelectedRowsCount)
        myView.SelectRow(RowOf(myView, "Order No", 503))
        myScreen.BarButtonItem3.PerformClick()
        Assert.Equal("False|True|True", String.Join("|", New Boolean() {myView.IsRowSelected(RowOf(myView, "Order No", 503)), myView.IsRowSelected(RowOf(myView, "Order No", 501)), myView.IsRowSelected(RowOf(myView, "Order No", 502))}.Select(Function(b) b.ToString)))
        myView.FocusedColumn = myView.Columns(" Cabinets")
        ' A right click with " Cabinets" focused names that column in the caption. The leading
        ' space in the name gives the double space.
        Raise(myScreen.GCorders, "MouseClick", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        Assert.Equal("Count Selected  Cabinets", myScreen.BarButtonItem4.Caption)
        UI.Answered.Clear()
        UI.AnswerBox("OK")
        ' The total covers the selected 501 and 502: 2 + 1 = 3.
        myScreen.BarButtonItem4.PerformClick()
        Assert.Equal("Total  Cabinets = 3", String.Join("|", UI.Answered))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub HoverShowsHelpAndClosingClearsTheOpenFlag()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        Raise(myScreen.btrefresh, "MouseHover", EventArgs.Empty)
        ' Hovering puts the button's text into the first control of the main window's message
        ' panel.
        Assert.Equal(myScreen.btrefresh.Text, myMain.MyTopMenu1.pMessages.Controls(0).Text)
        myScreen.Close()
        UI.Pump()
        ' Closing clears the main window's open flag and disposes the screen.
        Assert.False(myMain.bMyMachineProclist)
        Assert.True(myScreen.IsDisposed)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ExplodingTwoOrdersMakesEachOrdersPartsOnce()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmMachineProcessList = OpenScreen(myMain)
        myScreen.GVorders.SelectAll()
        UI.AnswerBox("OK")
        myScreen.btnExplodeOrders.PerformClick()
        UI.Pump()
        ' Red 501 takes its sides from stock, leaving 2 shelves. White 502 has no stock, so it
        ' needs both parts at 1 each. No order's parts appear twice.
        Assert.Equal("501|1|202|2;502|2|201|1;502|2|202|1", String.Join(";", Db.Rows("SELECT orderid, colorid, partid, qty FROM s3orderbom ORDER BY orderid, partid").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray))))
        UI.CloseMain(myMain)
    End Sub
End Class
