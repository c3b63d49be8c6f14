''' <summary>The HR staff list (frmHRCalendar) and staff record (frmHRStaffDetail), worked from the main window.</summary>
Public Class HRStaffTests

    ''' <summary>Empties the screen's tables; makes departments, a division, two outlets, the user's
    ''' own staff row and Ann Smith (HR row, emergency phone, a one-week rota working Mondays).</summary>
    Private Shared Sub NewData()
        Db.EnsureUser()
        ' Every HR table the tests read is emptied, so row counts and the first grid row depend
        ' only on the rows made here.
        For Each sTable As String In {"s3staff", "s3staffdepartments", "s3staffdivisions", "s3staffimages", "s3staffoutlets", "s3salesoutlets", "aghrstaffdetail", "aghrstaffhours", "aghrinout",
                                      "aghrstaffattendance", "aghrstaffecont", "aghrstafftandd", "aghrstafftraining", "aghrtrainingcourses", "aghrtrainingevents", "aghrprint"}
            Db.Exec("DELETE FROM " & sTable)
        Next
        Db.Exec("INSERT INTO s3staffdepartments (sysid, department) VALUES (1, 'Sales'), (2, 'Works')")
        Db.Exec("INSERT INTO s3staffdivisions (sysid, division) VALUES (1, 'North'), (2, 'South')")
        Db.Exec("INSERT INTO s3salesoutlets (sysid, name) VALUES (1, 'High Street'), (2, 'Market')")
        ' This is the logged-in user's staff row. Its forename and surname, joined by a space, are
        ' the "Una User" expected in the sloggedby and sauthorisedby stamps.
        Db.Exec("INSERT INTO s3staff (staffid, sysid, userid, forename, surname, department, enabled) VALUES ('U1', 1, 1, 'Una', 'User', 1, true)")
        ' Ann's sysid 10 keys her photo in s3staffimages. retailoutlet 50 matches sstaffoutletid
        ' 50 in s3staffoutlets.
        Db.Exec("INSERT INTO s3staff (staffid, sysid, forename, surname, department, division, role, enabled, cansell, retailoutlet) VALUES ('T1', 10, 'Ann', 'Smith', 1, 'North', 'Clerk', true, true, 50)")
        ' Outlet 1 is her default outlet. The job-role test expects it to stay default after
        ' another outlet is added.
        Db.Exec("INSERT INTO s3staffoutlets (sysid, sstaffoutletid, soutletid, scodereq, sdefault) VALUES (51, 50, 1, 'False', 'True')")
        Db.Exec("INSERT INTO aghrstaffdetail (sstaffid, stitle, saddress1, spostcode, dstart, iovertime, ssalaryrate, iLEAVEENTITLEMENT) VALUES ('T1', 'Ms', '1 Main Road', 'AB1 2CD', '2020-03-02', 5, 'Yearly', 20)")
        Db.Exec("INSERT INTO aghrstaffecont (syshrstaffecont, sstaffid, sdesc, inumber) VALUES (5, 'T1', 'Home', '0123')")
        ' Week 1 of the rota has Monday times only; the time parts on a dummy day are what the
        ' screen shows. Tuesday is left NULL, so chkTuesday starts unticked.
        Db.Exec("INSERT INTO aghrstaffhours (syshrstaffhours, sstaffid, iweek, dweekstart, dmonstart, dmonfin, dmonlunchstart, dmonlunchfin) VALUES (6, 'T1', 1, '2020-03-02', '1900-01-01 08:00', '1900-01-01 16:00', '1900-01-01 12:00', '1900-01-01 12:30')")
    End Sub

    Private Shared Function OpenList(ByVal myMain As frmBellerophon) As frmHRCalendar
        ' The screen is opened by its form name here, unlike the designer tests, which go through
        ' a navigation item.
        myMain.OpenScreen("frmHRCalendar")
        UI.Pump()
        For Each myControl As Control In myMain.PanelControl1.Controls
            If TypeOf myControl Is frmHRCalendar Then Return myControl
        Next
        ' Nothing is returned when no HR list is in the panel, so the next call on the result
        ' would throw.
        Return Nothing
    End Function

    ''' <summary>Focuses the member's row in the staff list and presses Open Record.</summary>
    Private Shared Function OpenRecord(ByVal myList As frmHRCalendar, ByVal sID As String) As frmHRStaffDetail
        ' Every row is checked and the last match is focused. With no match, the row already
        ' focused is the one opened.
        For i As Integer = 0 To myList.gridviewStaff.RowCount - 1
            If myList.gridviewStaff.GetRowCellValue(i, "StaffID").ToString = sID Then myList.gridviewStaff.FocusedRowHandle = i
        Next
        myList.bttnOpen.PerformClick()
        UI.Pump()
        ' Open Record adds and selects a tab page; the record form is that page's first control.
        Return myList.tabStaff.SelectedTabPage.Controls(0)
    End Function

    <Fact>
    Public Sub OpensARecordAndSavesTheGeneralTabWithTheAuditStamp()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        Assert.Equal("Ann", myRecord.txtForename.Text)
        Assert.Equal("1 Main Road", myRecord.txtAddress1.Text)
        Assert.Equal("Sales", myRecord.comboDeptGen.Text)
        ' The grid's one row is the emergency phone from NewData.
        Assert.Equal(1, CType(myRecord.gridEPhone.MainView, DevExpress.XtraGrid.Views.Grid.GridView).RowCount)
        Assert.True(myRecord.chkMonday.Checked)
        Assert.False(myRecord.chkTuesday.Checked)
        Assert.Equal("08:00", Format(myRecord.timeStartMonday.EditValue, "HH:mm"))
        myRecord.txtForename.Text = "Anne"
        myRecord.txtAddress1.Text = "2 Main Road"
        UI.AnswerBox("OK")
        myRecord.bttnApplyGeneral.PerformClick()
        UI.Pump()
        ' Contains is used because Answered was not cleared after startup.
        Assert.Contains("Changes Applied Successfully", String.Join("|", UI.Answered))
        Assert.Equal("Anne", Db.Scalar("SELECT forename FROM s3staff WHERE staffid = 'T1'"))
        Assert.Equal("2 Main Road", Db.Scalar("SELECT saddress1 FROM aghrstaffdetail WHERE sstaffid = 'T1'"))
        ' Applying the General tab stamps the current user's name into sloggedby.
        Assert.Equal("Una User", Db.Scalar("SELECT sloggedby FROM aghrstaffdetail WHERE sstaffid = 'T1'"))
        ' Remove with no phone left has no row to remove.
        myRecord.bttnRemovePhone.PerformClick()
        ' The first click removes the only phone. The second runs against an empty grid and must
        ' leave it at zero rows.
        myRecord.bttnRemovePhone.PerformClick()
        Assert.Equal(0, CType(myRecord.gridEPhone.MainView, DevExpress.XtraGrid.Views.Grid.GridView).RowCount)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub CreatesANewMemberWithHisFirstRotaWeekAndListsHim()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myList As frmHRCalendar = OpenList(myMain)
        myList.bttnNew.PerformClick()
        UI.Pump()
        Dim myRecord As frmHRStaffDetail = myList.tabStaff.SelectedTabPage.Controls(0)
        ' The job role page stays disabled until the new member is first saved.
        Assert.False(myRecord.tabpageJobRole.PageEnabled)
        myRecord.txtForename.Text = "Bob"
        myRecord.txtSurname.Text = "Jones"
        ' Combo index 1 is saved as department 2, as the check on s3staff shows.
        myRecord.comboDeptGen.SelectedIndex = 1
        myRecord.bttnApplyGeneral.PerformClick()
        UI.Pump()
        ' The staff id is made by the screen, so it is read back by surname.
        Dim sID As String = Db.Scalar("SELECT staffid FROM s3staff WHERE surname = 'Jones'")
        Assert.Equal(2, Db.Scalar("SELECT department FROM s3staff WHERE staffid = @p0", sID))
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM aghrstaffdetail WHERE sstaffid = @p0", sID))
        ' The first save also creates rota week 1 for the member.
        Assert.Equal(1, Db.Scalar("SELECT iweek FROM aghrstaffhours WHERE sstaffid = @p0", sID))
        ' The tab page is renamed to the new staff id, and the list's table gains the member.
        Assert.Equal(sID, myList.tabStaff.SelectedTabPage.Name)
        Assert.Equal(1, myList.myStaffTable.Select("StaffID = '" & sID & "'").Length)
        Assert.True(myRecord.tabpageJobRole.PageEnabled)
        ' A second member with a date of birth has it saved.
        myList.bttnNew.PerformClick()
        UI.Pump()
        myRecord = myList.tabStaff.SelectedTabPage.Controls(0)
        myRecord.txtForename.Text = "Al"
        myRecord.txtSurname.Text = "Ames"
        ' The date of birth is typed day first; the query reads it back in the same format.
        myRecord.txtDOB.Text = "15/06/1990"
        myRecord.comboDeptGen.SelectedIndex = 1
        myRecord.bttnApplyGeneral.PerformClick()
        UI.Pump()
        Assert.Equal("15/06/1990", Format(Db.Scalar("SELECT d.ddateofbirth FROM aghrstaffdetail d JOIN s3staff s ON s.staffid = d.sstaffid WHERE s.surname = 'Ames'"), "dd/MM/yyyy"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub TickingADayWritesItsHoursIntoTheRotaWeek()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        ' Both tab levels are selected so the schedule editors are loaded before typing.
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageJobRole
        myRecord.XtraTabControl2.SelectedTabPage = myRecord.tabPageSchedule
        UI.Pump()
        ' Tab leaves the time box, and leaving it writes the Monday start to the rota week.
        UI.Type(myRecord.timeStartMonday, "08:30:00", Keys.Tab)
        Assert.Equal("08:30", Format(Db.Scalar("SELECT dmonstart FROM aghrstaffhours WHERE sstaffid = 'T1'"), "HH:mm"))
        ' The box shows the time with seconds, while the stored value is checked to the minute.
        Assert.Equal("08:30:00", myRecord.timeStartMonday.Text)
        ' A time ended with Enter, while its box still has focus, is saved too.
        UI.Type(myRecord.timeStartMonday, "08:45:00", Keys.Enter)
        Assert.Equal("08:45", Format(Db.Scalar("SELECT dmonstart FROM aghrstaffhours WHERE sstaffid = 'T1'"), "HH:mm"))
        ' Ticking Tuesday fills its day with 09:00 to 17:00 and a 12:00 lunch start.
        myRecord.chkTuesday.Checked = True
        UI.Pump()
        Dim myRow As DataRow = Db.Rows("SELECT dtuestart, dtuefin, dtuelunchstart FROM aghrstaffhours WHERE sstaffid = 'T1' AND iweek = 1").Rows(0)
        Assert.Equal("09:00 17:00 12:00", Format(myRow(0), "HH:mm") & " " & Format(myRow(1), "HH:mm") & " " & Format(myRow(2), "HH:mm"))
        ' Unticking a day sets its times back to NULL.
        myRecord.chkMonday.Checked = False
        UI.Pump()
        Assert.True(IsDBNull(Db.Scalar("SELECT dmonstart FROM aghrstaffhours WHERE sstaffid = 'T1'")))
        ' Add Week inserts a second rota row, and the week combo lists both weeks.
        myRecord.bttnAddWeek.PerformClick()
        UI.Pump()
        Assert.Equal(2L, Db.Scalar("SELECT COUNT(*) FROM aghrstaffhours WHERE sstaffid = 'T1'"))
        Assert.Equal(2, myRecord.comboWeek.Properties.Items.Count)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AppliesARotaTemplateChosenFromTheList()
        NewData()
        ' A row with sstaffid '-1' and a description is the template "Early". Its Tuesday runs
        ' 07:00 to 15:00.
        Db.Exec("INSERT INTO aghrstaffhours (syshrstaffhours, sstaffid, sdesc, iweek, dtuestart, dtuefin, dtuelunchstart, dtuelunchfin) VALUES (90, '-1', 'Early', 1, '1900-01-01 07:00', '1900-01-01 15:00', '1900-01-01 11:00', '1900-01-01 11:30')")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageJobRole
        myRecord.XtraTabControl2.SelectedTabPage = myRecord.tabPageSchedule
        UI.Pump()
        myRecord.bttnHourView.PerformClick()
        UI.Pump()
        ' The user picks the template in the list, then moves to Apply and answers Yes.
        myRecord.comboTemplates.Focus()
        myRecord.comboTemplates.SelectedIndex = 0
        UI.Pump()
        myRecord.bttnApplyTemplate.Focus()
        ' Two answers are queued in order: Yes to confirm applying the template, then OK for the
        ' message that follows.
        UI.AnswerBox("Yes")
        UI.AnswerBox("OK")
        myRecord.bttnApplyTemplate.PerformClick()
        UI.Pump()
        ' T1's only rota row now holds the template's Tuesday start.
        Assert.Equal("07:00", Format(Db.Scalar("SELECT dtuestart FROM aghrstaffhours WHERE sstaffid = 'T1'"), "HH:mm"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AddsAnAbsenceShowsItAndItsTotalsThenDeletesIt()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageSicknessAndHolidays
        UI.Pump()
        ' Update with no absence listed opens nothing; Add then saves a new one.
        myRecord.bttnViewUpdate.PerformClick()
        Assert.False(myRecord.scrollEdit.Visible)
        myRecord.bttnViewAdd.PerformClick()
        ' The absence type, dates and notes are set in the edit panel that Add opened.
        myRecord.comboType.EditValue = "Illness"
        myRecord.comboDateStart.EditValue = New Date(2024, 3, 4)
        myRecord.comboDateEnd.EditValue = New Date(2024, 3, 6)
        myRecord.txtEditNotes.Text = "Flu"
        myRecord.bttnEditSave.PerformClick()
        UI.Pump()
        Dim myRow As DataRow = Db.Rows("SELECT stype, dstart, dend, snotes, sauthorisedby FROM aghrstaffattendance WHERE sstaffid = 'T1'").Rows(0)
        ' The saved absence is stamped with the current user as authoriser.
        Assert.Equal("Illness|04/03/2024|06/03/2024|Flu|Una User", myRow(0) & "|" & Format(myRow(1), "dd/MM/yyyy") & "|" & Format(myRow(2), "dd/MM/yyyy") & "|" & myRow(3) & "|" & myRow(4))
        Assert.Equal(1, myRecord.gridviewStaffAttendance.RowCount)
        ' The saved absence also appears once in the attendance grid and once in the scheduler.
        Assert.Equal(1, myRecord.schedStoreStaffAttendance.Appointments.Count)
        ' The absence covers three calendar days counted inclusively. Only one of them falls on
        ' the Monday the rota works.
        Assert.StartsWith("3 (Of which 1 were workdays)", myRecord.lblTotIll.Text)
        ' The entitlement label is filled, with 20 days stored in the detail row.
        Assert.NotEqual("", myRecord.lblTotalEntitle.Text)
        myRecord.gridviewStaffAttendance.FocusedRowHandle = 0
        ' Remove deletes the focused absence from the database, not only from the grid.
        myRecord.bttnRemove.PerformClick()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM aghrstaffattendance"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub SavesTheJobRoleTabWithItsSalesOutlets()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageJobRole
        UI.Pump()
        myRecord.txtJobTitle.Text = "Manager"
        myRecord.comboDivision.EditValue = "South"
        ' Option 2 of the employment type is saved as "Contract".
        myRecord.radiogroupEmpType.SelectedIndex = 2
        myRecord.txtSalary.EditValue = "26000"
        myRecord.comboOutlet.SelectedIndex = 1
        ' Adding outlet index 1 puts a second outlet in the grid beside her default one.
        myRecord.bttnOutletAdd.PerformClick()
        ' The OK answer is for the message that Save raises.
        UI.AnswerBox("OK")
        myRecord.bttnSaveJobRole.PerformClick()
        UI.Pump()
        Assert.Equal(2, myRecord.gridviewSalesOutlets.RowCount)
        Dim myRow As DataRow = Db.Rows("SELECT s.role, s.division, s.cansell, d.sEMPTYPE, d.isalary, d.dstartrole, s.retailoutlet FROM s3staff s JOIN aghrstaffdetail d ON d.sstaffid = s.staffid WHERE s.staffid = 'T1'").Rows(0)
        ' Changing the role stamps dstartrole with today's date.
        Assert.Equal("Manager|South|True|Contract|26000|" & Format(Today, "dd/MM/yyyy"), myRow(0) & "|" & myRow(1) & "|" & myRow(2) & "|" & myRow(3) & "|" & myRow(4) & "|" & Format(myRow(5), "dd/MM/yyyy"))
        ' Both outlets are stored under her sstaffoutletid 50. The first stays default and the new
        ' one does not.
        Assert.Equal("True|False", String.Join("|", Db.Rows("SELECT sdefault FROM s3staffoutlets WHERE sstaffoutletid = 50 ORDER BY soutletid").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)))
        ' The start date caption takes the new job title.
        Assert.Equal("Start Date As Manager", myRecord.lblStartTitle.Text)
        ' With every outlet removed, Default and Code Req have no row to change.
        myRecord.bttnOutletRemove.PerformClick()
        myRecord.bttnOutletRemove.PerformClick()
        myRecord.bttnOutletDefault.PerformClick()
        myRecord.chkCodeReq.Checked = Not myRecord.chkCodeReq.Checked
        Assert.Equal(0, myRecord.gridviewSalesOutlets.RowCount)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AddsEducationAndAQualificationThenRemovesTheSchool()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageTrainingAndDevelopment
        UI.Pump()
        ' Typing a place into the new-row box creates a row whose controls are named with that
        ' place as suffix, such as "txtSubjectTown School".
        UI.Type(myRecord.scrollEducation.Controls("txtNewLocation"), "Town School", Keys.Tab)
        ' Each Tab leaves a box, and leaving it saves that column of the education row.
        UI.Type(myRecord.scrollEducation.Controls("txtSubjectTown School"), "English", Keys.Tab)
        UI.Type(myRecord.scrollEducation.Controls("txtLevelTown School"), "A", Keys.Tab)
        UI.Type(myRecord.scrollEducation.Controls("dateAttainTown School"), "01/07/2010", Keys.Tab)
        Dim myRows As DataTable = Db.Rows("SELECT slocation, ssubject, slevel, ddateattained FROM aghrstafftandd WHERE sstaffid = 'T1' AND stype = 'Education'")
        Assert.Equal(1, myRows.Rows.Count)
        Assert.Equal("Town School / English / A / 01/07/2010", String.Join(" / ", myRows.Rows(0)(0), myRows.Rows(0)(1), myRows.Rows(0)(2), Format(myRows.Rows(0)(3), "dd/MM/yyyy")))
        ' A date that is no date keeps the stored one, shown again.
        UI.Type(myRecord.scrollEducation.Controls("dateAttainTown School"), "31/02/2010", Keys.Tab)
        Assert.Equal("01/07/2010", myRecord.scrollEducation.Controls("dateAttainTown School").Text)
        Assert.Equal("01/07/2010", Format(Db.Scalar("SELECT ddateattained FROM aghrstafftandd WHERE stype = 'Education'"), "dd/MM/yyyy"))
        ' A qualification typed into the new professional row creates "First Aid" controls the
        ' same way.
        UI.Type(myRecord.scrollProfessional.Controls("txtQualNew"), "First Aid", Keys.Tab)
        UI.Type(myRecord.scrollProfessional.Controls("txtLevelFirst Aid"), "Level 3", Keys.Tab)
        Assert.Equal("First Aid / Level 3", Db.Scalar("SELECT ssubject || ' / ' || slevel FROM aghrstafftandd WHERE stype = 'Professional'"))
        ' A click on the date box leaves the level box, whose rows are rebuilt under the click.
        UI.Type(myRecord.scrollProfessional.Controls("txtLevelFirst Aid"), "Level 2", Keys.None)
        UI.Click(myRecord.scrollProfessional.Controls("dateeditAttainFirst Aid"))
        UI.Type(myRecord.scrollProfessional.Controls("dateeditAttainFirst Aid"), "25/12/2019", Keys.Tab)
        ' Both the level typed before the click and the date typed after it are saved.
        Assert.Equal("Level 2 25/12/2019", Db.Scalar("SELECT slevel || ' ' || to_char(ddateattained, 'DD/MM/YYYY') FROM aghrstafftandd WHERE stype = 'Professional'"))
        ' The remove button is named after the place, so it removes that school's row from the
        ' database.
        CType(myRecord.scrollEducation.Controls("bttnRemoveTown School"), Button).PerformClick()
        UI.Pump()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM aghrstafftandd WHERE stype = 'Education'"))
        ' A date typed into the new row adds a row with that date.
        UI.Type(myRecord.scrollEducation.Controls("dateNewAttain"), "01/09/2008", Keys.Tab)
        Assert.Equal("01/09/2008", Format(Db.Scalar("SELECT ddateattained FROM aghrstafftandd WHERE stype = 'Education'"), "dd/MM/yyyy"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub RecordsThirdPartyTrainingAndListsItAsCurrent()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageTrainingAndDevelopment
        myRecord.tabTandD.SelectedTabPage = myRecord.tabpageTraining
        UI.Pump()
        ' This switches the training panel to entering a third-party course.
        myRecord.bttnTypeChange.PerformClick()
        UI.Pump()
        myRecord.txt3rdName.Text = "Forklift"
        UI.Type(myRecord.date3rdStart, "01/05/2024", Keys.Tab)
        UI.Type(myRecord.date3rdEnd, "02/05/2024", Keys.Tab)
        UI.Type(myRecord.time3rdStart, "09:00:00", Keys.Tab)
        ' Enter closes the last time box so its value is taken before Save.
        UI.Type(myRecord.time3rdEnd, "17:00:00", Keys.Enter)
        myRecord.bttnSave3rdParty.PerformClick()
        UI.Pump()
        ' A third-party course is stored with ilevels -1.
        Assert.Equal(-1, Db.Scalar("SELECT ilevels FROM aghrtrainingcourses WHERE scoursename = 'Forklift'"))
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM aghrstafftraining WHERE sstaffid = 'T1'"))
        Dim myEvent As DataRow = Db.Rows("SELECT dstart, dend FROM aghrtrainingevents").Rows(0)
        ' The event's start and end join the date boxes with the time boxes.
        Assert.Equal("01/05/2024 09:00 02/05/2024 17:00", Format(myEvent(0), "dd/MM/yyyy HH:mm") & " " & Format(myEvent(1), "dd/MM/yyyy HH:mm"))
        ' The new course heads the member's training grid.
        Assert.Equal("Forklift", myRecord.gridviewTraining.GetRowCellValue(0, "Course Name"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub BookedCourseIsATrainingAbsenceAndCannotBeBookedTwice()
        NewData()
        ' Training department 7 maps to staff department 1, Ann's department, so the course with
        ' idepartments 7 is offered to her.
        Db.Exec("DELETE FROM aghrtrainingdepts; INSERT INTO aghrtrainingdepts (itrainingdeptid, istaffdeptid) VALUES (7, 1)")
        Db.Exec("INSERT INTO aghrtrainingcourses (syshrtrainingcourses, scoursename, idepartments) VALUES (7, 'First Aid', 7)")
        Db.Exec("INSERT INTO aghrtrainingevents (syshrtrainingevents, icourseid, dstart, dend, bpayed, bhalfday) VALUES (8, 7, '2024-06-03', '2024-06-04', true, false)")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageTrainingAndDevelopment
        myRecord.tabTandD.SelectedTabPage = myRecord.tabpageTraining
        UI.Pump()
        myRecord.gridviewCourses.FocusedRowHandle = 0
        ' Booking the focused course writes a Training absence spanning the event's dates.
        myRecord.bttnAdd.PerformClick()
        UI.Pump()
        Dim myRow As DataRow = Db.Rows("SELECT dstart, dend, sauthorisedby FROM aghrstaffattendance WHERE sstaffid = 'T1' AND stype = 'Training'").Rows(0)
        Assert.Equal("03/06/2024|04/06/2024|Una User", Format(myRow(0), "dd/MM/yyyy") & "|" & Format(myRow(1), "dd/MM/yyyy") & "|" & myRow(2))
        UI.AnswerBox("OK")
        ' The second booking of the same course is refused by name, and no second training row is
        ' written.
        myRecord.bttnAdd.PerformClick()
        UI.Pump()
        Assert.Contains("Ann Smith is not available for training on these dates", String.Join("|", UI.Answered))
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM aghrstafftraining WHERE sstaffid = 'T1'"))
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageSicknessAndHolidays
        UI.Pump()
        ' The two-day course counts one workday, since her rota works only Mondays.
        Assert.StartsWith("2 (Of which 1 were workdays)", myRecord.lblTotTrain.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub UploadsAPhotoPrintsTheCardAndEnrolsAPrintWithoutASensor()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath, "hrphoto.png")
        ' A blank 240 by 300 image is written to a temp file for the upload.
        Using myBitmap As New Bitmap(240, 300)
            myBitmap.Save(sFile, Imaging.ImageFormat.Png)
        End Using
        myRecord.OpenFileDialog1.FileName = sFile
        ' The protected OnFileOk is invoked to act as if the dialog was accepted, without showing
        ' it.
        GetType(FileDialog).GetMethod("OnFileOk", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myRecord.OpenFileDialog1, {New System.ComponentModel.CancelEventArgs})
        UI.Pump()
        ' The file's bytes are stored unchanged under her sysid 10.
        Assert.Equal(IO.File.ReadAllBytes(sFile), Db.Scalar("SELECT image FROM s3staffimages WHERE staffid = 10"))
        ' The picture is shown at height 150, half the image's 300.
        Assert.Equal(150, myRecord.picStaff.Height)
        myRecord.tabStaffDetail.SelectedTabPage = myRecord.tabpageClockIn
        UI.Pump()
        ' Barcode is clicked and the button must still be enabled afterwards.
        myRecord.bttnBarcode.PerformClick()
        Assert.True(myRecord.bttnBarcode.Enabled)
        ' The first Insert switches to choosing a finger, which the button text shows.
        myRecord.bttnInsert.PerformClick()
        Assert.Equal("Save Print To Selected Finger", myRecord.bttnInsert.Text)
        myRecord.gridviewPrint.FocusedRowHandle = 0
        ' With a finger row focused, the second Insert saves a print row even with no sensor, and
        ' the button resets.
        myRecord.bttnInsert.PerformClick()
        UI.Pump()
        Assert.Equal("New Print", myRecord.bttnInsert.Text)
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM aghrprint WHERE sstaffid = 'T1'"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub HoverShowsAControlsHelpInTheMainWindow()
        NewData()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myRecord As frmHRStaffDetail = OpenRecord(OpenList(myMain), "T1")
        ' A hover is raised directly on the Apply button through its protected OnMouseHover.
        GetType(Control).GetMethod("OnMouseHover", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myRecord.bttnApplyGeneral, {EventArgs.Empty})
        ' The button's help text appears as the first control of the main window's message panel.
        Assert.Equal("Apply Changes", myMain.MyTopMenu1.pMessages.Controls(0).Text)
        UI.CloseMain(myMain)
    End Sub

End Class
