''' <summary>The HR staff list (frmHRCalendar) and staff record (frmHRStaffDetail), worked from the main window.</summary>
Public Class HRStaffTests

    ''' <summary>Empties the screen's tables; makes departments, a division, two outlets, the user's
    ''' own staff row and Ann Smith (HR row, emergency phone, a one-week rota working Mondays).</summary>
    Private Shared Sub NewData()
        Db.EnsureUser()
        For Each sTable As String In {"s3staff", "s3staffdepartments", "s3staffdivisions", "s3staffimages", "s3staffoutlets", "s3salesoutlets", "aghrstaffdetail", "aghrstaffhours", "aghrinout",
                                      "aghrstaffattendance", "aghrstaffecont", "aghrstafftandd", "aghrstafftraining", "aghrtrainingcourses", "aghrtrainingevents", "aghrprint"}
            Db.Exec("DELETE FROM " & sTable)
        Next
        Db.Exec("INSERT INTO s3staffdepartments (sysid, department) VALUES (1, 'Sales'), (2, 'Works')")
        Db.Exec("INSERT INTO s3staffdivisions (sysid, division) VALUES (1, 'North'), (2, 'South')")
        Db.Exec("INSERT INTO s3salesoutlets (sysid, name) VALUES (1, 'High Street'), (2, 'Market')")
        Db.Exec("INSERT INTO s3staff (staffid, sysid, userid, forename, surname, department, enabled) VALUES ('U1', 1, 1, 'Una', 'User', 1, true)")
        Db.Exec("INSERT INTO s3staff (staffid, sysid, forename, surname, department, division, role, enabled, cansell) VALUES ('T1', 10, 'Ann', 'Smith', 1, 'North', 'Clerk', true, false)")
        Db.Exec("INSERT INTO aghrstaffdetail (sstaffid, stitle, saddress1, spostcode, dstart, iovertime, ssalaryrate, iLEAVEENTITLEMENT) VALUES ('T1', 'Ms', '1 Main Road', 'AB1 2CD', '2020-03-02', 5, 'Yearly', 20)")
        Db.Exec("INSERT INTO aghrstaffecont (syshrstaffecont, sstaffid, sdesc, inumber) VALUES (5, 'T1', 'Home', '0123')")
        Db.Exec("INSERT INTO aghrstaffhours (syshrstaffhours, sstaffid, iweek, dweekstart, dmonstart, dmonfin, dmonlunchstart, dmonlunchfin) VALUES (6, 'T1', 1, '2020-03-02', '1900-01-01 08:00', '1900-01-01 16:00', '1900-01-01 12:00', '1900-01-01 12:30')")
    End Sub

    Private Shared Function OpenList(ByVal myMain As frmBellerophon) As frmHRCalendar
        myMain.OpenScreen("frmHRCalendar")
        UI.Pump()
        For Each myControl As Control In myMain.PanelControl1.Controls
            If TypeOf myControl Is frmHRCalendar Then Return myControl
        Next
        Return Nothing
    End Function

    ''' <summary>Focuses the member's row in the staff list and presses Open Record.</summary>
    Private Shared Function OpenRecord(ByVal myList As frmHRCalendar, ByVal sID As String) As frmHRStaffDetail
        For i As Integer = 0 To myList.gridviewStaff.RowCount - 1
            If myList.gridviewStaff.GetRowCellValue(i, "StaffID").ToString = sID Then myList.gridviewStaff.FocusedRowHandle = i
        Next
        myList.bttnOpen.PerformClick()
        UI.Pump()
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
        Assert.Equal(1, CType(myRecord.gridEPhone.MainView, DevExpress.XtraGrid.Views.Grid.GridView).RowCount)
        Assert.True(myRecord.chkMonday.Checked)
        Assert.False(myRecord.chkTuesday.Checked)
        Assert.Equal("08:00", Format(myRecord.timeStartMonday.EditValue, "HH:mm"))
        myRecord.txtForename.Text = "Anne"
        myRecord.txtAddress1.Text = "2 Main Road"
        UI.AnswerBox("OK")
        myRecord.bttnApplyGeneral.PerformClick()
        UI.Pump()
        Assert.Contains("Changes Applied Successfully", String.Join("|", UI.Answered))
        Assert.Equal("Anne", Db.Scalar("SELECT forename FROM s3staff WHERE staffid = 'T1'"))
        Assert.Equal("2 Main Road", Db.Scalar("SELECT saddress1 FROM aghrstaffdetail WHERE sstaffid = 'T1'"))
        Assert.Equal("Una User", Db.Scalar("SELECT sloggedby FROM aghrstaffdetail WHERE sstaffid = 'T1'"))
        UI.CloseMain(myMain)
    End Sub

End Class
