''' <summary>The help desk (frmCustServ) and the screens it hosts, worked through the main window.</summary>
Public Class HelpDeskTests

    ''' <summary>
    ''' Department Support (10) with two help desk users (this account and user 2), customers 500
    ''' and 501, the category Problem (Printer, Network) and five jobs: 1 OPEN and overdue,
    ''' 2 OPEN, 3 COMPLETED late, 4 CANCELLED, 5 BEING ACTIONED.
    ''' </summary>
    Private Sub MakeDesk()
        Db.EnsureUser()
        Db.Exec("DELETE FROM agHELPDESKJOBS; DELETE FROM agHELPDESKJOBINFO; DELETE FROM agHELPDESKUSERS; DELETE FROM agHELPDESKMAIN; DELETE FROM agHELPDESKSUB; " &
                "DELETE FROM agHELPDESKMAINTENANCE; DELETE FROM s3STAFFDEPARTMENTS WHERE sysid IN (10, 11); DELETE FROM s3STAFF WHERE sysid IN (20, 21) OR staffid IN ('HD20', 'HD21'); DELETE FROM s3CUSTOMER WHERE sysid IN (40, 41); DELETE FROM s3DOCUMENTS;" &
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
                "INSERT INTO agHELPDESKJOBINFO VALUES (81, 71, 51, ''), (82, 72, 52, ''), (83, 73, 51, '')")
    End Sub

    ''' <summary>Opens the help desk from the navigation bar and returns it.</summary>
    Private Function OpenDesk(ByVal myMain As frmBellerophon) As frmCustServ
        myMain.OpenScreen("frmCustServ")
        UI.Pump()
        Return myMain.PanelControl1.Controls.OfType(Of frmCustServ)().First()
    End Function

    Private Function Jobs(ByVal f As frmCustServ) As frmCustServJobs
        f.tbMain.SelectedTabPage = f.tpJobs
        UI.Pump()
        Return f.tpJobs.Controls(0)
    End Function

    Private Function JobNos(ByVal myJobs As frmCustServJobs) As String
        Dim sNos As New List(Of String)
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
        Assert.True(myMain.bHelpDeskMain)
        Assert.Equal("Support Jobs", f.tpJobs.Text)
        Assert.Equal("Support Summary", f.tpSummary.Text)
        Assert.Equal("5", f.gaugeTotal.Text)
        Assert.Equal("2", f.gaugeOpen.Text)
        Assert.Equal("1", f.gaugeComplete.Text)
        Assert.Equal("1", f.gaugeCancelled.Text)
        Assert.Equal("1", f.gaugeActioned.Text)
        Assert.Equal("0", f.gaugeMonitored.Text)
        Assert.Equal("2", f.gaugeUsers.Text)
        Assert.Equal("1", f.gaugeUsersLoggedIn.Text)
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
    Public Sub AUserWithoutAnEnabledDepartmentSeesTheScreenClosedOff()
        MakeDesk()
        Db.Exec("UPDATE agHELPDESKUSERS SET ideptid = 11 WHERE iuserid = 1")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = OpenDesk(myMain)
        Assert.False(f.tbMain.Visible)
        Assert.False(f.RibbonControl.Visible)
        Assert.False(f.tpJobs.PageVisible)
        UI.CloseMain(myMain)
    End Sub
End Class
