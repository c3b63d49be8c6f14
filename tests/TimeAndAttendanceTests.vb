''' <summary>The time and attendance screen (frmHRTimeAndAttendance), worked from the main window.</summary>
Public Class TimeAndAttendanceTests

    ''' <summary>
    ''' The first three letters of today's day name in capitals, e.g. Wednesday gives "WED", so
    ''' AddStaff can name today's rota columns dWEDstart and dWEDfin.
    ''' </summary>
    Private Shared ReadOnly DayCode As String = Today.DayOfWeek.ToString.Substring(0, 3).ToUpper

    ''' <summary>Empties the screen's tables and makes the user's own staff row (in department Sales).</summary>
    Private Shared Sub NewData()
        ' EnsureUser comes first because its first call in a run drops and recreates the database,
        ' which would wipe any rows written before it; it also leaves an s3user row with sysid 1
        ' for the account running the tests.
        Db.EnsureUser()
        ' Every table the screen reads is emptied, so a test sees only its own rows whatever order
        ' the tests run in.
        For Each sTable As String In {"s3staff", "s3staffdepartments", "s3staffimages", "aghrstaffdetail", "aghrstaffhours", "aghrinout", "aghrstaffattendance"}
            Db.Exec("DELETE FROM " & sTable)
        Next
        ' The sysids 1 and 2 are the iDept values AddStaff takes; the movements test expects
        ' exactly these two in its department list.
        Db.Exec("INSERT INTO s3staffdepartments (sysid, department) VALUES (1, 'Sales'), (2, 'Works')")
        AddStaff("TA0", 90, "Una", "User", 1, 0)
        ' Links TA0 to the s3user row with sysid 1, so the program's user resolves to the staff
        ' name "Una User" that a corrected movement records as smodifiedby.
        Db.Exec("UPDATE s3staff SET userid = 1 WHERE staffid = 'TA0'")
    End Sub

    ''' <summary>An enabled member with an HR row and, when iWeeks > 0, a rota of that many weeks
    ''' starting this Monday whose week 1 covers all of today.</summary>
    Private Shared Sub AddStaff(ByVal sID As String, ByVal iSysID As Integer, ByVal sFore As String, ByVal sSur As String, ByVal iDept As Integer, ByVal iWeeks As Integer)
        ' Values bind in order to @p0 to @p4 through Db.Exec.
        Db.Exec("INSERT INTO s3staff (staffid, sysid, forename, surname, department, enabled) VALUES (@p0, @p1, @p2, @p3, @p4, true)", sID, iSysID, sFore, sSur, iDept)
        Db.Exec("INSERT INTO aghrstaffdetail (sstaffid) VALUES (@p0)", sID)
        ' DayOfWeek runs from Sunday = 0 to Saturday = 6, so (d + 6) Mod 7 counts days since
        ' Monday: Wednesday (3) goes back 2 days, Sunday (0) back 6, Monday back 0.
        Dim dMonday As Date = Today.AddDays(-((CInt(Today.DayOfWeek) + 6) Mod 7))
        For iWeek As Integer = 1 To iWeeks
            ' Every week starts on the same Monday, and dstart to dend spans a century, so the
            ' rota is in force on any run date.
            Db.Exec("INSERT INTO aghrstaffhours (sstaffid, iweek, dweekstart, dstart, dend) VALUES (@p0, @p1, @p2, '2000-01-01', '2100-01-01')", sID, iWeek, dMonday)
        Next
        ' Times are stored on the date 1900-01-01, and here week 1 covers the whole of today; with
        ' iWeeks = 0 there are no rows and nothing changes.
        Db.Exec("UPDATE aghrstaffhours SET d" & DayCode & "start = '1900-01-01 00:00:00', d" & DayCode & "fin = '1900-01-01 23:59:59' WHERE sstaffid = @p0 AND iweek = 1", sID)
    End Sub

    Private Shared Sub AddMove(ByVal iSys As Integer, ByVal sID As String, ByVal sStatus As String, ByVal dWhen As Date)
        ' The movement is split into a time on 1900-01-01 and a date: today at 08:00 becomes dtime
        ' 1900-01-01 08:00 and ddate today.
        Db.Exec("INSERT INTO aghrinout (syshrinout, sstaffid, bstatus, dtime, ddate) VALUES (@p0, @p1, @p2, @p3, @p4)", iSys, sID, sStatus, New Date(1900, 1, 1).Add(dWhen.TimeOfDay), dWhen.Date)
    End Sub

    ''' <summary>
    ''' A 20 by 10 PNG of one colour, so any pixel the screen shows of it after scaling has that
    ''' colour.
    ''' </summary>
    Private Shared Function Photo(ByVal myColour As Color) As Byte()
        Using myBitmap As New Bitmap(20, 10)
            Using g As Graphics = Graphics.FromImage(myBitmap)
                g.Clear(myColour)
            End Using
            Using myStream As New IO.MemoryStream
                myBitmap.Save(myStream, Imaging.ImageFormat.Png)
                Return myStream.ToArray
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The main window hosts the screen in PanelControl1; the pump lets it load, and Nothing comes
    ''' back if it is not found there.
    ''' </summary>
    Private Shared Function OpenScreen(ByVal myMain As frmBellerophon) As frmHRTimeAndAttendance
        myMain.OpenScreen("frmHRTimeAndAttendance")
        UI.Pump()
        For Each myControl As Control In myMain.PanelControl1.Controls
            If TypeOf myControl Is frmHRTimeAndAttendance Then Return myControl
        Next
        Return Nothing
    End Function

    ''' <summary>Row handle of the card or movement of this staff member.</summary>
    Private Shared Function RowOf(ByVal myView As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal sID As String) As Integer
        ' A linear search of the view's rows by the text of "Staff ID"; -1 if no row matches.
        For i As Integer = 0 To myView.RowCount - 1
            If myView.GetRowCellValue(i, "Staff ID").ToString = sID Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub CurrentStaffShowsWhoIsInWithColouredCaptionsAndPhotos()
        NewData()
        AddStaff("TA1", 91, "Ann", "In", 1, 1)
        AddStaff("TA2", 92, "Bob", "Out", 2, 1)
        AddStaff("TA3", 93, "Cat", "Away", 1, 1)
        AddMove(1, "TA1", "IN", Now.AddMinutes(-1))
        AddMove(2, "TA2", "OUT", Now.AddMinutes(-1))
        Db.Exec("INSERT INTO s3staffimages (sysid, staffid, image) VALUES (1, 91, @p0), (2, 92, @p0)", Photo(Color.Red))
        ' TA3 has no movement, only a holiday from yesterday to two days ahead, so it counts as
        ' out and its caption takes the holiday colour.
        Db.Exec("INSERT INTO aghrstaffattendance (syshrstaffattendance, sstaffid, dstart, dend, stype) VALUES (1, 'TA3', @p0, @p1, 'Holiday')", Today.AddDays(-1), Today.AddDays(2))
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmHRTimeAndAttendance = OpenScreen(myMain)
        Dim myView As DevExpress.XtraGrid.Views.Card.CardView = myScreen.gridviewAttend
        ' TA0 has no rota weeks, so the three cards are TA1, TA2 and TA3.
        Assert.Equal(3, myView.RowCount)
        Assert.Equal("IN", myView.GetRowCellValue(RowOf(myView, "TA1"), "Status"))
        ' Only hours and minutes are compared, since the Time cell carries seconds after them.
        Assert.Equal(Format(Now.AddMinutes(-1), "HH:mm"), Left(myView.GetRowCellValue(RowOf(myView, "TA1"), "Time"), 5))
        Assert.Equal("OUT", myView.GetRowCellValue(RowOf(myView, "TA2"), "Status"))
        Assert.Equal("OUT", myView.GetRowCellValue(RowOf(myView, "TA3"), "Status"))
        ' Ann's photo keeps its colour (IN), Bob's is grey, 50 pixels high
        Dim myAnn As Bitmap = myView.GetRowCellValue(RowOf(myView, "TA1"), "Staff Picture")
        Dim myBob As Bitmap = myView.GetRowCellValue(RowOf(myView, "TA2"), "Staff Picture")
        Assert.Equal(50, myAnn.Height)
        ' Point (50, 25) lies inside the photo as scaled to 50 pixels high; the red test image
        ' stays red there for someone who is in.
        Assert.True(myAnn.GetPixel(50, 25).R > 200 AndAlso myAnn.GetPixel(50, 25).G < 50)
        ' Grey is told from colour by equal red and green.
        Assert.Equal(myBob.GetPixel(50, 25).R, myBob.GetPixel(50, 25).G)
        ' Caption colours as drawn: green IN, red late (Out), blue Holiday
        Dim myBounds As New Dictionary(Of Integer, Rectangle)
        ' The handler must be attached before DrawToBitmap, since that draw is what fills myBounds
        ' with each card's caption rectangle.
        AddHandler myView.CustomDrawCardCaption, Sub(s, e) myBounds(e.RowHandle) = e.Bounds
        Dim myPicture As New Bitmap(myScreen.gridAttend.Width, myScreen.gridAttend.Height)
        myScreen.gridAttend.Controls(0).DrawToBitmap(myPicture, New Rectangle(Point.Empty, myPicture.Size))
        ' Samples 20 pixels right and 2 down from a caption's top-left corner, inside its
        ' background rather than its text.
        Dim myColour = Function(sID As String) myPicture.GetPixel(myBounds(RowOf(myView, sID)).X + 20, myBounds(RowOf(myView, sID)).Y + 2)
        Assert.True(myColour("TA1").G > 100 AndAlso myColour("TA1").R < 50, myColour("TA1").ToString)
        Assert.True(myColour("TA2").R > 200 AndAlso myColour("TA2").G < 50, myColour("TA2").ToString)
        Assert.True(myColour("TA3").B > 200 AndAlso myColour("TA3").R < 50, myColour("TA3").ToString)
        ' The legend's swatch beside "Holiday" is blue too
        Dim mySwatch As New Bitmap(myScreen.PanelControl9.Width, myScreen.PanelControl9.Height)
        myScreen.PanelControl9.DrawToBitmap(mySwatch, New Rectangle(Point.Empty, mySwatch.Size))
        Assert.Equal(Color.Blue.ToArgb, mySwatch.GetPixel(mySwatch.Width \ 2, mySwatch.Height \ 2).ToArgb)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub StaleInIsSignedOutOnceAtThatDaysRotaFinish()
        NewData()
        AddStaff("TA4", 94, "Dan", "Stale", 1, 1)
        Dim dLast As Date = Today.AddDays(-3).AddHours(9)
        ' PostgreSQL folds the unquoted mixed-case column name, e.g. dWedfin, to lower case, so
        ' this sets that weekday's finish to 17:30.
        Db.Exec("UPDATE aghrstaffhours SET d" & dLast.DayOfWeek.ToString.Substring(0, 3) & "fin = '1900-01-01 17:30:00' WHERE sstaffid = 'TA4'")
        AddMove(1, "TA4", "IN", dLast)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmHRTimeAndAttendance = OpenScreen(myMain)
        Dim myRows As DataTable = Db.Rows("SELECT * FROM aghrinout WHERE sstaffid = 'TA4' ORDER BY syshrinout")
        Assert.Equal(2, myRows.Rows.Count)
        Assert.Equal("OUT", myRows.Rows(1)("bstatus"))
        ' The added OUT takes the rota finish of the day of the stale IN, not the time the screen
        ' opened.
        Assert.Equal(New Date(1900, 1, 1, 17, 30, 0), myRows.Rows(1)("dtime"))
        Assert.Equal(dLast.Date, myRows.Rows(1)("ddate"))
        ' The key the screen gave the new row is above 1000, clear of the small keys the tests
        ' insert.
        Assert.True(CLng(myRows.Rows(1)("syshrinout")) > 1000)
        Assert.Equal("17:30:00", myScreen.gridviewAttend.GetRowCellValue(RowOf(myScreen.gridviewAttend, "TA4"), "Time"))
        ' Back on the tab later: an OUT already there is not signed out again
        myScreen.tabAttend.SelectedTabPage = myScreen.tabpageMovements
        myScreen.tabAttend.SelectedTabPage = myScreen.tabpageCurrent
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM aghrinout WHERE sstaffid = 'TA4'"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub MovementsListFilterByDepartmentAndStatusThenClear()
        NewData()
        AddStaff("TA1", 91, "Ann", "In", 1, 0)
        AddStaff("TA2", 92, "Bob", "Out", 2, 0)
        AddMove(1, "TA1", "IN", Today.AddHours(8))
        AddMove(2, "TA1", "OUT", Today.AddHours(12))
        ' TA2 is in Works and moved yesterday; TA1 is in Sales with an IN at 08:00 and an OUT at
        ' 12:00 today.
        AddMove(3, "TA2", "OUT", Today.AddDays(-1).AddHours(9))
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmHRTimeAndAttendance = OpenScreen(myMain)
        myScreen.tabAttend.SelectedTabPage = myScreen.tabpageMovements
        Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = myScreen.gridviewMovement
        Assert.Equal(3, myView.RowCount)
        Assert.Equal(2, myScreen.comboDepts.Properties.Items.Count)
        myScreen.comboDepts.EditValue = "Sales"
        myScreen.dateeditFrom.EditValue = Format(Today.AddDays(-1), "dd/MM/yyyy")
        myScreen.timeeditFrom.EditValue = "00:00:00"
        myScreen.dateeditTo.EditValue = Format(Today, "dd/MM/yyyy")
        myScreen.timeeditTo.EditValue = "23:59:59"
        myScreen.bttnFilter.PerformClick()
        ' Sales over yesterday 00:00 to today 23:59:59 keeps TA1's two movements only.
        Assert.Equal(2, myView.RowCount)
        Assert.Equal("Sales", myView.GetRowCellValue(0, "Department"))
        myScreen.comboDepts.EditValue = ""
        myScreen.comboStatus.EditValue = "OUT"
        myScreen.bttnFilter.PerformClick()
        ' With the department cleared, OUT keeps TA1's 12:00 and TA2's 09:00 from yesterday.
        Assert.Equal(2, myView.RowCount)
        myScreen.timeeditFrom.EditValue = "10:00:00"
        myScreen.bttnFilter.PerformClick()
        ' The from time applies to the from date, so yesterday from 10:00 drops TA2's 09:00 and
        ' leaves TA1's 12:00 today.
        Assert.Equal(1, myView.RowCount)
        Assert.Equal("TA1", myView.GetRowCellValue(0, "Staff ID"))
        myScreen.bttnClear.PerformClick()
        Assert.Equal(3, myView.RowCount)
        Assert.Equal("", myScreen.comboStatus.Text)
        ' The next Filter, over the same times, no longer takes the cleared status.
        myScreen.dateeditFrom.EditValue = Format(Today.AddDays(-1), "dd/MM/yyyy")
        myScreen.timeeditFrom.EditValue = "00:00:00"
        myScreen.timeeditTo.EditValue = "23:59:59"
        myScreen.bttnFilter.PerformClick()
        Assert.Equal(3, myView.RowCount)
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>Types a time into the movement's Time cell, as a user does.</summary>
    Private Shared Sub TypeTime(ByVal myScreen As frmHRTimeAndAttendance, ByVal iRow As Integer, ByVal sTime As String)
        ' The grid's first child is a DataGridView whose column index is taken to match the view's
        ' index of "Time".
        Dim myGrid As DataGridView = myScreen.gridMovement.Controls(0)
        Dim iCol As Integer = myScreen.gridviewMovement.Columns.IndexOf(myScreen.gridviewMovement.Columns("Time"))
        myGrid.CurrentCell = myGrid.Rows(iRow).Cells(iCol)
        ' BeginEdit(True) must succeed and select the cell's text, or the typed characters would
        ' not replace the old time.
        Assert.True(myGrid.BeginEdit(True))
        ' The characters are sent as character messages and Enter as a key-down, which ends the
        ' edit and saves it.
        UI.Type(myGrid.EditingControl, sTime, Keys.Enter)
    End Sub

    <Fact>
    Public Sub CorrectedTimeIsSavedWithWhoChangedItAndOutOfRangeTimeIsRefused()
        NewData()
        AddStaff("TA1", 91, "Ann", "In", 1, 0)
        AddMove(1, "TA1", "IN", Today.AddHours(8))
        AddMove(2, "TA1", "OUT", Today.AddHours(12))
        AddMove(3, "TA1", "IN", Today.AddHours(13))
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmHRTimeAndAttendance = OpenScreen(myMain)
        myScreen.tabAttend.SelectedTabPage = myScreen.tabpageMovements
        Dim myView As DevExpress.XtraGrid.Views.Grid.GridView = myScreen.gridviewMovement
        ' Rows come in movement order, so row 1 is the 12:00 OUT with key 2.
        Assert.Equal(2, CInt(myView.GetRowCellValue(1, "SYSHRINOUT")))
        TypeTime(myScreen, 1, "12:30:00")
        ' 12:30 lies between the neighbouring 08:00 IN and 13:00 IN, so it is accepted and
        ' written.
        Assert.Equal(New Date(1900, 1, 1, 12, 30, 0), Db.Scalar("SELECT dtime FROM aghrinout WHERE syshrinout = 2"))
        Assert.Equal("Una User", Db.Scalar("SELECT smodifiedby FROM aghrinout WHERE syshrinout = 2"))
        Assert.Equal("Una User", myView.GetRowCellValue(1, "Modified By"))
        UI.Answered.Clear()
        ' The refusal is a modal box that would block the test, so the button is armed before
        ' typing; its text lands in Answered.
        UI.AnswerBox("OK")
        ' 14:00 falls after the next IN at 13:00, so it is refused and the stored time stays
        ' 12:30.
        TypeTime(myScreen, 1, "14:00:00")
        Assert.Contains("Cannot Modify To A Time After A Later Sign In/Out", String.Join("|", UI.Answered))
        Assert.Equal(New Date(1900, 1, 1, 12, 30, 0), Db.Scalar("SELECT dtime FROM aghrinout WHERE syshrinout = 2"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub HoverShowsAControlsHelpInTheMainWindow()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmHRTimeAndAttendance = OpenScreen(myMain)
        ' OnMouseHover is protected; calling it through reflection raises MouseHover as a real
        ' hover would.
        GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myScreen.bttnFilter, {EventArgs.Empty})
        Assert.Equal("Filter", myMain.MyTopMenu1.pMessages.Controls(0).Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub EachCardShowsItsRotaWeek()
        NewData()
        For iWeeks As Integer = 1 To 3
            ' The rota began iWeeks - 1 weeks ago, so this week is its last, which holds today's hours.
            AddStaff("TW" & iWeeks, 95 + iWeeks, "Rota", "Of" & iWeeks, 1, iWeeks)
            ' With @p1 = n - 1 the rota starts n - 1 weeks earlier and iweek becomes n + 1 -
            ' iweek: for n = 3 it starts 14 days back and weeks 1, 2, 3 become 3, 2, 1, so today's
            ' hours sit in week 3, this week's number.
            Db.Exec("UPDATE aghrstaffhours SET dweekstart = dweekstart - @p1 * interval '7 days', iweek = @p1 + 2 - iweek WHERE sstaffid = @p0", "TW" & iWeeks, iWeeks - 1)
        Next
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myView As DevExpress.XtraGrid.Views.Card.CardView = OpenScreen(myMain).gridviewAttend
        For iWeeks As Integer = 1 To 3
            Assert.Equal(iWeeks.ToString, myView.GetRowCellValue(RowOf(myView, "TW" & iWeeks), "Week").ToString)
        Next
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub RotaWeekCountsFromWeekStartInRotasOfThreeWeeks()
        NewData()
        AddStaff("TA5", 95, "Eve", "Rota", 1, 3)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myScreen As frmHRTimeAndAttendance = OpenScreen(myMain)
        ' TA5 gets a card, and it is the first, because week 1 counted from this Monday's
        ' dweekstart holds today's hours.
        Assert.Equal(0, RowOf(myScreen.gridviewAttend, "TA5"))
        UI.CloseMain(myMain)
    End Sub

End Class
