''' <summary>The machine processing lists screen (frmMachineProcessList), worked from the main window.</summary>
Public Class MachineProcessListTests

    Private Shared ReadOnly Monday As Date = Today.AddDays(-((CInt(Today.DayOfWeek) + 6) Mod 7))

    ''' <summary>
    ''' Two machine groups (Panels, the default, with saws 10 and 11), six colours planned on saw 10
    ''' for Monday, a cabinet (100) made of a side (201, 3 in stock) and a shelf (202, none held),
    ''' and three live Normal kitchen orders of the cabinet due this week: 501 (2 red), 502 (1 white)
    ''' and 503 (1 red).
    ''' </summary>
    Private Shared Sub NewData()
        Db.EnsureUser()
        For Each sTable As String In {"agmachinegroups", "agmachines", "agmachinedowntime", "agmachineproducttypes", "agmachineparttypes", "s3cutplan", "s3colours", "s3materialtype",
                                      "s3sawlist", "s3stockstructure", "s3stockdescription", "s3stocktypes", "s3orderbom", "s3orderbatch", "s3ordermissing", "s3orderinfo", "s3orderdetail",
                                      "s3ranges", "s3stockcolours", "s3stocklevels", "s3billofmaterials", "s3orders", "s3ordertype", "s3ordertypelevel1", "s3customer", "s3securitybuttons", "s3securityforms", "s3securityaccess"}
            Db.Exec("DELETE FROM " & sTable)
        Next
        Db.Exec("INSERT INTO agmachinegroups VALUES (1, 'Panels', true, 'Colour'), (2, 'Edging', false, 'Colour')")
        Db.Exec("INSERT INTO agmachines VALUES (10, 'Saw A', 1), (11, 'Saw B', 1), (12, 'Edger', 2)")
        Db.Exec("INSERT INTO s3colours VALUES (1, 'RED', 'Red', -65536), (2, 'WHITE', 'White', -1), (3, 'OAK', 'Oak', -7650029), (4, 'GREY', 'Grey', -8355712), (5, 'BLACK', 'Black', -16777216), (6, 'BLUE', 'Blue', -16776961)")
        Db.Exec("INSERT INTO s3cutplan VALUES (10, 1, 1, 1, 20), (10, 1, 2, 2, 20), (10, 1, 3, 3, 15), (10, 1, 4, 4, 15), (10, 1, 5, 5, 10), (10, 1, 6, 6, 20), (10, 2, 1, 2, 100), (11, 1, 1, 3, 50)")
        Db.Exec("INSERT INTO s3materialtype VALUES (1, 'MFC'), (2, 'MDF')")
        Db.Exec("INSERT INTO s3stocktypes VALUES (1, 'CAB', 'Cabinets'), (2, 'PNL', 'Panels')")
        Db.Exec("INSERT INTO agmachineproducttypes VALUES ('CAB', 10)")
        Db.Exec("INSERT INTO agmachineparttypes VALUES ('PNL', 10)")
        Db.Exec("INSERT INTO s3stockdescription VALUES (100, 'CAB600', 1, true), (201, 'SIDE720', 2, true), (202, 'SHELF560', 2, true)")
        Db.Exec("INSERT INTO s3stockstructure VALUES (201, 720, 560, 18, 1), (202, 560, 500, 18, 1)")
        Db.Exec("INSERT INTO s3billofmaterials (bstockid, bchild) VALUES (100, 201), (100, 202)")
        Db.Exec("INSERT INTO s3stockcolours VALUES (1, 1, 201), (2, 1, 202), (3, 2, 201), (4, 2, 202)")
        Db.Exec("INSERT INTO s3stocklevels VALUES (201, 1, 10, 3, 0, 0), (202, 2, 0, 0, 0, 0), (201, 3, 0, 0, 0, 0), (202, 4, 0, 0, 0, 0)")
        Db.Exec("INSERT INTO s3ranges VALUES (1, 'Classic')")
        Db.Exec("INSERT INTO s3ordertypelevel1 VALUES (1, 'KITCHEN'), (2, 'BEDROOM')")
        Db.Exec("INSERT INTO s3customer (sysid, name) VALUES (7, 'Smith Kitchens')")
        For Each myOrder As Object() In {New Object() {501, 1, 2}, New Object() {502, 2, 1}, New Object() {503, 1, 1}}
            Db.Exec("INSERT INTO s3orders (sysid, custid, legacyno, ordstatus, ordprogress) VALUES (@p0, 7, 'L' || @p0, 1, 50)", myOrder(0))
            Db.Exec("INSERT INTO s3ordertype (sysid, sordid, slevel1, slevel3) VALUES (@p0, @p0, 1, 1)", myOrder(0))
            Db.Exec("INSERT INTO s3orderinfo VALUES (@p0, @p1)", myOrder(0), Monday.AddDays(3))
            Db.Exec("INSERT INTO s3orderdetail VALUES (@p0, 100, @p1, @p2, 1, 0, 0, false)", myOrder(0), myOrder(1), myOrder(2))
        Next
    End Sub

    Private Shared Function OpenScreen(ByVal myMain As frmBellerophon) As frmMachineProcessList
        myMain.OpenScreen("frmMachineProcessList")
        UI.Pump()
        For Each myControl As Control In myMain.PanelControl1.Controls
            If TypeOf myControl Is frmMachineProcessList Then Return myControl
        Next
        Return Nothing
    End Function

    ''' <summary>The values of one column of a view, in row order, joined by "|".</summary>
    Private Shared Function ColumnText(ByVal myView As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal sField As String) As String
        Dim myValues As New List(Of String)
        For i As Integer = 0 To myView.RowCount - 1
            myValues.Add(FixNull(myView.GetRowCellValue(i, sField)))
        Next
        Return String.Join("|", myValues)
    End Function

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
        Assert.Equal("501|502|503", ColumnText(myScreen.GVorders, "Order No"))
        Assert.Equal("2|1|1", ColumnText(myScreen.GVorders, " Cabinets"))
        UI.CloseMain(myMain)
    End Sub
End Class
