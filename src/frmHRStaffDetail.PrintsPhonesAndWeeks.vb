' Handles the fingerprint, phone-contact, photo, sign-in-card and weekly-hours parts of the staff
' detail form. Fingerprints go through a state machine kept in the text of bttnInsert: "New Print"
' starts the reader, sensor plug events start capture, and each acquired image is drawn into
' picPrint and extracted into arrTempSignIn. Saving then writes that template into the agHRPRINT
' column for the focused finger row. Weekly hours live in agHRSTAFFHOURS, one row per staff member
' and week number. Rows whose sSTAFFID is '-1' act as named templates, told apart by sDESC. Most
' database work shares the form-level myExec command and mySQLString or myExecString.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports System.IO
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub bttnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnInsert.Click
        ' The button text is the only record of the capture state, so each branch sets the text
        ' the next click expects.
        Select Case bttnInsert.Text
            Case "New Print"
                ' Initializing the reader here lets the SensorPlug handler start capture on any
                ' attached sensor.
                myReader.Initialize()
                myReader.CapInitialize()
                Me.bttnCancelPrint.Visible = True
                bttnInsert.Text = "Save Print To Selected Finger"
            Case "Save Print To Selected Finger"
                Try
                    Dim FingerColumn As String = ""
                    ' The five print grid rows map in order to thumb through little finger. Any
                    ' other row handle leaves FingerColumn empty.
                    Select Case Me.gridviewPrint.FocusedRowHandle
                        Case 0
                            FingerColumn = "iTHUMB"
                        Case 1
                            FingerColumn = "iINDEX"
                        Case 2
                            FingerColumn = "iMIDDLE"
                        Case 3
                            FingerColumn = "iRING"
                        Case 4
                            FingerColumn = "iLITTLE"
                    End Select
                    ' InsertTemplate can only update an existing agHRPRINT row, so this check and
                    ' the insert below must run before it.
                    mySQLString = "SELECT TOP 1 sSTAFFID FROM agHRPRINT WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "'"
                    myExec.Connection = myDad.myOleConnection
                    myExec.CommandText = mySQLString

                    If myExec.ExecuteScalar Is Nothing Then
                        Dim newSeed As Int64 = GetNewSeed(myDad)
                        mySQLString = "INSERT INTO agHRPRINT (SYSHRPRINT,sSTAFFID) VALUES (" & newSeed.ToString & ",'" & Replace(myStaffID, "'", "''") & "')"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                    End If
                    ' arrTempSignIn holds the template that myReader_ImageAcquired last extracted.
                    InsertTemplate(FingerColumn, arrTempSignIn, myStaffID, arrTempSignIn.Length)

                    ' The reader is shut down and the text reset only after a successful save. If
                    ' an exception is thrown, the form stays in "Save Print To Selected Finger"
                    ' mode so the user can retry.
                    myReader.CapFinalize()
                    myReader.Finalize()
                    Me.bttnCancelPrint.Visible = False
                    bttnInsert.Text = "New Print"
                Catch ex As Exception
                    cMsgBoxOK("OK", "There Was An Error Saving The Fingerprint", "Error", False, False)
                End Try
                ' Runs whether or not the save succeeded, so the grid reflects what is actually
                ' stored.
                PopPrints()
        End Select
    End Sub

    Private Sub myReader_ImageAcquired(ByVal sender As System.Object, ByVal e As AxGrFingerXLib._IGrFingerXCtrlEvents_ImageAcquiredEvent) Handles myReader.ImageAcquired

        ' A device context for the whole screen is borrowed only to render the raw image into
        ' myPrint. It is released once the bitmap is built.
        Dim dc As Integer = GetDC(0)

        Me.myReader.CapRawImageToHandle(e.rawImage, e.width, e.height, dc, myPrint)
        ' The bitmap is scaled to the picture box size. The previous image is disposed only after
        ' the new one is assigned, so the box never shows a disposed image.
        Dim bmp As New Drawing.Bitmap(myPrint, Me.picPrint.Width, Me.picPrint.Height)
        Dim oldImage As Drawing.Image = Me.picPrint.Image
        Me.picPrint.Image = bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()

        Me.picPrint.Update()

        ReleaseDC(0, dc)

        ' Each acquired image replaces the template in arrTempSignIn, so the print saved is always
        ' the latest capture.
        myReader.Extract(e.rawImage, e.width, e.height, e.res, arrTempSignIn, arrTempSignIn.Length)
    End Sub
    ''' <summary>
    ''' Copies the template bytes into a new array and turns them into a string of one character per
    ''' byte. It then writes that string into column Field of the staff member's agHRPRINT row
    ''' through a keyset recordset. It expects the row to exist; otherwise it shows "Nowhere to Put
    ''' the File." Errors are shown as a message, not rethrown.
    ''' </summary>
    Private Sub InsertTemplate(ByVal Field As String, ByVal myTemp As Object, ByVal staffID As String, ByVal size As Short)
        Dim lSize As Short
        Dim arr() As Byte
        Dim strTemp As String
        Dim RS As ADODB.Recordset = Nothing

        Try
            ReDim arr(size)
            Array.Copy(myTemp, arr, size - 1)
            strTemp = ByteToString(arr)
            lSize = strTemp.Length
            RS = New ADODB.Recordset
            Dim strSQL As String = ""
            ' Field is concatenated into the SQL as a column name, so it must be one of the five
            ' finger columns chosen in bttnInsert_Click.
            strSQL = "SELECT " & Field & " FROM agHRPRINT where sSTAFFID='" & Replace(staffID.ToString, "'", "''") & "';"
            RS.Open(strSQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
            If RS.RecordCount > 0 Then
                RS.Fields(Field).Value = strTemp
                RS.Update()
            Else
                cMsgBoxOK("Ok", "Nowhere to Put the File.", "Error", False, False)
            End If
            RS.Close()
        Catch ex As Exception
            cMsgBoxOK("Ok", "There was an Error Saving the File.", "Error", False, False)
        Finally
            ' The recordset is still open here only when an exception interrupted the normal path.
            ' Any pending edit is cancelled first so that Close does not fail on it.
            If RS IsNot Nothing AndAlso (RS.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then
                If RS.EditMode <> ADODB.EditModeEnum.adEditNone Then RS.CancelUpdate()
                RS.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Each byte becomes the character with the same code through Chr, so the string has exactly
    ''' one character per byte. For example, bytes 65, 66 give "AB".
    ''' </summary>
    Private Function ByteToString(ByVal myBytes As Byte()) As String
        Dim a = myBytes.Length, i As Integer = 0, myReturned As String = ""
        'Loops to convert the array into a string
        For i = 0 To a - 1
            myReturned = myReturned & Chr(myBytes(i))
        Next

        Return myReturned
    End Function


    ''' <summary>
    ''' Stops capture and returns the button to "New Print" without saving. Any template already
    ''' extracted stays in arrTempSignIn.
    ''' </summary>
    Private Sub bttnCancelPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnCancelPrint.Click
        myReader.CapFinalize()
        myReader.Finalize()
        Me.bttnInsert.Text = "New Print"
        Me.bttnCancelPrint.Visible = False
    End Sub

    Private Sub myReader_SensorPlug(ByVal sender As System.Object, ByVal e As AxGrFingerXLib._IGrFingerXCtrlEvents_SensorPlugEvent) Handles myReader.SensorPlug
        ' Capture starts per sensor id, so each sensor plugged in after initialization begins
        ' feeding ImageAcquired.
        myReader.CapStartCapture(e.idSensor)
    End Sub

    Private Sub myReader_SensorUnplug(ByVal sender As System.Object, ByVal e As AxGrFingerXLib._IGrFingerXCtrlEvents_SensorUnplugEvent) Handles myReader.SensorUnplug
        myReader.CapStopCapture(e.idSensor)
    End Sub

    ''' <summary>
    ''' Prints the staff sign-in card report for this staff member, filtered by the SYSID looked up
    ''' from s3STAFF. The button is disabled while it works, and the report is closed and disposed
    ''' in Finally whatever happens.
    ''' </summary>
    Private Sub bttnBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBarcode.Click
        Dim myReport As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
        Try
            bttnBarcode.Enabled = False
            myReport = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            myReport.Load("\\reportserver.example\Reports\StaffLoginCard.rpt")


            Dim myView As New frmCRView

            ' An empty cnstDOCPRINTER leaves the printer stored in the report.
            If cnstDOCPRINTER <> "" Then
                myReport.PrintOptions.PrinterName = cnstDOCPRINTER
            End If

            myView.crRPT.ReportSource = myReport
            myView.crRPT.Zoom(1)

            mySQLString = "SELECT SYSID FROM s3STAFF WHERE STAFFID='" & Replace(myStaffID, "'", "''") & "'"
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection

            ' If no s3STAFF row matches, ExecuteScalar returns Nothing and ToString throws. The
            ' Catch then shows the printing error.
            Dim sysID = myExec.ExecuteScalar.ToString

            Dim myFormulaString As String = "{s3STAFF.SYSID} =" & sysID

            myView.crRPT.SelectionFormula = myFormulaString
            myView.crRPT.RefreshReport()
            ' Prints one copy, collated, with 0, 0 as the page range.
            myReport.PrintToPrinter(1, True, 0, 0)
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Printing The Sign-In Barcode", "Error", False, False)


        Finally
            bttnBarcode.Enabled = True
            If myReport IsNot Nothing Then
                myReport.Close()
                myReport.Dispose()
            End If
        End Try

    End Sub

    Private Sub scrollEdit_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrollEdit.VisibleChanged
        ' The attendance grid is locked while scrollEdit is shown and unlocked when it hides.
        If Me.scrollEdit.Visible = True Then
            Me.gridStaffAttendance.Enabled = False
        Else
            Me.gridStaffAttendance.Enabled = True
        End If
    End Sub

    Private Sub bttnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRemove.Click
        Try
            ' With no focused row, GetDataRow returns Nothing and the indexer throws, which lands
            ' in the error message.
            Dim myDataRow As DataRow = gridviewStaffAttendance.GetDataRow(gridviewStaffAttendance.FocusedRowHandle)

            ' The grid's SYSID column holds the agHRSTAFFATTENDANCE key.
            mySQLString = "DELETE FROM agHRSTAFFATTENDANCE WHERE SYSHRSTAFFATTENDANCE=" & myDataRow("SYSID").ToString
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()
        Catch ex As Exception
            cMsgBoxOK("OK", "Error Removing Selected Item", "Error", False, False)
        End Try
    End Sub

    Private Sub RadioGroup3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radiogroupRate.SelectedIndexChanged

    End Sub

    Private Sub RadioGroup2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radiogroupEmpType.SelectedIndexChanged

    End Sub

    Private Sub XtraScrollableControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XtraScrollableControl1.Click

    End Sub

    Private Sub PanelControl3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelControl3.Paint

    End Sub

    Private Sub comboDateStart_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboDateStart.EditValueChanged
        ' The calendar dates are compared, so radioDay shows only when both dates fall on the
        ' same day.
        If CDate(comboDateStart.EditValue).Date = CDate(comboDateEnd.EditValue).Date Then
            Me.radioDay.Visible = True
        Else
            Me.radioDay.Visible = False
        End If
    End Sub

    Private Sub comboDateEnd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboDateEnd.EditValueChanged
        ' Repeats the start-date check, so changing either date keeps radioDay in step.
        If CDate(comboDateStart.EditValue).Date = CDate(comboDateEnd.EditValue).Date Then
            Me.radioDay.Visible = True
        Else
            Me.radioDay.Visible = False
        End If
    End Sub

    Private Sub bttnRemovePhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRemovePhone.Click
        ' The focused grid row is resolved to its own data row, so sorting and deleted rows do
        ' not shift which myPhoneTable row is removed. With no row focused there is none to remove.
        If gridviewEPhone.GetDataRow(gridviewEPhone.FocusedRowHandle) Is Nothing Then Exit Sub
        gridviewEPhone.GetDataRow(gridviewEPhone.FocusedRowHandle).Delete()
        blnEPhoneChanged = True
    End Sub

    ''' <summary>
    ''' Every cell edit marks the phone table as changed, as adding and removing rows do.
    ''' </summary>
    Private Sub gridviewEPhone_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gridviewEPhone.CellValueChanged
        blnEPhoneChanged = True
    End Sub

    ''' <summary>
    ''' Only empty cells are editable, so a filled phone value is read-only once focus lands on it.
    ''' For example, a blank sDESC can be typed in, but moving onto one that holds "Home" turns
    ''' editing off. Negative row handles and hidden columns are skipped.
    ''' </summary>
    Private Sub gridviewEPhone_FocusedColumnChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles gridviewEPhone.FocusedColumnChanged
        If Not gridviewEPhone.FocusedColumn Is Nothing Then
            If gridviewEPhone.FocusedRowHandle >= 0 And gridviewEPhone.FocusedColumn.VisibleIndex >= 0 Then
                ' The data row is indexed by the grid column's ColumnHandle, taken as a column
                ' position.
                If FixNull(gridviewEPhone.GetDataRow(gridviewEPhone.FocusedRowHandle).Item(e.FocusedColumn.ColumnHandle)) = "" Then
                    gridviewEPhone.OptionsBehavior.Editable = True
                Else
                    gridviewEPhone.OptionsBehavior.Editable = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same empty-cell rule as the column handler when focus moves to another row. The
    ''' new row comes from e.FocusedRowHandle.
    ''' </summary>
    Private Sub gridviewEPhone_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridviewEPhone.FocusedRowChanged
        If Not gridviewEPhone.FocusedColumn Is Nothing Then
            If gridviewEPhone.FocusedRowHandle >= 0 And gridviewEPhone.FocusedColumn.VisibleIndex >= 0 Then
                If FixNull(gridviewEPhone.GetDataRow(e.FocusedRowHandle).Item(gridviewEPhone.FocusedColumn.ColumnHandle)) = "" Then
                    gridviewEPhone.OptionsBehavior.Editable = True
                Else
                    gridviewEPhone.OptionsBehavior.Editable = False
                End If
            End If
        End If
    End Sub

    Private Sub bttnAddPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAddPhone.Click
        ' The new row gets a fresh seed key and the staff id right away. sDESC starts as "", so
        ' the editable rule above lets the user fill it in.
        Dim myNewRow As DataRow = myPhoneTable.NewRow
        myNewRow.Item("SYSHRSTAFFECONT") = GetNewSeed(myDad)
        myNewRow.Item("sSTAFFID") = myStaffID.ToString
        myNewRow.Item("sDESC") = ""
        myPhoneTable.Rows.Add(myNewRow)
        blnEPhoneChanged = True
    End Sub

    Private Sub txtStartDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartDate.EditValueChanged
        ' Edits made while blnLoading is set come from filling the form, not from the user, so
        ' they are not flagged.
        If blnLoading = False Then
            blnStartDateChanged = True
        End If
    End Sub

    Private Sub bttnOpenPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOpenPic.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Dim strFileName As String = OpenFileDialog1.FileName
        ' Photos are keyed by the numeric SYSID from s3STAFF, not by the staff id string.
        Dim staffDBID As Long = CLng(GetDataField("s3STAFF", "SYSID", "STAFFID='" & Replace(myStaffID.ToString, "'", "''") & "'"))
        'Put the GUY Image into the database
        Dim myCleanUpNum As Long
        mySQLString = "SELECT SYSID FROM s3STAFFIMAGES WHERE STAFFID=" & staffDBID.ToString
        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection
        ' When no image row exists, ExecuteScalar returns Nothing and CLng turns it into 0. That
        ' leads to creating a row with a new seed.
        myCleanUpNum = CLng(myExec.ExecuteScalar)
        If myCleanUpNum = Nothing Or myCleanUpNum = 0 Then
            myCleanUpNum = GetNewSeed(myDad)
            mySQLString = "INSERT INTO s3STAFFIMAGES (SYSID, STAFFID) VALUES (" & myCleanUpNum.ToString & "," & staffDBID.ToString & ")"
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()
        End If

        ' The chosen file is stored into the IMAGE column of that row. PopStaffInfo then reloads
        ' the form so the new picture shows.
        PutFileIntoDB("IMAGE", "s3STAFFIMAGES", "SYSID=" & myCleanUpNum.ToString, strFileName, myDad)
        PopStaffInfo()
    End Sub

    Private Sub comboWeek_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboWeek.SelectedValueChanged
        ' In template view the times come from template rows (sSTAFFID '-1') with the selected
        ' template's sDESC. Week numbers are SelectedIndex + 1, so index 0 is week 1.
        If pnlTemplateHour.Visible Then
            GetStaffTimes("sSTAFFID='-1' AND iWEEK=" & (comboWeek.SelectedIndex + 1).ToString & " AND sDESC='" & Replace(comboTemplates.Text, "'", "''") & "'")
        Else
            ' With no week selected, every day box is cleared and disabled before the time editors
            ' are refreshed.
            If comboWeek.SelectedIndex = -1 Then
                chkMonday.Checked = False
                chkMonday.Enabled = False
                chkTuesday.Checked = False
                chkTuesday.Enabled = False
                chkWednesday.Checked = False
                chkWednesday.Enabled = False
                chkThursday.Checked = False
                chkThursday.Enabled = False
                chkFriday.Checked = False
                chkFriday.Enabled = False
                chkSaturday.Checked = False
                chkSaturday.Enabled = False
                chkSunday.Checked = False
                chkSunday.Enabled = False
                RefreshTimeEdits()
            Else
                chkMonday.Enabled = True
                chkTuesday.Enabled = True
                chkWednesday.Enabled = True
                chkThursday.Enabled = True
                chkFriday.Enabled = True
                chkSaturday.Enabled = True
                chkSunday.Enabled = True
                GetStaffTimes("sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & (comboWeek.SelectedIndex + 1).ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds week Count + 1 for this staff member; with three weeks listed, the new row gets iWEEK
    ''' 4.
    ''' </summary>
    Private Sub bttnAddWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAddWeek.Click
        Try
            myExecString = "INSERT INTO agHRSTAFFHOURS (SYSHRSTAFFHOURS,sSTAFFID, iWEEK) VALUES (" & GetNewSeed(myDad).ToString & ",'" & Replace(myStaffID.ToString, "'", "''") & "'," & Me.comboWeek.Properties.Items.Count + 1 & ")"
            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()

            ' Only the first week gets a start date and an opening OUT punch.
            If Me.comboWeek.Properties.Items.Count + 1 = 1 Then
                Dim DaytoAdd As Integer = 0
                ' The offset counts days since Monday, so Monday is 0 and Sunday is 6. On a
                ' Wednesday the default start is the Monday two days earlier.
                Select Case Now.DayOfWeek

                    Case DayOfWeek.Monday
                        DaytoAdd = 0
                    Case DayOfWeek.Tuesday
                        DaytoAdd = 1
                    Case DayOfWeek.Wednesday
                        DaytoAdd = 2
                    Case DayOfWeek.Thursday
                        DaytoAdd = 3
                    Case DayOfWeek.Friday
                        DaytoAdd = 4
                    Case DayOfWeek.Saturday
                        DaytoAdd = 5
                    Case DayOfWeek.Sunday
                        DaytoAdd = 6
                End Select
                ' With no date picked in dateWeek, the week starts on the Monday of the current
                ' week. On a Friday, for example, that is four days back.
                Dim myDate = Now.AddDays(-DaytoAdd)
                If Not Me.dateWeek.EditValue Is Nothing Then
                    myDate = dateWeek.DateTime
                End If
                ' The date is written as MM/dd/yyyy text inside the SQL.
                myExecString = "UPDATE agHRSTAFFHOURS SET dWEEKSTART='" & Format(myDate, "MM/dd/yyyy") & "' WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=1"
                myExec.CommandText = myExecString
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()

                ' The OUT record uses the current time and date, each formatted as text.
                myExecString = "INSERT INTO agHRINOUT (SYSHRINOUT, sSTAFFID, bSTATUS, dTIME, dDATE) VALUES (" & GetNewSeed(myDad).ToString & ",'" & Replace(myStaffID, "'", "''") & "','OUT','" & Format(Now, "HH:mm:ss") & "','" & Format(Now, "MM/dd/yyyy") & "')"
                myExec.CommandText = myExecString
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()
            End If
            ' Reloads the week list so the combo count matches the rows in the database for the
            ' next add.
            PopStaffHourSchedAndTimes()
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Adding The Week", "Error", False, False)
        End Try

    End Sub

    Private Sub bttnRemoveWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRemoveWeek.Click

        Try
            ' The last remaining week cannot be removed.
            If Me.comboWeek.Properties.Items.Count <> 1 Then
                If cMsgBox("Yes", "No", "Remove Selected Week?", "Remove Week", False, False) = 1 Then
                    ' comboWeek.Text is used as the week number to delete, so it must parse as an
                    ' integer.
                    myExecString = "DELETE FROM agHRSTAFFHOURS WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & CInt(Me.comboWeek.Text)
                    myExec.CommandText = myExecString
                    myExec.Connection = myDad.myOleConnection
                    myExec.ExecuteNonQuery()

                    ' Shifts every later week down by one to close the gap. Removing week 2 of 4
                    ' (SelectedIndex 1): the pass for 1 matches nothing, since week 2 is gone,
                    ' then 3 becomes 2 and 4 becomes 3. Ascending order matters, because each
                    ' target number has just been vacated.
                    For iAloop = Me.comboWeek.SelectedIndex To Me.comboWeek.Properties.Items.Count - 1
                        myExecString = "UPDATE agHRSTAFFHOURS SET iWEEK=" & iAloop.ToString & " WHERE iWEEK=" & (iAloop + 1).ToString & " AND sSTAFFID='" & Replace(myStaffID, "'", "''") & "'"
                        myExec.CommandText = myExecString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                    Next

                    PopStaffHourSchedAndTimes()
                End If
            End If
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Removing The Selected Week", "Error", False, False)
        End Try

    End Sub

    Private Sub bttnHourView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnHourView.Click
        ' The button text records which panel is shown. The template panel and pnlApply are shown
        ' together, and the staff hours panel is hidden.
        If bttnHourView.Text = "View Templates" Then
            pnlTemplateHour.Visible = True
            panelcontrol.Visible = False
            pnlApply.Visible = True
            bttnHourView.Text = "View Staff Member's Hours"
        Else
            pnlTemplateHour.Visible = False
            panelcontrol.Visible = True
            pnlApply.Visible = False
            bttnHourView.Text = "View Templates"
        End If
    End Sub

    Private Sub pnlTemplateHour_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlTemplateHour.VisibleChanged
        ' Template names are loaded only once, the first time the panel shows with an empty list.
        ' New templates added later do not appear until the list is cleared.
        If pnlTemplateHour.Visible = True And comboTemplates.Properties.Items.Count = 0 Then
            mySQLString = "SELECT DISTINCT sDESC FROM agHRSTAFFHOURS WHERE sSTAFFID='-1'"
            Dim myRead As New ADODB.Recordset
            myRead.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

            If myRead.RecordCount > 0 Then
                myRead.MoveFirst()
                While Not myRead.EOF
                    comboTemplates.Properties.Items.Add(myRead.Fields("sDESC").Value)
                    myRead.MoveNext()
                End While
            End If
            myRead.Close()
        End If
    End Sub

    Private Sub comboTemplates_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboTemplates.SelectedValueChanged
        ' The week combo is rebuilt for the chosen template first, so the SelectedIndex used in
        ' the next call refers to that template's weeks.
        PopWeekCombo("sSTAFFID='-1' AND sDESC='" & Replace(comboTemplates.Text, "'", "''") & "'")
        GetStaffTimes("sSTAFFID='-1' AND iWEEK=" & (comboWeek.SelectedIndex + 1).ToString & " AND sDESC='" & Replace(comboTemplates.Text, "'", "''") & "'")
    End Sub

End Class
