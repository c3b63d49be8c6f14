''' <summary>The help desk (frmCustServ) and the screens it hosts, worked through the main window.</summary>
Public Class HelpDeskTests

    ''' <summary>
    ''' Staff who are no users have user id 0, as the staff record writes them (the help desk's
    ''' filters look each staff member's user up). Department Support (10) with two help desk users (this account and user 2), customers 500
    ''' and 501, the category Problem (Printer, Network) and five jobs: 1 OPEN and overdue,
    ''' 2 OPEN, 3 COMPLETED late, 4 CANCELLED, 5 BEING ACTIONED.
    ''' </summary>
    Private Sub MakeDesk()
        Db.EnsureUser()
        ' Jobs 1 to 3 link through ijobinfoid 71 to 73 to the items Printer, Network and Printer.
        ' Jobs 4 and 5 have no info rows, so they have no category. The security rows give user 1
        ' the New and Update buttons of frmCustServ that the tests press. Job 2 is requested by
        ' customer 500 and job 5 by customer 501; the others come from staff. Priorities 3, 4, 4,
        ' 5 and 2 are what the SLA filter test relies on.
        Db.Exec("DELETE FROM agHELPDESKJOBS; DELETE FROM agHELPDESKJOBINFO; DELETE FROM agHELPDESKUSERS; DELETE FROM agHELPDESKMAIN; DELETE FROM agHELPDESKSUB; " &
                "DELETE FROM agHELPDESKMAINTENANCE; DELETE FROM s3STAFFDEPARTMENTS WHERE sysid IN (10, 11); DELETE FROM s3STAFF WHERE sysid IN (20, 21) OR staffid IN ('HD20', 'HD21'); DELETE FROM s3CUSTOMER WHERE sysid IN (40, 41); DELETE FROM s3DOCUMENTS;" &
                "UPDATE s3STAFF SET userid = 0 WHERE userid IS NULL; " &
                "INSERT INTO s3STAFFDEPARTMENTS VALUES (10, 'Support', true), (11, 'Closed', false); " &
                "INSERT INTO s3STAFF (staffid, sysid, forename, surname, enabled, userid, department) VALUES ('HD20', 20, 'Ann', 'Able', true, 1, 10), ('HD21', 21, 'Bob', 'Baker', true, 2, 10); " &
                "INSERT INTO agHELPDESKUSERS (syshelpdeskusers, ideptid, iuserid, benabled) VALUES (30, 10, 1, true), (31, 10, 2, true); " &
                "INSERT INTO s3CUSTOMER (sysid, customerno, name) VALUES (40, 500, 'Acme Ltd'), (41, 501, 'Bolt plc'); " &
                "INSERT INTO agHELPDESKMAIN VALUES (50, 'Problem', 'List', 10); INSERT INTO agHELPDESKSUB VALUES (51, 'Printer', 50), (52, 'Network', 50); " &
                "INSERT INTO agHELPDESKJOBS (syshelpdeskjobs, ijobno, ideptid, istatus, ipriority, iassignedto, irequestfrom, sreqtype, ddate, dlastdate, dlasttime, destcompdate, snotes, ijobinfoid, legacyjobno) VALUES " &
                "(61, 1, 10, 1, 3, 20, 21, 'Staff', now() - interval '5 days', current_date - 5, now() - interval '5 days', now() - interval '1 day', 'paper jam', 71, 'L-100'), " &
                "(62, 2, 10, 1, 4, 21, 500, 'Customer', now(), current_date, now(), now() + interval '3 days', 'no network', 72, 'L-200'), " &
                "(63, 3, 10, 4, 4, 20, 20, 'Staff', now() - interval '4 days', current_date, now() - interval '1 hour', now() - interval '2 days', 'done late', 73, ''), " &
                "(64, 4, 10, 5, 5, 21, 21, 'Staff', now(), current_date, now(), now() + interval '2 days', 'not needed', 74, ''), " &
                "(65, 5, 10, 2, 2, 20, 501, 'Customer', now(), current_date, now(), now() + interval '9 days', 'screen flicker', 75, ''); " &
                "INSERT INTO agHELPDESKJOBINFO VALUES (81, 71, 51, ''), (82, 72, 52, ''), (83, 73, 51, ''); " &
                "DELETE FROM s3SECURITYFORMS WHERE sysid = 90; DELETE FROM s3SECURITYBUTTONS WHERE sysid IN (91, 92); DELETE FROM s3SECURITYACCESS WHERE sysid IN (93, 94); " &
                "INSERT INTO s3SECURITYFORMS (sysid, sformname) VALUES (90, 'frmCustServ'); " &
                "INSERT INTO s3SECURITYBUTTONS (sysid, fformid, bbuttonsysname) VALUES (91, 90, 'barbttnNew'), (92, 90, 'barbttnUpdate'); " &
                "INSERT INTO s3SECURITYACCESS (sysid, userid, ooptionid) VALUES (93, 1, 91), (94, 1, 92)")
    End Sub

    ''' <summary>Opens the help desk from the navigation bar and returns it.</summary>
    Private Function OpenDesk(ByVal myMain As frmBellerophon) As frmCustServ
        myMain.OpenScreen("frmCustServ")
        UI.Pump()
        ' Same lookup as in the Management tests; First throws if the help desk did not open.
        Return myMain.PanelControl1.Controls.OfType(Of frmCustServ)().First()
    End Function

    Private Function Jobs(ByVal f As frmCustServ) As frmCustServJobs
        ' Selecting the Jobs tab fills it; Controls(0) is cast to frmCustServJobs without a check.
        f.tbMain.SelectedTabPage = f.tpJobs
        UI.Pump()
        Return f.tpJobs.Controls(0)
    End Function

    Private Function JobNos(ByVal myJobs As frmCustServJobs) As String
        Dim sNos As New List(Of String)
        ' Reads the Job No cell of each visible row in grid order, so the result shows both the
        ' filtering and the sort. With no rows it returns an empty string.
        For i As Integer = 0 To myJobs.gridviewJobs.RowCount - 1
            sNos.Add(myJobs.gridviewJobs.GetRowCellValue(i, "Job No").ToString)
        Next
        Return String.Join(",", sNos)
    End Function

    <Fact>
    Public Sub OpensOnTheUsersDepartmentWithItsSummary()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        ' The main window's flag is set while the help desk is open and cleared once it is closed
        ' and disposed (checked below).
        Assert.True(myMain.bHelpDeskMain)
        Assert.Equal("Support Jobs", f.tpJobs.Text)
        Assert.Equal("Support Summary", f.tpSummary.Text)
        ' The total counts every status, cancelled included. The open count of 2 is jobs 1 and 2,
        ' and only this account counts as logged in.
        Assert.Equal("5", f.gaugeTotal.Text)
        Assert.Equal("2", f.gaugeOpen.Text)
        Assert.Equal("1", f.gaugeComplete.Text)
        Assert.Equal("1", f.gaugeCancelled.Text)
        Assert.Equal("1", f.gaugeActioned.Text)
        Assert.Equal("0", f.gaugeMonitored.Text)
        Assert.Equal("2", f.gaugeUsers.Text)
        Assert.Equal("1", f.gaugeUsersLoggedIn.Text)
        ' Job 1 is the only open job past its date. Job 3 is complete but late, which leaves 0 on
        ' time.
        Assert.Equal(1.0F, f.gaugeOverdue.Scales(0).Value)
        Assert.Equal(0.0F, f.gaugeOnTime.Scales(0).Value)
        ' The jobs list opens behind the summary, without the completed and the cancelled job.
        Assert.Equal("5,2,1", JobNos(f.tpJobs.Controls(0)))
        f.Close()
        f.Dispose()
        Assert.False(myMain.bHelpDeskMain)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub NewJobIsAddedWithItsCategoryAndSlaDate()
        MakeDesk()
        ' This maintenance row gives the Problem/Printer category a HIGH SLA of 2 days for
        ' department 10.
        Db.Exec("INSERT INTO agHELPDESKMAINTENANCE (syshelpdeskmaintenance, ideptid, ipriorityassociate, iassociateditem, ihigh) VALUES (95, 10, 50, 51, 2)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        ' The first click switches New into add mode; the second click (caption Add) saves.
        f.barbttnNew.PerformClick()
        Assert.Equal("Add", f.barbttnNew.Caption)
        Assert.Equal("OPEN", myJobs.comboboxStatus.EditValue)
        ' HIGH is stored as ipriority 3.
        myJobs.comboboxPriority.EditValue = "HIGH"
        myJobs.comboboxAssigned.EditValue = "Bob Baker"
        ' Index 1 makes the request come from a customer, so lookupNo takes a customer name and
        ' saves its customer number, 500, not the sysid 40.
        myJobs.radiogroupRequest.SelectedIndex = 1
        myJobs.lookupNo.EditValue = "Acme Ltd"
        ' Each category combo is named "cat" followed by its main id. Index 0 here is Printer,
        ' item 51.
        CType(myJobs.pnlCategories.Controls("cat50"), ComboBox).SelectedIndex = 0
        myJobs.memoexAdd.Text = "toner empty"
        f.barbttnNew.PerformClick()
        Assert.Equal("New", f.barbttnNew.Caption)
        Dim myJob As DataRow = Db.Rows("SELECT * FROM agHELPDESKJOBS WHERE ijobno = 6").Rows(0)
        Assert.Equal(1, myJob("istatus"))
        Assert.Equal(3, myJob("ipriority"))
        Assert.Equal(21, myJob("iassignedto"))
        Assert.Equal(500, myJob("irequestfrom"))
        Assert.Equal("Customer", myJob("sreqtype").ToString)
        Assert.Contains("toner empty", myJob("snotes").ToString)
        ' The estimated date comes from the 2-day HIGH SLA. Rounding whole days absorbs the few
        ' seconds between saving and this check.
        Assert.Equal(2, CInt(Math.Round((CDate(myJob("destcompdate")) - Now).TotalDays)))
        Assert.Equal(51, Db.Scalar("SELECT itypeid FROM agHELPDESKJOBINFO WHERE ijobinfoid = @p0", myJob("ijobinfoid")))
        ' Job 6, next after 5, appears at the head of the list and is shown as the current job.
        Assert.Equal("6,5,2,1", JobNos(myJobs))
        Assert.Equal("6", myJobs.TxtJobNumber.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub NewJobWithoutItsFieldsIsRefused()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        f.barbttnNew.PerformClick()
        UI.Answered.Clear()
        UI.AnswerBox("OK")
        ' Saving with the required fields empty shows the warning answered above. The screen stays
        ' in add mode, with the summary tab disabled.
        f.barbttnNew.PerformClick()
        Assert.Contains("Please choose the Status, the SLA", String.Join("|", UI.Answered))
        Assert.Equal("Add", f.barbttnNew.Caption)
        Assert.False(f.tpSummary.PageEnabled)
        ' Update pressed while adding leaves add mode without saving: the caption goes back to
        ' New, the summary is enabled and there are still five jobs.
        f.barbttnUpdate.PerformClick()
        Assert.Equal("New", f.barbttnNew.Caption)
        Assert.True(f.tpSummary.PageEnabled)
        Assert.Equal(5L, Db.Scalar("SELECT COUNT(*) FROM agHELPDESKJOBS"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub UpdateSavesTheFocusedJobAndAddsTheNote()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        ' The list reads 5, 2, 1, so row 1 is job 2.
        myJobs.gridviewJobs.FocusedRowHandle = 1
        Assert.Equal("2", myJobs.TxtJobNumber.Text)
        f.barbttnUpdate.PerformClick()
        Assert.Equal("Save Changes", f.barbttnNew.Caption)
        ' BEING MONITORED is stored as status 3.
        myJobs.comboboxStatus.EditValue = "BEING MONITORED"
        myJobs.memoexAdd.Text = "cable replaced"
        UI.AnswerBox("OK")
        f.barbttnNew.PerformClick()
        Assert.Equal("New", f.barbttnNew.Caption)
        Dim myJob As DataRow = Db.Rows("SELECT * FROM agHELPDESKJOBS WHERE ijobno = 2").Rows(0)
        Assert.Equal(3, myJob("istatus"))
        ' The new note is added to the old text rather than replacing it, and the requester is
        ' left as it was.
        Assert.Contains("no network", myJob("snotes").ToString)
        Assert.Contains("cable replaced", myJob("snotes").ToString)
        Assert.Equal(500, myJob("irequestfrom"))
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>Chooses from a ribbon combo's list as the user does: Filter page, into the editor, then the item.</summary>
    Private Sub Choose(ByVal f As frmCustServ, ByVal myItem As DevExpress.XtraBars.BarItem, ByVal sText As String)
        ' The Filter page is selected before the combo is focused and an item is picked, as a user
        ' would do it.
        f.RibbonControl.SelectedPage = f.rpageFilter
        Dim myCombo As ComboBox = CType(myItem, DevExpress.XtraBars.BarEditItem).Editor
        myCombo.Focus()
        UI.Pump()
        ' If the text is not in the list, IndexOf gives -1 and the selection is cleared.
        myCombo.SelectedIndex = myCombo.Items.IndexOf(sText)
    End Sub

    ''' <summary>Empties a ribbon combo as the user does: selects its text and presses Backspace.</summary>
    Private Sub Empty(ByVal myItem As DevExpress.XtraBars.BarEditItem)
        Dim myCombo As ComboBox = myItem.Editor
        myCombo.Focus()
        myCombo.SelectAll()
        ' These are WM_KEYDOWN and then WM_CHAR with character code 8, so the combo receives
        ' Backspace as if it were typed over the selected text.
        UI.SendMessage(myCombo, &H100, Keys.Back)
        UI.SendMessage(myCombo, &H102, 8)
        UI.Pump()
    End Sub

    <Fact>
    Public Sub FiltersNarrowTheListAndResetRestoresIt()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        ' The Problem category combo is found by its item name among the edit links of the Filter
        ' group.
        Dim myProblem As DevExpress.XtraBars.BarItem = f.rpgFilter.ItemLinks.OfType(Of DevExpress.XtraBars.BarEditItemLink)().First(Function(l) l.Item.Name = "CustomComboProblem").Item
        Choose(f, myProblem, "Printer")
        f.bttnFilterJobs.PerformClick()
        ' Job 3 is also Printer, but it is completed and so is not in the list.
        Assert.Equal("1", JobNos(myJobs))
        f.bttnClearFilters.PerformClick()
        Assert.Equal("5,2,1", JobNos(myJobs))
        ' The same item chosen again after Reset Filters, and after the user emptied the combo, filters again.
        Choose(f, myProblem, "Printer")
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("1", JobNos(myJobs))
        f.bttnClearFilters.PerformClick()
        Choose(f, f.comboBoxRibbonCust, "Acme Ltd")
        f.bttnFilterJobs.PerformClick()
        ' Acme Ltd is customer 500, who requested job 2.
        Assert.Equal("2", JobNos(myJobs))
        Empty(f.comboBoxRibbonCust)
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("5,2,1", JobNos(myJobs))
        Choose(f, f.comboBoxRibbonCust, "Acme Ltd")
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("2", JobNos(myJobs))
        Empty(f.comboBoxRibbonCust)
        ' The staff filter matches the requesting staff member: job 1 was asked for by Bob (21)
        ' even though it was given to Ann.
        Choose(f, f.comboBoxRibbonStaff, "Bob Baker")
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("1", JobNos(myJobs))
        ' A date typed into Updated Date From is taken with Enter: Bob's job 1 was updated before it.
        UI.Type(f.dateEditFrom.Editor, Format(Today.AddDays(-2), "dd/MM/yyyy"), Keys.Enter)
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("", JobNos(myJobs))
        ' The date typed above is still in force for the next filters.
        f.comboBoxRibbonStaff.EditValue = Nothing
        f.blnbttnStatus.PerformClick()
        Assert.Equal("Status", f.blnbttnStatus.Caption)
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("3", JobNos(myJobs))
        f.comboBoxRibbonStatus.EditValue = Nothing
        ' Cancelled job 4 was updated today, so it passes the date filter once cancelled jobs are
        ' shown.
        f.ChkShowCancelled.EditValue = True
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("4", JobNos(myJobs))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SearchesFindTheJobByNumberProblemTextAndLegacyNumber()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        f.txtFindJobNo.EditValue = "2"
        ' Each search runs from its editor's button, not from the filter button.
        CType(f.txtFindJobNo.Editor, DevExpress.XtraEditors.ButtonEdit).PerformButtonClick()
        Assert.Equal("2", JobNos(myJobs))
        ' JAM finds job 1's note "paper jam" despite the difference in case.
        f.bttnInfoSearch.EditValue = "JAM"
        CType(f.bttnInfoSearch.Editor, DevExpress.XtraEditors.ButtonEdit).PerformButtonClick()
        Assert.Equal("1", JobNos(myJobs))
        ' l-2 finds job 2's legacy number L-200.
        f.legacysearch.EditValue = "l-2"
        CType(f.legacysearch.Editor, DevExpress.XtraEditors.ButtonEdit).PerformButtonClick()
        Assert.Equal("2", JobNos(myJobs))
        ' Filtering with no filters set restores the full list after a search.
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("5,2,1", JobNos(myJobs))
        ' Find Similar keeps the jobs like the focused one: job 5 has no category and is like
        ' itself alone.
        myJobs.gridviewJobs.FocusedRowHandle = 0
        ' The count of unexpected messages is recorded to show that Find Similar on a job without
        ' a category raises none.
        Dim iUnexpected As Integer = UI.Unexpected.Count
        f.bttnFindSimilar.PerformClick()
        Assert.Equal("5", JobNos(myJobs))
        Assert.Equal(iUnexpected, UI.Unexpected.Count)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ItUsersSwitchToAnyEnabledDepartment()
        MakeDesk()
        ' Adds an enabled department 12 with this account as a member.
        Db.Exec("DELETE FROM s3STAFFDEPARTMENTS WHERE sysid = 12; INSERT INTO s3STAFFDEPARTMENTS VALUES (12, 'I.T.', true); INSERT INTO agHELPDESKUSERS (syshelpdeskusers, ideptid, iuserid, benabled) VALUES (32, 12, 1, true)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Assert.Contains("Support", f.listDepartments.Strings.Cast(Of String))
        ' The disabled department 11 is not offered.
        Assert.DoesNotContain("Closed", f.listDepartments.Strings.Cast(Of String))
        f.listDepartments.PerformListItemClick(f.listDepartments.Strings.IndexOf("I.T."))
        Assert.Equal("I.T. Jobs", f.tpJobs.Text)
        ' I.T. has no jobs, so the gauges are recounted per department.
        Assert.Equal("0", f.gaugeTotal.Text)
        f.listDepartments.PerformListItemClick(f.listDepartments.Strings.IndexOf("Support"))
        Assert.Equal("5", f.gaugeTotal.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub JobsOpenAfterTheDepartmentIsSwitchedAndSwitchedBack()
        MakeDesk()
        Db.Exec("DELETE FROM s3STAFFDEPARTMENTS WHERE sysid = 12; INSERT INTO s3STAFFDEPARTMENTS VALUES (12, 'I.T.', true); INSERT INTO agHELPDESKUSERS (syshelpdeskusers, ideptid, iuserid, benabled) VALUES (32, 12, 1, true)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        f.listDepartments.PerformListItemClick(f.listDepartments.Strings.IndexOf("I.T."))
        f.listDepartments.PerformListItemClick(f.listDepartments.Strings.IndexOf("Support"))
        Dim myJobs As frmCustServJobs = Jobs(f)
        Assert.Equal("5,2,1", JobNos(myJobs))
        ' After switching back, the jobs screen reloads Support's list and its staff.
        Assert.Equal("Ann Able", myJobs.comboboxAssigned.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SlaAndGivenToFiltersAndTheirNotSwitches()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        ' MEDIUM is ipriority 4, which among the listed jobs is only job 2.
        f.comboBoxRibbonPriority.EditValue = "MEDIUM"
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("2", JobNos(myJobs))
        ' The Not switch turns the filter round, keeping jobs 5 and 1 (priorities 2 and 3).
        f.blnbttnPriority.PerformClick()
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("5,1", JobNos(myJobs))
        f.comboBoxRibbonPriority.EditValue = Nothing
        ' Job 2 is the only listed job given to Bob (21), so Not Given To leaves jobs 5 and 1.
        f.comboboxRibbonGivenTo.EditValue = "Bob Baker"
        f.blnbttnGiven.PerformClick()
        Assert.Equal("Not Given To", f.blnbttnGiven.Caption)
        f.bttnFilterJobs.PerformClick()
        Assert.Equal("5,1", JobNos(myJobs))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SchedulerShowsTheJobsAsAppointments()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        f.tbMain.SelectedTabPage = f.tpSched
        UI.Pump()
        Dim mySched As frmCustServScheduler = f.tpSched.Controls(0)
        ' Three appointments, the same number as the jobs the list shows.
        Assert.Equal(3, mySched.schedStore.Appointments.Count)
        f.dateEdit.EditValue = Today.AddDays(-5)
        Assert.Equal(Today.AddDays(-5), mySched.schedJobs.Start)
        ' Item 1 of the view list is Month and item 2 is Timeline.
        f.listChangeView.PerformListItemClick(1)
        Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.Month, mySched.schedJobs.ActiveViewType)
        f.listChangeView.PerformListItemClick(2)
        Assert.Equal(DevExpress.XtraScheduler.SchedulerViewType.Timeline, mySched.schedJobs.ActiveViewType)
        Assert.Contains(mySched.schedJobs.VisibleAppointments, Function(a) a.Subject.StartsWith("Job 1 "))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub MaintenanceAddsTypesAndItemsAndKeepsTheSlaDays()
        MakeDesk()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        f.tbMain.SelectedTabPage = f.tpMaint
        UI.Pump()
        Dim myAdmin As frmCustServAdmin = f.tpMaint.Controls(0)
        ' BarButtonItem1 is pressed before each addition, so the add controls are ready each time.
        f.BarButtonItem1.PerformClick()
        UI.Pump()
        myAdmin.txtNewType.Text = "Location"
        ' Kind index 2 is saved as the type "Text".
        myAdmin.comboNewKind.SelectedIndex = 2
        myAdmin.btnAddType.PerformClick()
        Assert.Equal("Text", Db.Scalar("SELECT stype FROM agHELPDESKMAIN WHERE sdesc = 'Location' AND ideptid = 10").ToString)
        f.BarButtonItem1.PerformClick()
        UI.Pump()
        myAdmin.comboItemType.SelectedIndex = myAdmin.comboItemType.Items.IndexOf("Problem")
        myAdmin.txtNewItem.Text = "Monitor"
        myAdmin.btnAddItem.PerformClick()
        ' The new item is saved under Problem (main id 50).
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM agHELPDESKSUB WHERE sdesc = 'Monitor' AND imainid = 50"))
        ' Choosing a category and an item creates the maintenance row for department 10 straight
        ' away, with no save button pressed.
        f.comboboxLinkPriority.EditValue = "Problem"
        f.comboboxTypeItem.EditValue = "Network"
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM agHELPDESKMAINTENANCE WHERE ideptid = 10 AND ipriorityassociate = 50 AND iassociateditem = 52"))
        ' Editing the HIGH days writes ihigh at once.
        f.txtHigh.EditValue = "3"
        Assert.Equal(3.0, Db.Scalar("SELECT ihigh FROM agHELPDESKMAINTENANCE WHERE ideptid = 10 AND iassociateditem = 52"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub DocumentsOfTheShownJobAreListed()
        MakeDesk()
        ' Document 98 shares job 2's key but belongs to Sales, so the help desk never lists it.
        Db.Exec("INSERT INTO s3DOCUMENTS VALUES (96, 'Helpdesk', '2', 'router manual', 'router.pdf', now()), (97, 'Helpdesk', '1', 'jam photo', 'jam.jpg', now()), (98, 'Sales', '2', 'quote', 'q.pdf', now())")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Dim myJobs As frmCustServJobs = Jobs(f)
        Dim myDocs As frmDocumentStore = myJobs.XtraTabPage2.Controls(0)
        Assert.Equal(2, myDocs.gridviewDocs.RowCount)
        ' Row 1 is job 2.
        myJobs.gridviewJobs.FocusedRowHandle = 1
        myJobs.XtraTabControl1.SelectedTabPage = myJobs.XtraTabPage2
        UI.Pump()
        myDocs.btnSearchCust.PerformClick()
        ' Only job 2's Helpdesk document is found; the Sales one with the same key is left out.
        Assert.Equal(1, myDocs.gridviewDocs.RowCount)
        Assert.Equal("router manual", myDocs.gridviewDocs.GetRowCellValue(0, "Description"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AUserWithoutAnEnabledDepartmentSeesTheScreenClosedOff()
        MakeDesk()
        ' Moving this account into the disabled department 11 leaves it with no enabled
        ' department.
        Db.Exec("UPDATE agHELPDESKUSERS SET ideptid = 11 WHERE iuserid = 1")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Assert.False(f.tbMain.Visible)
        Assert.False(f.RibbonControl.Visible)
        Assert.False(f.tpJobs.PageVisible)
        UI.CloseMain(myMain)
    End Sub
End Class
