' Saves one staff member's job role, pay, working pattern and sales outlets, and keeps the outlet
' and training grids on the form current. The save handler compares most controls with the values
' cached in myStaffInfo and writes only the changed fields through UpdateField. Flex time and
' leave are written without any comparison. The outlet handlers edit myOutletTable in memory and
' set blnOutletsChanged, so outlet rows reach the database only when the save runs with that flag
' set. Training lists reload when the training page opens, after a course is removed, and when the
' focused plan changes.
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.Utils
Imports System.Drawing

Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm
    'Declarations

#Region "Apply Changes"
    Private Sub SimpleButton2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnSaveJobRole.Click
        'Apply general changes
        Try
            'Department
            If myStaffInfo.Department <> comboDepartment.EditValue Then
                ' The department is stored by ID, so the chosen name is looked up first. Single
                ' quotes are doubled for the SQL literal, so O'Neil becomes 'O''Neil'. A lookup
                ' result of 0 means no match, and then the department is not written.
                Dim lngDepartmentID As Long = GetDataDouble("s3STAFFDEPARTMENTS", "SYSID", "DEPARTMENT='" & Replace(Convert.ToString(comboDepartment.EditValue), "'", "''") & "'")
                If lngDepartmentID <> 0 Then UpdateField("s3STAFF", "DEPARTMENT", lngDepartmentID.ToString, "STAFFID='" & myStaffID.ToString & "'")
            End If
            'Division
            If myStaffInfo.Division <> comboDivision.EditValue Then
                ' Division is stored as quoted text rather than an ID.
                UpdateField("s3STAFF", "DIVISION", "'" & Replace(Convert.ToString(comboDivision.EditValue), "'", "''") & "'", "STAFFID='" & myStaffID.ToString & "'")
            End If

            If myStaffInfo.JobTitle <> txtJobTitle.Text Then
                UpdateField("s3STAFF", "ROLE", "'" & Replace(txtJobTitle.Text, "'", "''") & "'", "STAFFID='" & myStaffID.ToString & "'")
                ' The role start date is set to today in MM/dd/yyyy form, so it records when the
                ' new title was saved.
                UpdateField("agHRSTAFFDETAIL", "dSTARTROLE", "'" & Format(Now, "MM/dd/yyyy") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
            End If

            'Line Manager
            If myStaffInfo.LineManager <> comboLine.EditValue Then
                ' The manager's ID is picked from arrayStaffID by the combo's selected index, so
                ' that array must list staff in the same order as the combo items. An index of -1
                ' throws, and the Catch block handles it.
                UpdateField("s3STAFF", "LINEMNGID", arrayStaffID(comboLine.SelectedIndex).ToString, "STAFFID='" & myStaffID.ToString & "'")
            End If
            'Salary
            If myStaffInfo.Salary.ToString <> txtSalary.EditValue And txtSalary.EditValue <> "" Then
                ' Val reads the leading number, so "25000.50" gives 25000.5 and "12abc" gives 12.
                ' Formatting with the invariant culture keeps '.' as the decimal separator in the
                ' SQL whatever the user's locale. An empty salary box leaves the stored salary
                ' unchanged.
                UpdateField("agHRSTAFFDETAIL", "iSALARY", Val(txtSalary.EditValue).ToString(Globalization.CultureInfo.InvariantCulture), "sSTAFFID='" & myStaffID.ToString & "'")
            End If
            'Overtime limit
            If myStaffInfo.OverTimeLimit.ToString <> txtOverHours.EditValue Then
                If txtOverHours.EditValue <> "" Then
                    UpdateField("agHRSTAFFDETAIL", "iOVERTIME", Val(txtOverHours.EditValue).ToString(Globalization.CultureInfo.InvariantCulture), "sSTAFFID='" & myStaffID.ToString & "'")
                Else
                    ' An emptied overtime box stores 0 rather than leaving the old limit in place.
                    UpdateField("agHRSTAFFDETAIL", "iOVERTIME", "0", "sSTAFFID='" & myStaffID.ToString & "'")
                End If
            End If
            'Flex Time
            UpdateField("agHRSTAFFDETAIL", "bFLEXTIME", "'" & chkFlex.Checked.ToString & "'", "sSTAFFID='" & myStaffID.ToString & "'")
            'Time Type
            Select Case radiogroupTime.SelectedIndex
                ' Index 0 maps to Full and 1 to Part. Any other index, such as -1 when nothing is
                ' selected, writes nothing.
                Case 0
                    If myStaffInfo.TimeType <> "Full" Then UpdateField("agHRSTAFFDETAIL", "sTIME", "'Full'", "sSTAFFID='" & myStaffID.ToString & "'")
                Case 1
                    If myStaffInfo.TimeType <> "Part" Then UpdateField("agHRSTAFFDETAIL", "sTIME", "'Part'", "sSTAFFID='" & myStaffID.ToString & "'")
            End Select
            'Rate
            Select Case radiogroupRate.SelectedIndex
                ' Indexes 0 to 2 map to Hourly, Monthly and Yearly. The value is written only when
                ' it differs from the cached rate.
                Case 0
                    If myStaffInfo.Rate <> "Hourly" Then UpdateField("agHRSTAFFDETAIL", "sSALARYRATE", "'Hourly'", "sSTAFFID='" & myStaffID.ToString & "'")
                Case 1
                    If myStaffInfo.Rate <> "Monthly" Then UpdateField("agHRSTAFFDETAIL", "sSALARYRATE", "'Monthly'", "sSTAFFID='" & myStaffID.ToString & "'")
                Case 2
                    If myStaffInfo.Rate <> "Yearly" Then UpdateField("agHRSTAFFDETAIL", "sSALARYRATE", "'Yearly'", "sSTAFFID='" & myStaffID.ToString & "'")
            End Select
            'Emp type
            Select Case radiogroupEmpType.SelectedIndex
                ' Indexes 0 to 2 map to Permanent, Temp and Contract, following the same
                ' compare-then-write rule.
                Case 0
                    If myStaffInfo.EmpType <> "Permanent" Then UpdateField("agHRSTAFFDETAIL", "sEMPTYPE", "'Permanent'", "sSTAFFID='" & myStaffID.ToString & "'")
                Case 1
                    If myStaffInfo.EmpType <> "Temp" Then UpdateField("agHRSTAFFDETAIL", "sEMPTYPE", "'Temp'", "sSTAFFID='" & myStaffID.ToString & "'")
                Case 2
                    If myStaffInfo.EmpType <> "Contract" Then UpdateField("agHRSTAFFDETAIL", "sEMPTYPE", "'Contract'", "sSTAFFID='" & myStaffID.ToString & "'")
            End Select
            'Leave
            UpdateField("agHRSTAFFDETAIL", "iLEAVEENTITLEMENT", Val(txtLeave.Text).ToString(Globalization.CultureInfo.InvariantCulture), "sSTAFFID='" & myStaffID.ToString & "'")
            'Get rid of current data
            If blnOutletsChanged Then
                ' When selling is unchecked, the stored outlet rows are left as they are and only
                ' the flag is reset.
                If chkCanSell.Checked Then
                    ' All rows in this staff member's outlet group are deleted first, so
                    ' myOutletTable then replaces the group's contents wholesale.
                    mySQLString = "DELETE FROM s3STAFFOUTLETS WHERE sSTAFFOUTLETID=" & myStaffOutletID.ToString
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    myExec.ExecuteNonQuery()

                    ' An ID of 0 means the staff member has no outlet group yet. A new seed is
                    ' created, linked through RETAILOUTLET in s3STAFF, and every row gets a fresh
                    ' SYSID.
                    If myStaffOutletID = 0 Then ''Need to get a new id
                        myStaffOutletID = GetNewSeed(myDad)

                        'Update staff table
                        mySQLString = "UPDATE s3STAFF SET RETAILOUTLET=" & myStaffOutletID.ToString & " WHERE STAFFID=" & myStaffID.ToString
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()

                        'Loop through table populated from the grid and write to database
                        For iAloop = 0 To myOutletTable.Rows.Count - 1
                            Dim lngSysid As Long = GetNewSeed(myDad)
                            ' Code Req and Default hold the strings "True" or "False" and are
                            ' written as quoted text. sOUTLETID is written unquoted as a number.
                            mySQLString = "INSERT INTO s3STAFFOUTLETS (SYSID, sSTAFFOUTLETID, sOUTLETID, sCODEREQ, sDEFAULT) VALUES (" + lngSysid.ToString + "," + myStaffOutletID.ToString + "," + myOutletTable.Rows(iAloop).Item("sOUTLETID").ToString + ",'" + myOutletTable.Rows(iAloop).Item("Code Req") + "','" + myOutletTable.Rows(iAloop).Item("Default") + "')"
                            myExec.CommandText = mySQLString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        Next
                    Else
                        'Loop through table populated from the grid and write to database
                        For iAloop = 0 To myOutletTable.Rows.Count - 1
                            Dim lngSysid As Long

                            'In the table a SYSID of 0 means it is a new record
                            If myOutletTable.Rows(iAloop).Item("SYSID") = 0 Then
                                ' Rows added in the grid carry SYSID 0 and get a new seed.
                                ' Existing rows keep their SYSID, so reinserting them after the
                                ' delete preserves their IDs.
                                lngSysid = GetNewSeed(myDad)
                            Else
                                lngSysid = myOutletTable.Rows(iAloop).Item("SYSID")
                            End If

                            mySQLString = "INSERT INTO s3STAFFOUTLETS (SYSID, sSTAFFOUTLETID, sOUTLETID, sCODEREQ, sDEFAULT) VALUES (" + lngSysid.ToString + "," + myStaffOutletID.ToString + "," + myOutletTable.Rows(iAloop).Item("sOUTLETID").ToString + ",'" + myOutletTable.Rows(iAloop).Item("Code Req") + "','" + myOutletTable.Rows(iAloop).Item("Default") + "')"
                            myExec.CommandText = mySQLString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        Next
                    End If
                End If
                ' This line is reached only when every outlet write succeeded. If any write
                ' throws, the flag stays set and the next save rewrites the outlets again.
                blnOutletsChanged = False
                ' The confirmation appears only when the outlet branch ran. A save that changes
                ' other fields alone shows no message.
                cMsgBoxOK("OK", "Changes Applied Successfully", "Apply Changes", False, False)
            End If
        Catch ex As Exception
            ' A failure stops the remaining updates. Fields already written before it are not
            ' undone here.
            cMsgBoxOK("OK", "There Was An Error Saving Staff Member's Details", "Error", False, False)
        End Try
        ' Audit and LoadForm run after both success and failure, so the form is reloaded after
        ' every save attempt.
        Audit()
        LoadForm()
    End Sub

    Private Sub bttnOutletRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOutletRemove.Click
        Dim myDataRow As DataRow

        Try
            ' With no focused row, GetDataRow gives Nothing and the next line throws, which the
            ' Catch reports.
            myDataRow = gridviewSalesOutlets.GetDataRow(gridviewSalesOutlets.FocusedRowHandle)
            ' When the default row is removed and others remain, the default moves to the first
            ' row, or to the second row if the first is the one being removed. For example,
            ' removing A from A(default), B, C makes B the default.
            If myDataRow.Item("Default") = "True" Then
                If (myOutletTable.Rows.Count > 1) Then
                    If myOutletTable.Rows(0) IsNot myDataRow Then
                        myOutletTable.Rows(0).Item("Default") = "True"
                    Else
                        myOutletTable.Rows(1).Item("Default") = "True"
                    End If
                End If
            End If

            ' Removal happens only in myOutletTable. The database changes at the next save because
            ' the flag is set.
            myOutletTable.Rows.Remove(myDataRow)
            gridSalesOutlets.DataSource = myOutletTable
            blnOutletsChanged = True
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Removing The Outlet", "Error", False, False)
            Exit Sub
        End Try
    End Sub

    Private Sub bttnOutletDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOutletDefault.Click
        ' With no outlet row focused there is no row to make default.
        If gridviewSalesOutlets.GetDataRow(gridviewSalesOutlets.FocusedRowHandle) Is Nothing Then Exit Sub
        'Make all rows not default
        For iAloop = 0 To myOutletTable.Rows.Count - 1
            ' Every row is cleared before the focused one is marked, so at most one row is left as
            ' default.
            If myOutletTable.Rows(iAloop).Item("Default") = "True" Then myOutletTable.Rows(iAloop).Item("Default") = "False"
        Next

        gridviewSalesOutlets.GetDataRow(gridviewSalesOutlets.FocusedRowHandle).Item("Default") = "True"
        gridSalesOutlets.DataSource = myOutletTable
        blnOutletsChanged = True
    End Sub

    Private Sub chkCodeReq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCodeReq.CheckedChanged
        If gridviewSalesOutlets.GetDataRow(gridviewSalesOutlets.FocusedRowHandle) Is Nothing Then Exit Sub
        ' The check state is stored as the string "True" or "False", matching what the save writes
        ' to sCODEREQ.
        gridviewSalesOutlets.GetDataRow(gridviewSalesOutlets.FocusedRowHandle).Item("Code Req") = chkCodeReq.Checked.ToString
        gridSalesOutlets.DataSource = myOutletTable
        blnOutletsChanged = True
    End Sub

    ''' <summary>
    ''' The two selling checkboxes mirror each other and the panel's visibility. Once both hold the
    ''' same value, setting Checked again leaves it unchanged, which ends the back-and-forth.
    ''' </summary>
    Private Sub chkRoleCanSell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRoleCanSell.CheckedChanged
        pnlSalesOutlets.Visible = chkRoleCanSell.Checked
        chkCanSell.Checked = chkRoleCanSell.Checked
    End Sub

    Private Sub chkCanSell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCanSell.CheckedChanged
        pnlSalesOutlets.Visible = chkCanSell.Checked
        chkRoleCanSell.Checked = chkCanSell.Checked
    End Sub

#End Region

#Region "Tabs"
    Private Sub tabTandD_SelectedPageChanged(ByVal sender As System.Object, _
                                             ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabTandD.SelectedPageChanged
        ' Only the training page triggers a reload. Other pages need nothing here.
        Select Case e.Page.Name
            Case "tabpageTraining"
                PopStaffCourses()
                PopStaffCurrentCourses()
        End Select
    End Sub
    ''' <summary>
    ''' With no focused row, myDataRow is Nothing and the first access inside Try throws, which is
    ''' caught. The course list is reloaded either way.
    ''' </summary>
    Private Sub bttnRemoveCourse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRemoveCourse.Click
        Dim myDataRow As DataRow
        myDataRow = gridviewTraining.GetDataRow(gridviewTraining.FocusedRowHandle)
        Try
            mySQLString = "DELETE FROM agHRSTAFFTRAINING WHERE SYSHRSTAFFTRAINING=" & myDataRow.Item("SYSHRSTAFFTRAINING").ToString
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()

            'Remove the link from any attendances to the event
            mySQLString = "DELETE FROM agHRSTAFFATTENDANCE WHERE sSTAFFID='" & myStaffID & "' AND dSTART='" & Format(myDataRow.Item("Start"), "MM/dd/yyyy") & "'"
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Removing The Course", "Error", False, False)
        End Try
        PopStaffCurrentCourses()
    End Sub
    Private Sub gridviewPlans_FocusedRowChanged(ByVal sender As System.Object, _
                                                ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) _
                                                Handles gridviewPlans.FocusedRowChanged
        ' The course focus is cleared before the reload so that no row from the previous plan
        ' stays selected.
        gridviewCourses.FocusedRowHandle = -1
        ReFreshPlanCourses()
    End Sub

    Private Sub ReFreshPlanCourses()
        Try
            ' The same ArrayList is cleared and refilled, then bound again and refreshed, as the
            ' grid ignores the same list assigned again. It shows only the focused plan's events.
            arrayTrainingCourses.Clear()
            ' With no focused plan, GetRow gives Nothing. The list is then left empty but is not
            ' rebound, so the grid keeps what it last showed.
            Dim aRecord As TrainingRecord = gridviewPlans.GetRow(gridviewPlans.FocusedRowHandle)
            If aRecord IsNot Nothing Then
                Dim objTrainingRS As New ADODB.Recordset

                ' This selects the events whose iOCCURENCE equals the plan's SYSID and that have a
                ' plan and both dates. The left join keeps events with no matching course, giving
                ' them a null name.
                mySQLString = "SELECT DISTINCT agHRTRAININGEVENTS.iOCCURENCE, agHRTRAININGEVENTS.SYSHRTRAININGEVENTS, agHRTRAININGCOURSES.sCOURSENAME AS [Course Name], agHRTRAININGEVENTS.dSTART AS [Start], agHRTRAININGEVENTS.dEND AS [End], agHRTRAININGEVENTS.SYSHRTRAININGEVENTS " & _
                                                "FROM agHRTRAININGEVENTS LEFT OUTER JOIN agHRTRAININGCOURSES ON agHRTRAININGEVENTS.iCOURSEID = agHRTRAININGCOURSES.SYSHRTRAININGCOURSES " & _
                                                "WHERE agHRTRAININGEVENTS.iOCCURENCE=" & aRecord.SYSID.ToString & _
                                                " AND iPLANID IS NOT NULL AND agHRTRAININGEVENTS.dSTART IS NOT NULL AND  agHRTRAININGEVENTS.dEND IS NOT NULL"
                ' A keyset cursor makes RecordCount known before the loop, which the count-driven
                ' loop needs.
                objTrainingRS.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                If objTrainingRS.RecordCount > 0 Then
                    objTrainingRS.MoveFirst()
                    For iAloop = 0 To objTrainingRS.RecordCount - 1
                        arrayTrainingCourses.Add(New TrainingRecord(objTrainingRS.Fields("SYSHRTRAININGEVENTS").Value, objTrainingRS.Fields("Course Name").Value, objTrainingRS.Fields("Start").Value, objTrainingRS.Fields("End").Value))
                        objTrainingRS.MoveNext()
                    Next
                End If

                gridCourses.DataSource = arrayTrainingCourses
                gridCourses.RefreshDataSource()
                objTrainingRS.Close()
                ' The columns are adjusted only once the grid has built them from TrainingRecord.
                ' The "g" format shows the short date and the short time.
                If gridviewCourses.Columns.Count > 0 Then
                    gridviewCourses.Columns("SYSID").Visible = False
                    gridviewCourses.Columns("Name").VisibleIndex = 0
                    gridviewCourses.Columns("StartDate").VisibleIndex = 1
                    gridviewCourses.Columns("EndDate").VisibleIndex = 2

                    gridviewCourses.Columns("StartDate").DisplayFormat.FormatString = "g"
                    gridviewCourses.Columns("EndDate").DisplayFormat.FormatString = "g"

                    gridviewCourses.Columns("Name").Caption = "Course Name"
                    gridviewCourses.Columns("StartDate").Caption = "Start"
                    gridviewCourses.Columns("EndDate").Caption = "End"
                End If
            End If
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Displaying Staff Member's Plans", "Error", False, False)
        End Try
    End Sub
#End Region

End Class
