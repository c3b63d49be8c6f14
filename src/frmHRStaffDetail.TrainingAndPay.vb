' Handles the training and pay parts of the staff detail form: booking training courses for one
' staff member, switching the course grid between single courses and plan courses, choosing
' training levels, working out an hourly rate from salary and rostered hours, and filling the
' fingerprint grid. The routines share form-level state: myStaffID names the staff member, myDad
' supplies the user id and both ADO and OleDb connections, and the single command object myExec
' and the string mySQLString are reused by every query. Because of that sharing, each routine sets
' CommandText, Connection and Parameters again right before it executes.
Imports System.Data.OleDb
Imports GARTATEC.s3GBLib
Imports ADODB
Imports DevExpress.XtraEditors
Imports System.Math
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Chooses its behaviour from the button caption that bttnView_Click sets, so those captions
    ''' must match the Case strings exactly. Any other caption does nothing.
    ''' </summary>
    Private Sub bttnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAdd.Click

        Dim myNoClash As Boolean = True
        ' Resolves the logged-in user's STAFFID from their USERID. The name of that staff member
        ' later goes into the attendance row as the authoriser.
        Dim myAuth As String = GetDataField("s3STAFF", "STAFFID", "USERID=" & myDad.UserId.ToString)
        Select Case bttnAdd.Text
            Case "Add Course"
                ' The row comes from the focused grid row. With no focused row it is Nothing and
                ' nothing is booked.
                Dim myCourseRow As TrainingRecord = DirectCast(gridviewCourses.GetRow(gridviewCourses.FocusedRowHandle), TrainingRecord)
                If myCourseRow IsNot Nothing Then

                    Try
                        mySQLString = "SELECT dSTART, dEND, bHALFDAY, bPAYED FROM agHRTRAININGEVENTS WHERE SYSHRTRAININGEVENTS=" & myCourseRow.SYSID.ToString
                        Dim myTrainingRec As Recordset = New Recordset
                        myTrainingRec.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                        If myTrainingRec.RecordCount > 0 Then
                            myTrainingRec.MoveFirst()
                            Dim myEndDate As Date = CDate(myTrainingRec.Fields("dEND").Value)
                            Dim myStartDate As Date = CDate(myTrainingRec.Fields("dSTART").Value)
                            Dim myCheckRec As Recordset = New Recordset
                            ' Treats any attendance row for this staff member whose date range
                            ' matches either bracketed condition as a clash. Dates are written
                            ' month-first so the database reads them in that order whatever the
                            ' local format.
                            mySQLString = "SELECT * FROM agHRSTAFFATTENDANCE WHERE (dSTART<='" & Format(myStartDate, "MM/dd/yyyy") & "' AND dEND >='" & Format(myStartDate, "MM/dd/yyyy") & "' AND sSTAFFID='" & SQLSafe(myStaffID) & "') OR (dSTART<='" & Format(myEndDate, "MM/dd/yyyy") & "' AND dEND >='" & Format(myStartDate, "MM/dd/yyyy") & "' AND sSTAFFID='" & SQLSafe(myStaffID) & "')"
                            myCheckRec.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                            If myCheckRec.RecordCount > 0 Then
                                myNoClash = False
                            End If
                            myCheckRec.Close()


                            ' Nothing is written when a clash was found. Otherwise two rows are
                            ' inserted: a link between the staff member and the event, and an
                            ' attendance entry covering the event dates.
                            If myNoClash = True Then
                                Dim mySeed As Long
                                'Now Write Details
                                mySeed = s3GBCode.GetNewSeed(myDad)
                                mySQLString = "INSERT INTO agHRSTAFFTRAINING (SYSHRSTAFFTRAINING, iEVENTID, sSTAFFID) VALUES (" & mySeed.ToString & "," & myCourseRow.SYSID.ToString & ",?)"
                                myExec.CommandText = mySQLString
                                myExec.Connection = myDad.myOleConnection
                                ' OleDb binds "?" placeholders by position, not by name.
                                ' Parameters must be added in the same order as the placeholders,
                                ' and old ones are cleared first because myExec is shared.
                                myExec.Parameters.Clear()
                                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID.ToString)
                                myExec.ExecuteNonQuery()

                                mySeed = s3GBCode.GetNewSeed(myDad)
                                ' The name is looked up first: the lookup runs through myExec and mySQLString.
                                Dim myAuthName As String = GetDataField("s3staff", "FORENAME", "STAFFID='" & SQLSafe(myAuth) & "'") & " " & GetDataField("s3staff", "SURNAME", "STAFFID='" & SQLSafe(myAuth) & "'")
                                mySQLString = "INSERT INTO agHRSTAFFATTENDANCE (SYSHRSTAFFATTENDANCE, sSTAFFID, dSTART, dEND, sTYPE, sAUTHORISEDBY, bPAYED,bHALFDAY ) VALUES  (" & mySeed.ToString & ",?,'" & Format(myStartDate, "MM/dd/yyyy") & "','" & Format(myEndDate, "MM/dd/yyyy") & "', 'Training', ?, ?, ?)"
                                myExec.CommandText = mySQLString
                                myExec.Connection = myDad.myOleConnection
                                myExec.Parameters.Clear()
                                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID.ToString)
                                myExec.Parameters.AddWithValue("@sAUTHORISEDBY", myAuthName)
                                ' The paid and half-day flags are copied from the training event,
                                ' so the attendance entry inherits them. They are passed as
                                ' strings.
                                myExec.Parameters.AddWithValue("@bPAYED", myTrainingRec.Fields("bPAYED").Value.ToString)
                                myExec.Parameters.AddWithValue("@bHALFDAY", myTrainingRec.Fields("bHALFDAY").Value.ToString)
                                myExec.ExecuteNonQuery()


                                ' Reloads the current-courses list so the new booking shows at
                                ' once.
                                PopStaffCurrentCourses()
                            Else
                                s3GBCode.cMsgBoxOK("OK", GetDataField("s3staff", "FORENAME", "STAFFID='" & SQLSafe(myStaffID) & "'") & " " & GetDataField("s3staff", "SURNAME", "STAFFID='" & SQLSafe(myStaffID) & "'") & " is not available for training on these dates", "Dates Unavailable", False, False)

                            End If


                        End If
                        myTrainingRec.Close()



                    Catch ex As Exception
                        ' Any failure in the lookups or inserts ends up here. Work already
                        ' executed before the failure is not undone.
                        s3GBCode.cMsgBoxOK("OK", "There Was An Error Adding The Course", "Error", False, False)
                    End Try

                End If
            ' Books every course in the grid together. A first pass checks all courses for
            ' clashes, and only if none clashes does a second pass write anything, so one clash
            ' stops the whole plan.
            Case "Add Plan Courses"

                Try
                    For iAloop = 0 To gridviewCourses.RowCount - 1

                        Dim myPlanRow As TrainingRecord = DirectCast(gridviewCourses.GetRow(iAloop), TrainingRecord)
                        ' GetDate runs through myExec too. That is harmless here because each
                        ' later insert resets the command text and parameters.
                        Dim myStart As Date = GetDate("agHRTRAININGEVENTS", "dSTART", "SYSHRTRAININGEVENTS=" & myPlanRow.SYSID.ToString)
                        Dim myFinish As Date = GetDate("agHRTRAININGEVENTS", "dEND", "SYSHRTRAININGEVENTS=" & myPlanRow.SYSID.ToString)
                        Dim myCheckRec2 As Recordset = New Recordset
                        mySQLString = "SELECT * FROM agHRSTAFFATTENDANCE WHERE (dSTART<='" & Format(myStart, "MM/dd/yyyy") & "' AND dEND >='" & Format(myStart, "MM/dd/yyyy") & "' AND sSTAFFID='" & SQLSafe(myStaffID) & "') OR (dSTART<='" & Format(myFinish, "MM/dd/yyyy") & "' AND dEND >='" & Format(myStart, "MM/dd/yyyy") & "' AND sSTAFFID='" & SQLSafe(myStaffID) & "')"
                        myCheckRec2.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                        If myCheckRec2.RecordCount > 0 Then
                            myNoClash = False
                        End If
                        myCheckRec2.Close()

                    Next
                    ' myNoClash starts True and is only ever set False, so a single clashing
                    ' course in the first loop keeps this branch from running.
                    If myNoClash = True Then
                        For iAloop = 0 To gridviewCourses.RowCount - 1

                            Dim myPlanRow As TrainingRecord = DirectCast(gridviewCourses.GetRow(iAloop), TrainingRecord)
                            Dim myTrainingRec As Recordset = New Recordset
                            mySQLString = "SELECT dSTART, dEND, bHALFDAY, bPAYED FROM agHRTRAININGEVENTS WHERE SYSHRTRAININGEVENTS=" & myPlanRow.SYSID.ToString
                            myTrainingRec.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                            ' A course whose event row is not found is skipped silently, while the
                            ' rest of the plan is still booked.
                            If myTrainingRec.RecordCount > 0 Then
                                Dim mySeed As Long
                                'Now Write Details
                                mySeed = s3GBCode.GetNewSeed(myDad)
                                mySQLString = "INSERT INTO agHRSTAFFTRAINING (SYSHRSTAFFTRAINING, iEVENTID, sSTAFFID) VALUES (" & mySeed.ToString & "," & myPlanRow.SYSID.ToString & ",?)"
                                myExec.CommandText = mySQLString
                                myExec.Connection = myDad.myOleConnection
                                myExec.Parameters.Clear()
                                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID)
                                myExec.ExecuteNonQuery()
                                Dim myStartDate As Date = CDate(myTrainingRec.Fields("dSTART").Value)
                                Dim myEndDate As Date = CDate(myTrainingRec.Fields("dEND").Value)
                                mySeed = s3GBCode.GetNewSeed(myDad)
                                ' Unlike the single-course branch, this name is built from
                                ' myStaffID rather than from the user's STAFFID in myAuth.
                                Dim myAuthName As String = GetDataField("s3staff", "FORENAME", "STAFFID='" & SQLSafe(myStaffID) & "'") & " " & GetDataField("s3staff", "SURNAME", "STAFFID='" & SQLSafe(myStaffID) & "'")
                                ' The placeholder order is staff id, authoriser, paid, half day.
                                ' The parameters below follow that same order.
                                mySQLString = "INSERT INTO agHRSTAFFATTENDANCE (SYSHRSTAFFATTENDANCE, sSTAFFID, dSTART, dEND, sTYPE, sAUTHORISEDBY, bPAYED, bHALFDAY) VALUES (" & mySeed.ToString & ",?,'" & Format(myStartDate, "MM/dd/yyyy") & "','" & Format(myEndDate, "MM/dd/yyyy") & "', 'Training', ?, ?, ?)"
                                myExec.CommandText = mySQLString
                                myExec.Connection = myDad.myOleConnection
                                myExec.Parameters.Clear()
                                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID)
                                myExec.Parameters.AddWithValue("@sAUTHORISEDBY", myAuthName)
                                myExec.Parameters.AddWithValue("@bPAYED", myTrainingRec.Fields("bPAYED").Value.ToString)
                                myExec.Parameters.AddWithValue("@bHALFDAY", myTrainingRec.Fields("bHALFDAY").Value.ToString)
                                myExec.ExecuteNonQuery()

                            End If
                            myTrainingRec.Close()
                        Next
                        PopStaffCurrentCourses()

                    Else
                        s3GBCode.cMsgBoxOK("OK", GetDataField("s3staff", "FORENAME", "STAFFID='" & SQLSafe(myStaffID) & "'") & " " & GetDataField("s3staff", "SURNAME", "STAFFID='" & SQLSafe(myStaffID) & "'") & " is not available for training on these dates", "Dates Unavailable", False, False)

                    End If
                Catch ex As Exception
                    s3GBCode.cMsgBoxOK("OK", "There Was An Error Adding The Plan Courses", "Error", False, False)
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL string literal. For
    ''' example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SQLSafe(ByVal myValue As String) As String
        Return Replace(myValue, "'", "''")
    End Function

    ''' <summary>
    ''' Builds the query from its raw arguments and returns the first column of the first row as a
    ''' Date. The where clause must be complete and already escaped by the caller.
    ''' </summary>
    Public Function GetDate(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As Date
        Dim mySQL As String = "SELECT " & myField & " FROM " & myTable & " WHERE " & myWhere
        myExec.CommandText = mySQL
        myExec.Connection = myDad.myOleConnection
        myExec.Parameters.Clear()
        ' Clears parameters because myExec may still hold those of an earlier insert, which would
        ' not match this query.
        Return CDate(myExec.ExecuteScalar())

    End Function

    ''' <summary>
    ''' Toggles between two modes and rewrites both button captions. bttnAdd_Click reads the new
    ''' caption to decide what to book.
    ''' </summary>
    Private Sub bttnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnView.Click
        Select Case bttnView.Text
            Case "View Plans"
                ' Columns are cleared and the data source detached before repopulating, so the
                ' grid rebuilds its columns from the new source rather than keeping those of the
                ' previous mode.
                gridviewCourses.Columns.Clear()
                gridCourses.DataSource = Nothing
                PopStaffPlans()
                pnlPlans.Visible = True
                bttnView.Text = "View Courses"
                bttnAdd.Text = "Add Plan Courses"
                ReFreshPlanCourses()
            Case "View Courses"
                gridviewCourses.Columns.Clear()
                gridCourses.DataSource = Nothing
                PopStaffCourses()
                pnlPlans.Visible = False
                bttnView.Text = "View Plans"
                bttnAdd.Text = "Add Course"


        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the level choices whenever the focused training row changes. Clearing the combo
    ''' first stops stale levels from a previous row from remaining.
    ''' </summary>
    Private Sub gridviewTraining_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridviewTraining.FocusedRowChanged
        comboCurrLvl.Properties.Items.Clear()
        comboCurrLvl.Text = ""

        Dim myrowview As DataRow = gridviewTraining.GetDataRow(e.FocusedRowHandle)
        If myrowview IsNot Nothing Then
            If s3GBCode.FixNull(myrowview("iLEVELS").ToString) <> "" Then
                ' iLEVELS identifies a group of levels, and every description in that group
                ' becomes a choice.
                mySQLString = "SELECT sDESC FROM agHRTRAININGLEVELS WHERE iLEVELID = " & myrowview("iLEVELS").ToString
                Dim myLevels As New Recordset
                myLevels.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                If myLevels.RecordCount > 0 Then
                    myLevels.MoveFirst()
                    While Not myLevels.EOF
                        comboCurrLvl.Properties.Items.Add(myLevels.Fields("sDESC").Value)
                        myLevels.MoveNext()
                    End While

                End If
                myLevels.Close()

            End If
            ' A non-empty SYSHRSTAFFTRAINING means the staff member already holds this training.
            ' In that case the combo shows an ellipsis button and the update button is offered,
            ' otherwise a plain drop-down and no update button.
            If s3GBCode.FixNull(myrowview("SYSHRSTAFFTRAINING")) <> "" Then
                comboCurrLvl.Properties.Buttons(0).Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis

                bttnUpdateLevel.Visible = True
            Else
                comboCurrLvl.Properties.Buttons(0).Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Down
                bttnUpdateLevel.Visible = False
            End If


        End If

    End Sub
    ''' <summary>
    ''' Derives an hourly rate from txtSalary according to the pay-type radio group, using the
    ''' weekly hours stored in agHRSTAFFHOURS for this staff member.
    ''' </summary>
    Private Sub CalcRateOfPay()
        'Calc hrs
        If txtSalary.EditValue <> "" Then
            Try
                Dim myHrsNum As Double = 0
                Dim myDayNum As Integer
                Dim myHrsRec As Recordset = New Recordset
                mySQLString = "SELECT * FROM agHRSTAFFHOURS WHERE sSTAFFID='" & SQLSafe(myStaffID.ToString) & "'"
                myHrsRec.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                If myHrsRec.RecordCount > 0 Then
                    ' myDayNum is the number of hours rows, not the number of working days. It
                    ' divides the summed hours below.
                    myDayNum = myHrsRec.RecordCount
                    myHrsRec.MoveFirst()
                    While Not myHrsRec.EOF
                        ' Adds the whole-hour length of each day's start/finish pair. A day with
                        ' either time missing adds 0. For example, 09:00 to 17:00 on five days
                        ' adds 40.
                        myHrsNum = myHrsNum + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dMONSTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dMONFIN").Value)) + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dTUESTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dTUEFIN").Value)) + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dWEDSTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dWEDFIN").Value)) + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dTHUSTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dTHUFIN").Value)) + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dFRISTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dFRIFIN").Value)) + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dSATSTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dSATFIN").Value)) + GetDateDiffNull(s3GBCode.FixNull(myHrsRec.Fields("dSUNSTART").Value), s3GBCode.FixNull(myHrsRec.Fields("dSUNFIN").Value))
                        myHrsRec.MoveNext()
                    End While
                End If
                myHrsRec.Close()

                ' A zero total would mean dividing by zero for the annual case, so the label falls
                ' back to £0.
                If myHrsNum <> 0 Then
                    Select Case radiogroupRate.SelectedIndex
                        Case 0
                            lblRate.Text = txtSalary.Text & " per hour"
                        ' Selection 1 leaves the label as it was.
                        Case 1

                        Case 2
                            'Annual salary
                            lblRate.Text = "£" & Math.Round(((txtSalary.EditValue / 52) / (myHrsNum / myDayNum)), 2).ToString & " per hour"
                    End Select
                Else
                    lblRate.Text = "£0 per hour"
                End If
            Catch ex As Exception
                s3GBCode.cMsgBoxOK("OK", "There Was An Error Calculating The Rate Of Pay", "Error", False, False)
            End Try
        Else
            lblRate.Text = "£0 per hour"
        End If


    End Sub
    ''' <summary>
    ''' Gives the hours between two date strings, or 0 when either is empty. This lets blank roster
    ''' slots count as no work.
    ''' </summary>
    Public Function GetDateDiffNull(ByVal myStartDate As String, ByVal myEndDate As String) As Double
        If myStartDate <> "" And myEndDate <> "" Then
            Return DateDiff(DateInterval.Hour, CDate(myStartDate), CDate(myEndDate))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Saves the chosen level against the focused staff-training row, but only for rows that
    ''' already have a SYSHRSTAFFTRAINING key.
    ''' </summary>
    Private Sub bttnUpdateLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnUpdateLevel.Click
        Dim myrowview As DataRow = gridviewTraining.GetDataRow(gridviewTraining.FocusedRowHandle)
        If comboCurrLvl.Text <> "" Then
            Try
                If s3GBCode.FixNullDbl(myrowview("SYSHRSTAFFTRAINING")) <> 0 Then
                    ' Finds the level's own key by matching both the level group and the chosen
                    ' description.
                    Dim myLvlID As Long = GetDataDouble("agHRTRAININGLEVELS", "SYSHRTRAININGLEVELS", "iLEVELID=" & myrowview("iLEVELS").ToString & " AND sDESC='" & SQLSafe(comboCurrLvl.Text) & "'")
                    mySQLString = "UPDATE agHRSTAFFTRAINING SET iLEVELID=" & myLvlID.ToString & " WHERE SYSHRSTAFFTRAINING=" & myrowview("SYSHRSTAFFTRAINING").ToString
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    myExec.Parameters.Clear()
                    myExec.ExecuteNonQuery()

                End If
            Catch ex As Exception
                s3GBCode.cMsgBoxOK("OK", "There Was An Error Updating The Level", "Error", False, False)
            End Try
            ' The course list is reloaded even after a failed update.
            PopStaffCurrentCourses()
        End If


    End Sub

    ''' <summary>
    ''' Recalculates the displayed rate on every edit of the salary box.
    ''' </summary>
    Private Sub txtSalary_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSalary.EditValueChanged
        CalcRateOfPay()
    End Sub
    ''' <summary>
    ''' Marks with "X" each finger that has a stored print. The row positions are tied to the order
    ''' PopPrintTable adds them: thumb, index, middle, ring, little.
    ''' </summary>
    Private Sub PopPrints()
        'populate Table
        Try
            mySQLString = "SELECT * FROM agHRPRINT WHERE sSTAFFID='" & SQLSafe(myStaffID) & "'"
            Dim myPrintRec As Recordset = New Recordset
            myPrintRec.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
            ' Only the first agHRPRINT row for the staff member is read. Marks are only ever set
            ' here and never removed.
            If myPrintRec.RecordCount > 0 Then
                myPrintRec.MoveFirst()
                If s3GBCode.FixNull(myPrintRec.Fields("iTHUMB").Value) <> "" Then
                    myPrintTable.Rows(0)("Print") = "X"
                End If
                If s3GBCode.FixNull(myPrintRec.Fields("iINDEX").Value) <> "" Then
                    myPrintTable.Rows(1)("Print") = "X"
                End If
                If s3GBCode.FixNull(myPrintRec.Fields("iMIDDLE").Value) <> "" Then
                    myPrintTable.Rows(2)("Print") = "X"
                End If
                If s3GBCode.FixNull(myPrintRec.Fields("iRING").Value) <> "" Then
                    myPrintTable.Rows(3)("Print") = "X"
                End If
                If s3GBCode.FixNull(myPrintRec.Fields("iLITTLE").Value) <> "" Then
                    myPrintTable.Rows(4)("Print") = "X"
                End If
            End If
            myPrintRec.Close()
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Populating The Fingerprint Grid", "Error", False, False)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the fixed five-row finger table and binds it to gridPrint. The column check makes
    ''' later calls do nothing, so the rows are never duplicated and keep the positions PopPrints
    ''' expects.
    ''' </summary>
    Private Sub PopPrintTable()
        Dim myColumnMine As DataColumn
        Dim myrowview As DataRow
        If myPrintTable.Columns.Count = 0 Then
            myColumnMine = New DataColumn
            myColumnMine.ColumnName = "Finger"
            myColumnMine.DataType = GetType(System.String)
            myColumnMine.Caption = "Finger"
            myPrintTable.Columns.Add(myColumnMine)

            myColumnMine = New DataColumn
            myColumnMine.ColumnName = "Print"
            myColumnMine.DataType = GetType(System.String)
            myColumnMine.Caption = "Print"
            myPrintTable.Columns.Add(myColumnMine)


            myrowview = myPrintTable.NewRow()
            myrowview("Finger") = "Thumb"
            myPrintTable.Rows.Add(myrowview)

            myrowview = myPrintTable.NewRow()
            myrowview("Finger") = "Index Finger"
            myPrintTable.Rows.Add(myrowview)

            myrowview = myPrintTable.NewRow()
            myrowview("Finger") = "Middle Finger"
            myPrintTable.Rows.Add(myrowview)

            myrowview = myPrintTable.NewRow()
            myrowview("Finger") = "Ring Finger"
            myPrintTable.Rows.Add(myrowview)

            myrowview = myPrintTable.NewRow()
            myrowview("Finger") = "Little Finger"
            myPrintTable.Rows.Add(myrowview)

            gridPrint.DataSource = myPrintTable

        End If

    End Sub

End Class
