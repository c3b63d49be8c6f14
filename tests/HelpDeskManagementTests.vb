''' <summary>The help desk's Management tab (frmCustServManagement), worked through the main window.</summary>
Public Class HelpDeskManagementTests

    ''' <summary>
    ''' Department Support (10), target 80%, staff Ann (20), Bob (21) and Cat (22). This month (from
    ''' its first day, m): Ann 61 completed on time, 62 completed late, 63 open and overdue, 64
    ''' cancelled (not counted); Bob 65 completed after an estimated-date change, 66 open and not due.
    ''' Last month: Ann 67 completed on time, Cat 68 completed late. Staff without a user go: the
    ''' help desk's filter lists stop at one (its SQL then reads "iUSERID=").
    ''' </summary>
    Private Sub MakeTeam()
        Db.EnsureUser()
        ' Every help desk table the grid reads is emptied first, so the counts asserted below come
        ' only from the rows made here; the maintenance row's ipercent of 80 is the target that
        ' SelectingMembersShowsTheirTotalsAndCompletionChart reads back from the chart's constant
        ' line.
        Db.Exec("DELETE FROM agHELPDESKJOBS; DELETE FROM agHELPDESKUSERS; DELETE FROM agHELPDESKMAINTENANCE; DELETE FROM s3STAFFDEPARTMENTS WHERE sysid = 10; " &
                "INSERT INTO s3STAFFDEPARTMENTS VALUES (10, 'Support', true); " &
                "DELETE FROM s3STAFF WHERE sysid IN (20, 21, 22) OR staffid IN ('HD20', 'HD21', 'HD22') OR userid IS NULL; INSERT INTO s3STAFF (staffid, sysid, forename, surname, enabled, userid, department) VALUES " &
                "('HD20', 20, 'Ann', 'Able', true, 1, 10), ('HD21', 21, 'Bob', 'Baker', true, 2, 10), ('HD22', 22, 'Cat', 'Cole', true, 3, 10); " &
                "INSERT INTO agHELPDESKMAINTENANCE (syshelpdeskmaintenance, ideptid, ipercent) VALUES (90, 10, 80); " &
                "INSERT INTO agHELPDESKUSERS (syshelpdeskusers, ideptid, iuserid, benabled, istaffsysid, sforename, ssurname) VALUES " &
                "(30, 10, 1, true, 20, 'Ann', 'Able'), (31, 10, 2, true, 21, 'Bob', 'Baker'), (32, 10, 3, true, 22, 'Cat', 'Cole')")
        ' Dates are built from the first day of the current month, so the split between this month
        ' and last month holds whichever day the tests run.
        Dim m As Date = New Date(Now.Year, Now.Month, 1)
        ' Columns are job number, assigned staff sysid, status, last date, estimated completion
        ' date and notes. Status 4 is completed, 1 open and 5 cancelled. A completed job is late
        ' when its last date falls after its estimated date: 62 was last touched on m+3 against
        ' m+1. Job 65's note text is the only thing that sets it apart as completed after a date
        ' change. Job 66 is estimated 40 days from now, so it is not yet due on any day of the
        ' month.
        Dim myJobs(,) As Object = {{61, 20, 4, m.AddDays(2), m.AddDays(5), ""}, {62, 20, 4, m.AddDays(3), m.AddDays(1), ""},
                                   {63, 20, 1, m.AddDays(1), m.AddDays(-3), ""}, {64, 20, 5, m.AddDays(2), m.AddDays(-3), ""},
                                   {65, 21, 4, m.AddDays(4), m.AddDays(6), "Changed the EST COMP DATE to later"}, {66, 21, 1, m.AddDays(1), Now.AddDays(40), ""},
                                   {67, 20, 4, m.AddDays(-10), m.AddDays(-8), ""}, {68, 22, 4, m.AddDays(-12), m.AddDays(-14), ""}}
        ' GetUpperBound(0) is the last row index of the 8-by-6 array, so each job is inserted
        ' once.
        For i As Integer = 0 To myJobs.GetUpperBound(0)
            ' The job number also serves as the row's sysid. The last time is the last date plus
            ' ten hours, and every job is a staff request from sysid 21.
            Db.Exec("INSERT INTO agHELPDESKJOBS (syshelpdeskjobs, ijobno, ideptid, istatus, iassignedto, dlastdate, dlasttime, destcompdate, snotes, sreqtype, irequestfrom) VALUES (@p0, @p0, 10, @p1, @p2, @p3, @p4, @p5, @p6, 'Staff', 21)",
                    myJobs(i, 0), myJobs(i, 2), myJobs(i, 1), myJobs(i, 3), CDate(myJobs(i, 3)).AddHours(10), myJobs(i, 4), myJobs(i, 5))
        Next
    End Sub

    ''' <summary>Opens the help desk from the navigation bar, then its Management tab.</summary>
    Private Function OpenManagement(ByVal myMain As frmBellerophon) As frmCustServManagement
        ' Passes the frmCustServ from Desk to the overload below, so both entry points reach the
        ' tab in the same way.
        Return OpenManagement(Desk(myMain))
    End Function

    Private Function Desk(ByVal myMain As frmBellerophon) As frmCustServ
        myMain.OpenScreen("frmCustServ")
        UI.Pump()
        ' The help desk is found among the main panel's controls after the pump; First throws if
        ' no frmCustServ is there.
        Return myMain.PanelControl1.Controls.OfType(Of frmCustServ)().First()
    End Function

    Private Function OpenManagement(ByVal f As frmCustServ) As frmCustServManagement
        ' Selecting the tab page is what puts the Management screen in it; the pump lets that
        ' happen before Controls(0) is read.
        f.tbMain.SelectedTabPage = f.tpManage
        UI.Pump()
        Return f.tpManage.Controls(0)
    End Function

    ''' <summary>A grid row as "Name total complete notcomplete overdue %ontime %overdue %change".</summary>
    Private Function Row(ByVal m As frmCustServManagement, ByVal h As Integer) As String
        ' The row handle is cast straight to UserRecord, so h must be a data row handle and not a
        ' group row.
        Dim r As frmCustServManagement.UserRecord = m.GridView1.GetRow(h)
        ' The percentages arrive already formatted with leading zeros, for example 050.00%, and
        ' are compared as text.
        Return String.Join(" ", r.Name, r.TotalJobs, r.TotalComplete, r.TotalNotComplete, r.TotalOverdue, r.PCompleteOnTime, r.POverdue, r.PCompleteOnChange)
    End Function

    <Fact>
    Public Sub TheGridCountsEachMembersJobsForTheMonth()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim m As frmCustServManagement = OpenManagement(myMain)
        ' Each of the three help desk users gets a row, Cat included even though she has no job
        ' this month.
        Assert.Equal(3, m.GridView1.RowCount)
        ' Ann this month has 61, 62 and 63 (64 is cancelled and left out). That is 3 jobs: 2
        ' complete, 1 open and overdue. On time is 1 of 2, which is 50%, and overdue is 1 of 3,
        ' which is 33.33%.
        Assert.Equal("Ann Able 3 2 1 1 050.00% 033.33% 000.00%", Row(m, 0))
        ' Bob's only completed job is 65, so it makes both on time and completed on change 1 of 1.
        ' Job 66 is open but not due.
        Assert.Equal("Bob Baker 2 1 1 0 100.00% 000.00% 100.00%", Row(m, 1))
        Assert.Equal("Cat Cole 0 0 0 0 000.00% 000.00% 000.00%", Row(m, 2))
        ' Column 5 is the on-time percentage, which shows that the grid's column order matches the
        ' field order Row joins.
        Assert.Equal("% Completed On Time", m.GridView1.Columns(5).Caption)
        Assert.False(m.GridView1.Columns("StaffID").Visible)
        UI.CloseMain(myMain)
    End Sub
    ''' <summary>A series' values, rounded, as text.</summary>
    Private Function Values(ByVal m As frmCustServManagement, ByVal sSeries As String) As String
        ' Only each point's first value is read, rounded to a whole number.
        Return String.Join(" ", m.chartUser.Series(sSeries).Points.Select(Function(p) Math.Round(p.Values(0)).ToString))
    End Function

    Private Function Labels(ByVal m As frmCustServManagement) As String
        Return String.Join(" ", m.lblTotalJobs.Text, m.lblTotalComplete.Text, m.lblTotalNotComplete.Text, m.lblTotalOverdue.Text, m.lblPCompletedOnTime.Text, m.lblPOverdue.Text)
    End Function

    <Fact>
    Public Sub SelectingMembersShowsTheirTotalsAndCompletionChart()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim m As frmCustServManagement = OpenManagement(myMain)
        ' The focused row decides the totals in the labels, while the selected rows decide which
        ' members the chart combines.
        m.GridView1.FocusedRowHandle = 0
        m.GridView1.SelectRow(0)
        m.GridView1.SelectRow(1)
        ' Ann's totals over all dates, without the cancelled job.
        Assert.Equal("4 3 1 1 066.7% 025.0%", Labels(m))
        ' Ann's four jobs are 61, 62, 63 and 67. Three are complete, and on time is 2 of 3, which
        ' is 66.7%. One is overdue, which is 1 of 4, or 25.0%.
        Assert.Equal("The Job Completion Record For Ann Able and Bob Baker", m.chartUser.Titles(0).Text)
        ' From last month's on-time job, day by day through 61 (on time), 62 (late), 65 (changed date).
        Assert.Equal("100 100 67 50", Values(m, "Completed On Time"))
        ' Each point is a running share of the completions so far. After 62 that is 1 late out of
        ' 3, which gives 33.
        Assert.Equal("0 0 33 25", Values(m, "Completed Late"))
        ' At 65 the four completions split into 2 on time, 1 late and 1 on change, which gives 50,
        ' 25 and 25. In the chart 65 falls under change and not under on time.
        Assert.Equal("0 0 0 25", Values(m, "Completed On Change"))
        ' The constant line carries the department's ipercent of 80 from the maintenance row.
        Assert.Equal(80.0, CDbl(m.chartUser.Diagram.AxisY.ConstantLines(0).AxisValue))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub TheDepartmentToggleShowsTheWholeDepartmentAndBack()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = Desk(myMain)
        Dim m As frmCustServManagement = OpenManagement(f)
        ' With a member other than the first focused.
        m.GridView1.FocusedRowHandle = 1
        ' The toggle button sits on the host form, not on the Management screen. Of the eight
        ' jobs, five are complete (61, 62, 65, 67, 68) and three are not (63, 64, 66). 63 and 64
        ' are past their dates, so on time is 3 of 5, which is 60.0%, and overdue is 2 of 8, which
        ' is 25.0%.
        f.bttnDeptTot.PerformClick()
        ' All eight jobs of all dates; the cancelled one counts here.
        Assert.Equal("8 5 3 2 060.0% 025.0%", Labels(m))
        Assert.Equal("The Support Department Job Completion Record", m.chartUser.Titles(0).Text)
        ' In department mode the member grid is hidden and export is switched off, since there are
        ' no member rows to copy.
        Assert.False(m.gridUsers.Visible)
        Assert.False(m.bttnExport.Enabled)
        ' The last value is 40 because 2 of the 5 completions are on time, with 65 counted under
        ' change.
        Assert.Equal("50 67 50 40", Values(m, "Completed On Time"))
        ' A second click switches back to member mode.
        f.bttnDeptTot.PerformClick()
        Assert.True(m.gridUsers.Visible)
        Assert.True(m.bttnExport.Enabled)
        Assert.Equal(3, m.GridView1.RowCount)
        ' The focus on row 1, made before the toggle, survives the round trip.
        Assert.Equal(1, m.GridView1.FocusedRowHandle)
        ' The round trip must not raise any unexpected message that mentions the User Table.
        Assert.DoesNotContain(UI.Unexpected, Function(s) s.Contains("User Table"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ChangingTheDatesRecountsAndTheChartTypeChanges()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServ = Desk(myMain)
        Dim m As frmCustServManagement = OpenManagement(f)
        ' The host's month button moves the range start back one month, to the first of last
        ' month.
        f.bttnAddMonthTo.PerformClick()
        Assert.Equal(New Date(Now.Year, Now.Month, 1).AddMonths(-1), m.myDateFrom)
        Assert.Equal("Ann Able 1 1 0 0 100.00% 000.00% 000.00%", Row(m, 0))
        Assert.Equal("Bob Baker 0 0 0 0 000.00% 000.00% 000.00%", Row(m, 1))
        ' Cat's only job last month, 68, was completed late, so she has one complete job and 0% on
        ' time.
        Assert.Equal("Cat Cole 1 1 0 0 000.00% 000.00% 000.00%", Row(m, 2))
        ' The chart type is chosen by its text in the host's list, found with IndexOf.
        f.listViewChart.PerformListItemClick(f.listViewChart.Strings.IndexOf("Area"))
        ' Every series changes its view, not only the first one.
        Assert.True(m.chartUser.Series.All(Function(s) s.View.Kind = DevExpress.XtraCharts.ViewType.Area))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub PrintShowsTheGridAndChartInAPreviewAndPrintsThem()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim m As frmCustServManagement = OpenManagement(myMain)
        ' The preview's Print, then Close
        Dim n As Integer = UI.Answered.Count
        ' The PDFs present before printing are recorded so that the new one can be told apart
        ' afterwards.
        Dim sBefore() As String = Printer.Pdfs
        UI.AnswerBox("Print")
        ' The timer ticks on the UI thread while the print click is being handled. Once the Print
        ' answer has been taken it stops and queues Close, so the two answers are used in that
        ' order.
        Dim myThen As New Timer With {.Interval = 50}
        AddHandler myThen.Tick, Sub()
                                    If UI.Answered.Count > n Then myThen.Stop() : UI.AnswerBox("Close")
                                End Sub
        myThen.Start()
        m.bttnPrint.PerformClick()
        ' Both queued answers, Print and Close, were consumed.
        Assert.Equal(n + 2, UI.Answered.Count)
        Assert.Equal(1, m.PrintingSystem1.Pages.Count)
        ' The grid and chart print as a single page that is wider than it is tall.
        Assert.True(m.PrintingSystem1.Pages(0).Width > m.PrintingSystem1.Pages(0).Height)
        ' Compares against the list recorded before the click.
        Printer.NewPdfText(sBefore)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ExportPutsTheSelectedRowsWithCaptionsOnTheClipboard()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim m As frmCustServManagement = OpenManagement(myMain)
        m.GridView1.SelectRow(0)
        m.GridView1.SelectRow(2)
        ' Answers the confirmation message that export shows.
        UI.AnswerBox("OK")
        m.bttnExport.PerformClick()
        Assert.Equal("Selection Has Been Copied To Clipboard", UI.Answered.Last)
        ' Splitting on CRLF with None keeps empty pieces, so the count of 3 also shows there is no
        ' trailing line break.
        Dim sLines() As String = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)
        ' One caption line plus one line for each of the two selected rows; Bob's unselected row
        ' is left out.
        Assert.Equal(3, sLines.Length)
        Assert.Equal(String.Join(vbTab, "Name", "Total Jobs", "Total Complete", "Total Not Complete", "Total Overdue", "% Completed On Time", "% Overdue", "% Complete After Est Date Change"), sLines(0))
        ' StartsWith is used so that the remaining percentage columns are not checked.
        Assert.StartsWith("Ann Able" & vbTab & "3" & vbTab & "2" & vbTab & "1" & vbTab & "1" & vbTab & "050.00%", sLines(1))
        Assert.StartsWith("Cat Cole" & vbTab & "0", sLines(2))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub HoveringAControlShowsItsHelp()
        MakeTeam()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim m As frmCustServManagement = OpenManagement(myMain)
        ' OnMouseHover is protected, so it is invoked through reflection to raise the hover
        ' without a real mouse.
        GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m.bttnExport, {EventArgs.Empty})
        ' The help text appears as the first control in the messages panel of the main window's
        ' top menu.
        Dim myLabel As Control = myMain.MyTopMenu1.pMessages.Controls(0)
        Assert.Equal("Export Selected Rows", myLabel.Text)
        ' The tag names the help entry as form name, a dot, then control name.
        Assert.Equal("frmCustServManagement.bttnExport", myLabel.Tag)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AJobDueTodayIsNotOverdueAndExcludedStatusesAreNotCounted()
        MakeTeam()
        Dim m As Date = New Date(Now.Year, Now.Month, 1)
        ' Status 6 is added with its third value set to true; with it, job 70 is not counted.
        Db.Exec("DELETE FROM agHELPDESKSTATUS WHERE syshelpdeskstatus = 6; INSERT INTO agHELPDESKSTATUS VALUES (6, 'ON HOLD', true)")
        ' Both jobs are last dated on the first of this month, so they fall in the grid's range.
        ' Job 69 is open and due today. Job 70 is on hold and five days past its estimated date.
        Db.Exec("INSERT INTO agHELPDESKJOBS (syshelpdeskjobs, ijobno, ideptid, istatus, iassignedto, dlastdate, dlasttime, destcompdate, snotes, sreqtype, irequestfrom) VALUES (69, 69, 10, 1, 22, @p0, @p1, @p2, '', 'Staff', 21), (70, 70, 10, 6, 22, @p0, @p1, @p3, '', 'Staff', 21)",
                m, m.AddHours(9), Today, Today.AddDays(-5))
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmCustServManagement = OpenManagement(myMain)
        ' Job 69 is counted as open but not overdue, and job 70 is not counted at all, so Cat has
        ' 1 job, 0 complete, 1 not complete and 0 overdue.
        Assert.Equal("Cat Cole 1 0 1 0 000.00% 000.00% 000.00%", Row(f, 2))
        UI.CloseMain(myMain)
        ' Removes the extra status so that later tests see only the standard ones.
        Db.Exec("DELETE FROM agHELPDESKSTATUS WHERE syshelpdeskstatus = 6")
    End Sub
End Class
