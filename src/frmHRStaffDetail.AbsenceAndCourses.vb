Imports ADODB
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns

Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Records a staff member's absences and training in agHRSTAFFATTENDANCE, measures leave
    ''' against entitlement and enrols the staff member on training events. The save handler checks
    ''' the edit panel, inserts or updates one attendance row, sets its half-day flag in a second
    ''' statement, reloads the grid through CreateAttendanceTableAndPopGrid and then writes the
    ''' remaining entitlement. GetTotalDays walks each attendance row day by day, counting calendar
    ''' days and rota days, and adds paid rota days to the form's myUsedEntitle. The SQL helpers
    ''' share the form's myExec command and mySQLString, and the parameterised callers clear
    ''' myExec's parameters after use so the next statement starts empty. The grid and scheduler
    ''' selection handlers keep each other in step through blnStaffAttGridClick.
    ''' </summary>
    Private Sub bttnEditSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnEditSave.Click

        Dim myError As Boolean = False
        Dim myName As String
        Dim SYSID As Long
        Dim myRowView As DataRowView

        ' Every check runs even after one fails, so the user can see several error boxes in a row
        ' before anything is saved.
        If comboType.EditValue Is Nothing Or comboType.EditValue = "" Then
            cMsgBoxOK("Ok", "Please Enter A Type Value.", "Error", False, False)
            myError = True
        End If

        If comboDateStart.EditValue Is Nothing Then
            cMsgBoxOK("Ok", "Please Enter A Start Date.", "Error", False, False)
            myError = True
        ElseIf comboDateStart.EditValue > comboDateEnd.EditValue Then
            cMsgBoxOK("Ok", "Start Date Cannot Be Later Than End Date.", "Error", False, False)
            myError = True
        End If

        If chkPayed.Checked Then
            If lblEntitleLeft.Text = "0" Then
                cMsgBoxOK("OK", "Staff Member Does Not Have Any More Leave Entitlement", "Error", False, False)
                myError = True
            ElseIf DateDiff(DateInterval.Day, CDate(comboDateStart.EditValue), CDate(comboDateEnd.EditValue)) + If(radioDay.Visible AndAlso radioDay.SelectedIndex = 1, 0.5, 1) > lblEntitleLeft.Text Then
                cMsgBoxOK("OK", "Staff Member Does Not Have Enough Leave Entitlement", "Error", False, False)
                myError = True
            End If
        End If


        If Not myError Then

            Try

                ' The authoriser is the logged-in user, looked up by USERID with two single-field
                ' queries for forename and surname.
                myName = GetDataField("s3STAFF", "FORENAME", "USERID=" & myDad.UserId.ToString) & " " & GetDataField("s3STAFF", "SURNAME", "USERID=" & myDad.UserId.ToString)

                ' blnUpdateAttendance chooses between adding a new row and changing the row
                ' focused in the grid. It is set back to False only after a successful save.
                If Not blnUpdateAttendance Then

                    ' The new key is kept in SYSID so that the half-day update below can target
                    ' the same row.
                    SYSID = GetNewSeed(myDad)

                    ' Dates go in as MM/dd/yyyy literals and the flags as the strings 'True' or
                    ' 'False'. The text values use OleDb positional ? markers, which bind in the
                    ' order they are added, so the AddWithValue calls must follow staff ID, type,
                    ' notes, authoriser.
                    mySQLString = "INSERT INTO agHRSTAFFATTENDANCE (SYSHRSTAFFATTENDANCE,sSTAFFID,dSTART,dEND,sTYPE,sNOTES,sAUTHORISEDBY,bDOCTORSNOTE,bPAYED) VALUES (" & SYSID.ToString & ",?,'" & Format(comboDateStart.EditValue, "MM/dd/yyyy") & "','" & Format((comboDateEnd.EditValue), "MM/dd/yyyy") & "',?,?,?,'" & chkDoctorsNote.Checked.ToString & "','" & chkPayed.Checked.ToString & "')"
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    myExec.Parameters.Clear()
                    ' A missing staff ID is stored as an empty string.
                    myExec.Parameters.AddWithValue("@sSTAFFID", If(myStaffID, ""))
                    myExec.Parameters.AddWithValue("@sTYPE", CStr(comboType.EditValue))
                    myExec.Parameters.AddWithValue("@sNOTES", txtEditNotes.Text)
                    myExec.Parameters.AddWithValue("@sAUTHORISEDBY", myName)
                    myExec.ExecuteNonQuery()
                    myExec.Parameters.Clear()
                    ' bHALFDAY is written only when radioDay is visible, where index 1 means half
                    ' a day. Otherwise the insert leaves the column unset.
                    If radioDay.Visible Then
                        mySQLString = "UPDATE agHRSTAFFATTENDANCE SET bHALFDAY='" & (radioDay.SelectedIndex = 1).ToString & "' WHERE SYSHRSTAFFATTENDANCE=" & SYSID.ToString
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                    End If

                Else

                    ' The update targets the SYSID of whichever grid row is focused at save time.
                    myRowView = gridviewStaffAttendance.GetRow(gridviewStaffAttendance.FocusedRowHandle)
                    mySQLString = "UPDATE agHRSTAFFATTENDANCE SET dSTART='" & Format(comboDateStart.EditValue, "MM/dd/yyyy") & "', dEND='" & Format((comboDateEnd.EditValue), "MM/dd/yyyy") & "', sTYPE=?, sNOTES=?," & " sAUTHORISEDBY=?, bDOCTORSNOTE='" & chkDoctorsNote.Checked.ToString & "', bPAYED='" & chkPayed.Checked.ToString & "' " & "WHERE SYSHRSTAFFATTENDANCE =" & myRowView("SYSID").ToString
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    myExec.Parameters.Clear()
                    myExec.Parameters.AddWithValue("@sTYPE", CStr(comboType.EditValue))
                    myExec.Parameters.AddWithValue("@sNOTES", txtEditNotes.Text)
                    myExec.Parameters.AddWithValue("@sAUTHORISEDBY", myName)
                    myExec.ExecuteNonQuery()
                    myExec.Parameters.Clear()
                    If radioDay.Visible Then
                        mySQLString = "UPDATE agHRSTAFFATTENDANCE SET bHALFDAY='" & (radioDay.SelectedIndex = 1).ToString & "' WHERE SYSHRSTAFFATTENDANCE=" & myRowView("SYSID").ToString
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                    End If


                End If

                ' The edit panel is closed and the grid is rebuilt before the entitlement figure
                ' is written.
                scrollEdit.Visible = False
                scrollView.Visible = True
                CreateAttendanceTableAndPopGrid()

                ' Remaining entitlement is the total label minus myUsedEntitle, so 25 total with 7
                ' used stores 18. It is written to every attendance row of this staff member, not
                ' only the one just saved.
                mySQLString = "UPDATE agHRSTAFFATTENDANCE SET iLEAVENTITLEMENT=" & lblTotalEntitle.Text - myUsedEntitle & " WHERE sSTAFFID=?"
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                myExec.Parameters.Clear()
                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID.ToString)
                myExec.ExecuteNonQuery()
                myExec.Parameters.Clear()

                blnUpdateAttendance = False

            Catch myException As System.Exception
                ' A failure leaves myExec without parameters for later calls. It shows one general
                ' message and leaves blnUpdateAttendance unchanged.
                myExec.Parameters.Clear()
                cMsgBoxOK("Ok", "There was an error inserting the sickness/holiday information.", "Error", False, False)
            End Try

            '---auditing
            Audit()

        End If

    End Sub

    ''' <summary>
    ''' Cancel only swaps the panels back, and nothing is written.
    ''' </summary>
    Private Sub bttnEditCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnEditCancel.Click

        scrollEdit.Visible = False
        scrollView.Visible = True

    End Sub

    ''' <summary>
    ''' Returns two Doubles. Index 0 holds the calendar days of every matching row and index 1 the
    ''' days up to now on which the staff member has rota hours; half-day rows count 0.5. The query
    ''' filters on the form's myStaffID. Paid rota days are added to myUsedEntitle, which is not
    ''' reset here, so repeated calls keep adding to it.
    ''' </summary>
    Public Function GetTotalDays(ByVal myType As String, ByVal StaffID As String) As Array

        Dim myQuerry As String
        Dim myRS As Recordset
        Dim blnHalfDay As Boolean
        Dim j As Integer
        Dim i As Date
        Dim mydate2 As Date
        Dim mydayname As String
        Dim iEntitlementUsed(1) As Double
        Dim iWeek As Integer

        iEntitlementUsed(0) = 0
        iEntitlementUsed(1) = 0

        myQuerry = "SELECT dSTART, dEND, bPAYED, bHALFDAY FROM agHRSTAFFATTENDANCE WHERE sTYPE=? AND sSTAFFID=?"
        ' A static cursor is used so that RecordCount reflects the rows returned.
        myRS = OpenStaticRecordset(myQuerry, myType, myStaffID)


        If myRS.RecordCount > 0 Then
            myRS.MoveFirst()

            While Not myRS.EOF

                '---need to get all the distinct days and add them up - they must be seperate dates
                '--- get start and end - data for current day.

                blnHalfDay = Nothing
                ' A null bHALFDAY leaves the flag False, so the row counts as whole days.
                If Not myRS.Fields("bHALFDAY").Value Is System.DBNull.Value Then blnHalfDay = myRS.Fields("bHALFDAY").Value

                ' A row whose end is before its start is counted up to today.
                If myRS.Fields("dEND").Value < myRS.Fields("dSTART").Value Then
                    mydate2 = Now
                Else
                    mydate2 = myRS.Fields("dEND").Value
                End If
                j = 0
                ' Counts both ends of the range. For example, the 3rd to the 5th steps j through
                ' 0, 1 and 2, giving 3, or 1.5 for a half-day row.
                While CDate(myRS.Fields("dSTART").Value).AddDays(j).Date <= mydate2.Date
                    If blnHalfDay Then
                        iEntitlementUsed(0) = iEntitlementUsed(0) + 0.5
                    Else
                        iEntitlementUsed(0) = iEntitlementUsed(0) + 1
                    End If
                    j = j + 1
                End While

                i = myRS.Fields("dSTART").Value

                ' This loop also stops at the current moment, so future days never reach index 1
                ' or myUsedEntitle.
                While i.Date <= mydate2.Date And i < Now()
                    mydayname = Mid(i.DayOfWeek.ToString, 1, 3)
                    ' The rota column is built from the first three letters of the day name, so
                    ' Monday reads dMonSTART for the week number GetStaffWeek returns. Any
                    ' non-empty value there means a working day.
                    iWeek = GetStaffWeek(myStaffID, i)

                    If FixNull(GetDataFieldWithValues("agHRSTAFFHOURS", "d" & Mid(i.DayOfWeek.ToString, 1, 3) & "START", "sSTAFFID=? AND iWEEK=" & iWeek.ToString, If(myStaffID, ""))) <> "" Then
                        '---add this days entitlement to the total
                        If blnHalfDay Then
                            iEntitlementUsed(1) = iEntitlementUsed(1) + 0.5
                        Else
                            iEntitlementUsed(1) = iEntitlementUsed(1) + 1
                        End If

                        ' bPAYED is compared as text, so only a value that reads "True" counts
                        ' toward used entitlement.
                        If FixNull(myRS.Fields("bPAYED").Value) = "True" Then

                            If blnHalfDay Then
                                myUsedEntitle = myUsedEntitle + 0.5
                            Else
                                myUsedEntitle = myUsedEntitle + 1
                            End If

                        End If

                    End If
                    i = i.AddDays(1)
                End While

                myRS.MoveNext()

            End While

        End If

        myRS.Close()

        ' Index 0 is raised to zero if it is negative.
        If iEntitlementUsed(0) < 0 Then
            iEntitlementUsed(0) = 0
        End If

        Return iEntitlementUsed

    End Function

    ''' <summary>
    ''' No values are bound here, so myWhere must be complete SQL with its literals inline.
    ''' </summary>
    Public Function GetDataField(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As String

        Return GetDataFieldWithValues(myTable, myField, myWhere)

    End Function

    ''' <summary>
    ''' Each value is bound in order as a wide-string input parameter. Nothing becomes an empty
    ''' string, and the size is its length with a minimum of 1.
    ''' </summary>
    Private Function OpenStaticRecordset(ByVal mySQL As String, ByVal ParamArray myValues() As String) As Recordset

        Dim myCommand As New ADODB.Command
        Dim myRS As New Recordset
        Dim myText As String

        myCommand.ActiveConnection = myDad.myConnection
        myCommand.CommandText = mySQL
        For Each myValue As String In myValues
            myText = If(myValue, "")
            myCommand.Parameters.Append(myCommand.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(myText)), myText))
        Next
        myRS.Open(myCommand, , CursorTypeEnum.adOpenStatic)

        Return myRS

    End Function

    Private Function GetDataFieldWithValues(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String, ByVal ParamArray myValues() As Object) As String

        Dim myReturn As Object
        myReturn = ""

        ' Table, field and filter are joined into the SQL as given, and TOP 1 means only the first
        ' row's value is returned.
        mySQLString = "SELECT TOP 1 " & myField & " FROM " & myTable & " WHERE " & myWhere
        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection
        ' When no values are passed, myExec's parameter collection is left as it is.
        If myValues.Length > 0 Then
            myExec.Parameters.Clear()
            For Each myValue As Object In myValues
                myExec.Parameters.AddWithValue("?", myValue)
            Next
        End If
        Try
            myReturn = myExec.ExecuteScalar
        Finally
            If myValues.Length > 0 Then myExec.Parameters.Clear()
        End Try

        ' A null field and a query that returns no row both come back as an empty string.
        If myReturn Is System.DBNull.Value Then
            myReturn = ""
        End If
        If myReturn Is Nothing Then
            myReturn = ""
        End If

        Return CStr(myReturn)

    End Function

    Private Sub gridviewStaffAttendance_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridviewStaffAttendance.DoubleClick

        ' The flag tells the SelectionChanged handler, which SelectAppointment triggers, not to
        ' move the grid focus back. The appointment is picked by the same index as the focused row
        ' handle.
        blnStaffAttGridClick = True
        schedStaffAttendance.TimelineView.SelectAppointment(schedStoreStaffAttendance.Appointments(gridviewStaffAttendance.FocusedRowHandle))
        blnStaffAttGridClick = False

    End Sub

    Private Sub schedStaffAttendance_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles schedStaffAttendance.SelectionChanged

        Dim myRowView As DataRowView

        ' Reacts only to a single selection. It scans every grid row and focuses the last one
        ' whose SYSID matches the appointment's SYSID custom field.
        If schedStaffAttendance.SelectedAppointments.Count = 1 And Not blnStaffAttGridClick Then
            For iAloop = 0 To gridviewStaffAttendance.RowCount - 1
                myRowView = gridviewStaffAttendance.GetRow(iAloop)
                If myRowView("SYSID") = schedStaffAttendance.SelectedAppointments(0).CustomFields("SYSID") Then
                    gridviewStaffAttendance.FocusedRowHandle = iAloop
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Enrols the staff member on the focused event with a new agHRSTAFFTRAINING row. With no
    ''' focused row the lookup throws and the catch shows the message. The course list is refreshed
    ''' whether or not the insert worked.
    ''' </summary>
    Private Sub bttnAddCourse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim SYSID As Long
        Dim myRow As DataRow
        Dim myError As Exception

        Try

            myRow = gridviewCourses.GetDataRow(gridviewCourses.FocusedRowHandle)
            SYSID = GetNewSeed(myDad)

            mySQLString = "INSERT INTO agHRSTAFFTRAINING (SYSHRSTAFFTRAINING, iEVENTID, sSTAFFID) VALUES (" & SYSID.ToString & "," & myRow("SYSHRTRAININGEVENTS").ToString & ",?)"
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection
            myExec.Parameters.Clear()
            myExec.Parameters.AddWithValue("@sSTAFFID", If(myStaffID, ""))
            Try
                myExec.ExecuteNonQuery()
            Finally
                myExec.Parameters.Clear()
            End Try

        Catch myError

            cMsgBoxOK("OK", "There Was An Error Adding The Course", "Error", False, False)

        End Try

        PopStaffCurrentCourses()

    End Sub

    ''' <summary>
    ''' Fills the current-courses grid from the enrolment join, then appends attendance rows of type
    ''' Training for this staff member or for staff ID '-1'. The appended rows leave
    ''' SYSHRSTAFFTRAINING empty.
    ''' </summary>
    Private Sub PopStaffCurrentCourses()

        Dim myOldColumn As String
        Dim myTraining As Recordset
        Dim myDataAdaptor As OleDbDataAdapter
        Dim myDataTable As DataTable
        Dim myRow As DataRow
        Dim myError As Exception

        Try

            mySQLString = "SELECT agHRSTAFFTRAINING.SYSHRSTAFFTRAINING, agHRTRAININGCOURSES.sCOURSENAME AS [Course Name], " &
"agHRTRAININGEVENTS.dSTART AS [Start], agHRTRAININGEVENTS.dEND AS [End], agHRTRAININGLEVELS.sDESC AS [Level], " &
"agHRTRAININGCOURSES.iLEVELS FROM agHRTRAININGLEVELS RIGHT OUTER JOIN " &
"agHRSTAFFTRAINING ON agHRTRAININGLEVELS.SYSHRTRAININGLEVELS = agHRSTAFFTRAINING.iLEVELID LEFT OUTER JOIN " &
"agHRTRAININGCOURSES RIGHT OUTER JOIN agHRTRAININGEVENTS ON " &
"agHRTRAININGCOURSES.SYSHRTRAININGCOURSES = agHRTRAININGEVENTS.iCOURSEID ON " &
"agHRSTAFFTRAINING.iEVENTID = agHRTRAININGEVENTS.SYSHRTRAININGEVENTS " &
"WHERE agHRSTAFFTRAINING.sSTAFFID=?"

            myDataAdaptor = New OleDbDataAdapter(mySQLString, myDad.myOleConnection)
            myDataAdaptor.SelectCommand.Parameters.AddWithValue("@sSTAFFID", If(myStaffID, ""))
            myDataTable = New DataTable("Current Courses")
            myDataAdaptor.Fill(myDataTable)
            gridTraining.DataSource = myDataTable

            mySQLString = "SELECT sNAME AS [Name], sNOTES AS [Level], dSTART, dEND FROM agHRSTAFFATTENDANCE WHERE sTYPE='Training' AND (sSTAFFID=? OR sSTAFFID='-1')"
            myTraining = OpenStaticRecordset(mySQLString, myStaffID)

            If myTraining.RecordCount > 0 Then

                myTraining.MoveFirst()

                While myTraining.EOF = False

                    myRow = myDataTable.NewRow
                    myRow("Course Name") = FixNull(myTraining.Fields("Name").Value)
                    myRow("Start") = myTraining.Fields("dSTART").Value
                    myRow("End") = myTraining.Fields("dEND").Value
                    myRow("Level") = FixNull(myTraining.Fields("Level").Value)
                    myDataTable.Rows.Add(myRow)

                    myTraining.MoveNext()

                End While

            End If

            myTraining.Close()

            ' The grid has columns only once it has been bound, so the hiding and date formats
            ' wait for that.
            If gridviewTraining.Columns.Count > 0 Then
                myOldColumn = gridviewTraining.Columns(2).Name.ToString()
                gridviewTraining.Columns("SYSHRSTAFFTRAINING").Visible = False
                gridviewTraining.Columns("iLEVELS").Visible = False
                gridviewTraining.Columns("Start").DisplayFormat.FormatString = "g"
                gridviewTraining.Columns("End").DisplayFormat.FormatString = "g"

            End If

        Catch myError

            cMsgBoxOK("OK", "There Was An Error Popluating Staff Member's Courses", "Error", False, False)

        End Try

    End Sub

    Private Sub PopStaffCourses()

        Dim myDept As Long
        Dim myTrainingEvents As Recordset
        Dim myError As Exception

        Try

            ' Val returns 0 for an empty or non-numeric department, so only events open to
            ' department 0 then match.
            myDept = Val(GetDataFieldWithValues("s3STAFF", "DEPARTMENT", "STAFFID=?", If(myStaffID, "")))
            myTrainingEvents = New Recordset

            ' Selects events that belong to no plan, have both dates, and whose course is linked
            ' to the staff member's department or to department 0.
            mySQLString = "SELECT agHRTRAININGEVENTS.SYSHRTRAININGEVENTS, agHRTRAININGCOURSES.iPREREQ, agHRTRAININGEVENTS.iCOURSEID, agHRTRAININGCOURSES.sCOURSENAME AS [Course Name], " &
"agHRTRAININGEVENTS.dSTART AS Start, agHRTRAININGEVENTS.dEND AS [End] FROM agHRTRAININGDEPTS LEFT OUTER JOIN " &
"agHRTRAININGCOURSES ON " &
"agHRTRAININGDEPTS.iTRAININGDEPTID = agHRTRAININGCOURSES.iDEPARTMENTS RIGHT OUTER JOIN " &
"agHRTRAININGEVENTS ON agHRTRAININGCOURSES.SYSHRTRAININGCOURSES = agHRTRAININGEVENTS.iCOURSEID WHERE " &
"(agHRTRAININGEVENTS.iPLANID IS NULL) AND agHRTRAININGEVENTS.dSTART IS NOT NULL AND agHRTRAININGEVENTS.dEND IS NOT NULL AND (agHRTRAININGDEPTS.iSTAFFDEPTID = " & myDept.ToString & " OR agHRTRAININGDEPTS.iSTAFFDEPTID = 0) "

            ' The list is cleared first so that a reload does not keep earlier events.
            arrayTrainingCourses.Clear()
            myTrainingEvents.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenStatic)

            If myTrainingEvents.RecordCount > 0 Then

                myTrainingEvents.MoveFirst()

                While Not myTrainingEvents.EOF

                    arrayTrainingCourses.Add(New TrainingRecord(myTrainingEvents.Fields("SYSHRTRAININGEVENTS").Value, myTrainingEvents.Fields("Course Name").Value, myTrainingEvents.Fields("Start").Value, myTrainingEvents.Fields("End").Value))
                    myTrainingEvents.MoveNext()

                End While

            End If

            myTrainingEvents.Close()
            gridCourses.DataSource = arrayTrainingCourses

            ' The captions and order apply to the TrainingRecord property columns. SYSID is hidden
            ' and Name, StartDate and EndDate are shown first, in that order.
            If gridviewCourses.Columns.Count > 1 Then
                gridviewCourses.Columns("SYSID").Visible = False
                gridviewCourses.Columns("StartDate").Caption = "Start"
                gridviewCourses.Columns("EndDate").Caption = "End"
                gridviewCourses.Columns("Name").Caption = "Course Name"
                gridviewCourses.Columns("Name").VisibleIndex = 0
                gridviewCourses.Columns("StartDate").VisibleIndex = 1
                gridviewCourses.Columns("EndDate").VisibleIndex = 2
                gridviewCourses.Columns("StartDate").DisplayFormat.FormatString = "g"
                gridviewCourses.Columns("EndDate").DisplayFormat.FormatString = "g"

            End If

        Catch myError

            cMsgBoxOK("OK", "There Was An Error Populating Staff Member's Courses", "Error", False, False)

        End Try

    End Sub

End Class
