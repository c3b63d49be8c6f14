''' <summary>The help desk's Management tab (frmCustServManagement), worked through the main window.</summary>
Public Class HelpDeskManagementTests

    ''' <summary>
    ''' Department Support (10), target 80%, staff Ann (20), Bob (21) and Cat (22). This month (from
    ''' its first day, m): Ann 61 completed on time, 62 completed late, 63 open and overdue, 64
    ''' cancelled (not counted); Bob 65 completed after an estimated-date change, 66 open and not due.
    ''' Last month: Ann 67 completed on time, Cat 68 completed late.
    ''' </summary>
    Private Sub MakeTeam()
        Db.EnsureUser()
        Db.Exec("DELETE FROM agHELPDESKJOBS; DELETE FROM agHELPDESKUSERS; DELETE FROM agHELPDESKMAINTENANCE; DELETE FROM s3STAFFDEPARTMENTS WHERE sysid = 10; " &
                "INSERT INTO s3STAFFDEPARTMENTS VALUES (10, 'Support', true); " &
                "INSERT INTO agHELPDESKMAINTENANCE (syshelpdeskmaintenance, ideptid, ipercent) VALUES (90, 10, 80); " &
                "INSERT INTO agHELPDESKUSERS (syshelpdeskusers, ideptid, iuserid, benabled, istaffsysid, sforename, ssurname) VALUES " &
                "(30, 10, 1, true, 20, 'Ann', 'Able'), (31, 10, 2, true, 21, 'Bob', 'Baker'), (32, 10, 3, true, 22, 'Cat', 'Cole')")
        Dim m As Date = New Date(Now.Year, Now.Month, 1)
        Dim myJobs(,) As Object = {{61, 20, 4, m.AddDays(2), m.AddDays(5), ""}, {62, 20, 4, m.AddDays(3), m.AddDays(1), ""},
                                   {63, 20, 1, m.AddDays(1), m.AddDays(-3), ""}, {64, 20, 5, m.AddDays(2), m.AddDays(-3), ""},
                                   {65, 21, 4, m.AddDays(4), m.AddDays(6), "Changed the EST COMP DATE to later"}, {66, 21, 1, m.AddDays(1), Now.AddDays(40), ""},
                                   {67, 20, 4, m.AddDays(-10), m.AddDays(-8), ""}, {68, 22, 4, m.AddDays(-12), m.AddDays(-14), ""}}
        For i As Integer = 0 To myJobs.GetUpperBound(0)
            Db.Exec("INSERT INTO agHELPDESKJOBS (syshelpdeskjobs, ijobno, ideptid, istatus, iassignedto, dlastdate, dlasttime, destcompdate, snotes) VALUES (@p0, @p0, 10, @p1, @p2, @p3, @p4, @p5, @p6)",
                    myJobs(i, 0), myJobs(i, 2), myJobs(i, 1), myJobs(i, 3), CDate(myJobs(i, 3)).AddHours(10), myJobs(i, 4), myJobs(i, 5))
        Next
    End Sub

    ''' <summary>Opens the help desk from the navigation bar, then its Management tab.</summary>
    Private Function OpenManagement(ByVal myMain As frmBellerophon) As frmCustServManagement
        myMain.OpenScreen("frmCustServ")
        UI.Pump()
        Dim f As frmCustServ = myMain.PanelControl1.Controls.OfType(Of frmCustServ)().First()
        f.tbMain.SelectedTabPage = f.tpManage
        UI.Pump()
        Return f.tpManage.Controls(0)
    End Function

    ''' <summary>A grid row as "Name total complete notcomplete overdue %ontime %overdue %change".</summary>
    Private Function Row(ByVal m As frmCustServManagement, ByVal h As Integer) As String
        Dim r As frmCustServManagement.UserRecord = m.GridView1.GetRow(h)
        Return String.Join(" ", r.Name, r.TotalJobs, r.TotalComplete, r.TotalNotComplete, r.TotalOverdue, r.PCompleteOnTime, r.POverdue, r.PCompleteOnChange)
    End Function

    <Fact>
    Public Sub TheGridCountsEachMembersJobsForTheMonth()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim m As frmCustServManagement = OpenManagement(myMain)
        Assert.Equal(3, m.GridView1.RowCount)
        Assert.Equal("Ann Able 3 2 1 1 050.00% 033.33% 000.00%", Row(m, 0))
        Assert.Equal("Bob Baker 2 1 1 0 100.00% 000.00% 100.00%", Row(m, 1))
        Assert.Equal("Cat Cole 0 0 0 0 000.00% 000.00% 000.00%", Row(m, 2))
        Assert.Equal("% Completed On Time", m.GridView1.Columns(5).Caption)
        Assert.False(m.GridView1.Columns("StaffID").Visible)
        UI.CloseMain(myMain)
    End Sub
End Class
