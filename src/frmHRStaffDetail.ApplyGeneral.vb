Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports System.Math
Imports ADODB
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Loads one staff member's training plans into a grid, saves the general-details tab, and adds
    ''' sales outlets to an in-memory list. PopStaffPlans reads plans for the staff member's
    ''' department through ADODB into arrayTrainingPlans, which is bound to gridPlans. The apply
    ''' button works in one of two ways. When myStaffID is set, it writes only the fields whose
    ''' on-screen value differs from the cached myStaffInfo. When it is Nothing, it inserts a new
    ''' staff record, its detail, hours and contact rows, then adopts the new ID. SQL goes through
    ''' the shared mySQLString and myExec, and LoadForm refreshes the form after every click.
    ''' </summary>
    Private Sub PopStaffPlans()
        Try
            ' The staff member's department ID comes from GetDataDouble, which returns 0 when no
            ' row matches. With 0, the filter below matches only plans whose department is 0.
            Dim dbl As Long = CType(GetDataDouble("s3STAFF", "DEPARTMENT", "STAFFID='" & myStaffID & "'"), Long)
            ' Plans are reached from events through plan detail, course and department joins, so
            ' one plan can appear on several rows. DISTINCT on occurrence, name and plan ID
            ' collapses these. Rows with iSTAFFDEPTID = 0 are included for every staff member,
            ' alongside rows for the member's own department.
            mySQLString = "SELECT DISTINCT agHRTRAININGEVENTS.iOCCURENCE, agHRTRAININGPLANS.sPLANNAME AS [Plan Name], agHRTRAININGPLANS.SYSHRTRAININGPLANS " & _
            "FROM agHRTRAININGDEPTS LEFT OUTER JOIN " & _
            "agHRTRAININGCOURSES ON agHRTRAININGDEPTS.iTRAININGDEPTID = agHRTRAININGCOURSES.iDEPARTMENTS RIGHT OUTER JOIN " & _
            "agHRTRAININGPLANDETAIL ON agHRTRAININGCOURSES.SYSHRTRAININGCOURSES = agHRTRAININGPLANDETAIL.iCOURSEID LEFT OUTER JOIN " & _
            "agHRTRAININGPLANS ON agHRTRAININGPLANDETAIL.iPLANID = agHRTRAININGPLANS.SYSHRTRAININGPLANS RIGHT OUTER JOIN " & _
            "agHRTRAININGEVENTS ON agHRTRAININGPLANS.SYSHRTRAININGPLANS = agHRTRAININGEVENTS.iPLANID " & _
            "WHERE(agHRTRAININGPLANS.SYSHRTRAININGPLANS Is Not NULL) AND (agHRTRAININGDEPTS.iSTAFFDEPTID = 0 OR agHRTRAININGDEPTS.iSTAFFDEPTID=" & dbl.ToString & ")"
            Dim rs As New ADODB.Recordset
            ' A keyset cursor is used so that RecordCount returns a real count. A forward-only
            ' cursor would report -1, and the loop below would be skipped.
            rs.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
            ' The list is cleared before refilling so repeated calls do not stack duplicates. If
            ' an exception occurs after this point, the grid is left showing an empty or partial
            ' list.
            arrayTrainingPlans.Clear()
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                Do Until rs.EOF
                    ' Each row becomes a TrainingRecord holding the occurrence number and the plan
                    ' name. Both dates are New Date, which is Date.MinValue.
                    arrayTrainingPlans.Add(New TrainingRecord(CLng(rs.Fields("iOCCURENCE").Value), CStr(rs.Fields("Plan Name").Value), New Date, New Date))
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
            gridPlans.DataSource = arrayTrainingPlans
            ' Grid columns are generated from TrainingRecord's properties once the list is bound.
            ' The count check keeps the column lookups by name from running against a grid that
            ' has not generated them yet.
            If gridviewPlans.Columns.Count > 1 Then
                gridviewPlans.Columns("SYSID").Visible = False
                gridviewPlans.Columns("StartDate").Visible = False
                gridviewPlans.Columns("EndDate").Visible = False
                gridviewPlans.Columns("Name").Caption = "Plan Name"
            End If

        Catch ex As Exception
            ' Any failure, whether in the lookup, the query or a field conversion, produces this
            ' single generic message. No detail from the exception is shown.
            cMsgBoxOK("OK", "There Was An Error Populating Staff Member's Plans", "Error", False, False)
        End Try

    End Sub
    ''' <summary>
    ''' Builds "SELECT TOP 1 field FROM table WHERE where AND field IS NOT NULL" and runs it as a
    ''' scalar on the OleDb connection. myWhere must arrive already quoted. A missing row yields
    ''' Nothing, which converts to 0.0, and the IS NOT NULL clause keeps DBNull from reaching the
    ''' conversion. This overwrites mySQLString and myExec.CommandText, so no caller may call it
    ''' between building a statement and executing it.
    ''' </summary>
    Function GetDataDouble(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As Double
        Dim myNewSeed As Double = 0.0
        mySQLString = "SELECT TOP 1 " & myField & " FROM " & myTable & " WHERE " & myWhere & " AND " & myField & " IS NOT NULL"
        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection
        ' A non-numeric field value fails the implicit conversion to Double, and the exception
        ' propagates to the caller.
        myNewSeed = myExec.ExecuteScalar
        Return myNewSeed
    End Function
    ''' <summary>
    ''' The mode depends on myStaffID. A set ID updates the existing record field by field. Nothing
    ''' means the form holds a new staff member that must be inserted.
    ''' </summary>
    Private Sub bttnApplyGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnApplyGeneral.Click
        Dim pblnRecordChanged As Boolean
        ' Each control is compared with the value cached in myStaffInfo, and only differing fields
        ' go to UpdateField. The value is passed already quoted, with single quotes doubled, so
        ' O'Neil becomes 'O''Neil'. s3STAFF is keyed by STAFFID and agHRSTAFFDETAIL by sSTAFFID.
        ' Updates are issued one at a time, so those made before a failure stay written.
        If Not myStaffID Is Nothing Then
            Try
                pblnRecordChanged = False
                If myStaffInfo.Forename <> txtForename.Text Then
                    UpdateField("s3STAFF", "FORENAME", "'" & txtForename.Text.ToString.Replace("'", "''") & "'", "STAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Surname <> txtSurname.Text Then
                    UpdateField("s3STAFF", "SURNAME", "'" & txtSurname.Text.ToString.Replace("'", "''") & "'", "STAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Title <> txtTitle.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sTITLE", "'" & txtTitle.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Address1 <> txtAddress1.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sADDRESS1", "'" & txtAddress1.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Address2 <> txtAddress2.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sADDRESS2", "'" & txtAddress2.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Address3 <> txtAddress3.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sADDRESS3", "'" & txtAddress3.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Address4 <> txtAddress4.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sADDRESS4", "'" & txtAddress4.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.PostCode <> txtPostcode.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sPOSTCODE", "'" & txtPostcode.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                ' An empty phone box is skipped entirely, so clearing it writes nothing. Numeric
                ' text is compared as a Double, so "0123" equals a cached 123 and is not
                ' rewritten. Text that is not numeric, such as text with spaces, is always
                ' written.
                If txtHomePhone.Text <> "" Then
                    If Not IsNumeric(txtHomePhone.Text) OrElse myStaffInfo.HomePhone <> CType(txtHomePhone.Text, Double) Then
                        UpdateField("agHRSTAFFDETAIL", "sHOMEPHONE", "'" & txtHomePhone.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                        pblnRecordChanged = True
                    End If
                End If
                If txtMobilePhone.Text <> "" Then
                    If Not IsNumeric(txtMobilePhone.Text) OrElse myStaffInfo.MobilePhone <> CType(txtMobilePhone.Text, Double) Then
                        UpdateField("agHRSTAFFDETAIL", "sMOBILEPHONE", "'" & txtMobilePhone.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                        pblnRecordChanged = True
                    End If
                End If
                If myStaffInfo.EMail <> txtEMail.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sEMAIL", "'" & txtEMail.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.EContact <> txtEContact.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sECONTACT", "'" & txtEContact.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.EAddress1 <> txtEAddress1.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sEADDRESS1", "'" & txtEAddress1.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.EAddress2 <> txtEAddress2.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sEADDRESS2", "'" & txtEAddress2.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.EAddress3 <> txtEAddress3.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sEADDRESS3", "'" & txtEAddress3.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.EAddress4 <> txtEAddress4.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sEADDRESS4", "'" & txtEAddress4.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.EPostCode <> txtEPostcode.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sEPOSTCODE", "'" & txtEPostcode.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.ERelationship <> txtERelationship.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sERELATIONSHIP", "'" & txtERelationship.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                ' ENABLED is stored as the text "True" or "False". Unticking the box also stamps
                ' dEND with today's date in MM/dd/yyyy form. Re-ticking it leaves dEND as it was.
                If myStaffInfo.Enabled <> chkEnabled.Checked Then
                    UpdateField("s3STAFF", "ENABLED", "'" & chkEnabled.Checked.ToString & "'", "STAFFID='" & myStaffID.ToString & "'")
                    If chkEnabled.Checked = False Then
                        UpdateField("agHRSTAFFDETAIL", "dEND", "'" & Format(Now, "MM/dd/yyyy") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    End If
                    pblnRecordChanged = True
                End If
                If myStaffInfo.CanSell <> chkCanSell.Checked Then
                    UpdateField("s3STAFF", "CANSELL", "'" & chkCanSell.Checked.ToString & "'", "STAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.NINumber <> txtNINumber.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sNINUMBER", "'" & txtNINumber.Text.ToString.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If

                ' The combo holds a department name, which is converted to its SYSID by name. If
                ' the lookup returns 0 because no department has that name, nothing is written and
                ' the change is not counted.
                If myStaffInfo.Department <> comboDeptGen.EditValue Then
                    Dim LngNewValue As Long = CType(GetDataDouble("s3STAFFDEPARTMENTS", "SYSID", "DEPARTMENT='" & Convert.ToString(comboDeptGen.EditValue).Replace("'", "''") & "'"), Long)
                    If LngNewValue <> 0 Then
                        UpdateField("s3STAFF", "DEPARTMENT", LngNewValue.ToString(), "STAFFID='" & myStaffID.ToString & "'")
                        pblnRecordChanged = True
                    End If
                End If

                ' The date of birth is compared as text. Text that cannot be parsed as a date
                ' throws in the CType. The outer Catch then reports an error, while the fields
                ' written above remain saved.
                If myStaffInfo.DOB <> txtDOB.Text Then
                    UpdateField("agHRSTAFFDETAIL", "dDATEOFBIRTH", "'" & Format(CType(txtDOB.Text, Date), "MM/dd/yyyy") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.ID <> txtID.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sUNIQUEID", "'" & txtID.Text.Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                If myStaffInfo.Notes <> memoNotes.Text Then
                    UpdateField("agHRSTAFFDETAIL", "sNOTES", "'" & CStr(memoNotes.Text).Replace("'", "''") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                ' When the emergency-phone grid has been edited, all contact rows for this staff
                ' member are deleted and rebuilt from the grid. Each rebuilt row gets a fresh seed
                ' from GetNewSeed. An empty grid leaves the staff member with no contact rows.
                If blnEPhoneChanged = True Then
                    mySQLString = "DELETE FROM agHRSTAFFECONT WHERE sSTAFFID='" & myStaffID & "'"
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    myExec.ExecuteNonQuery()
                    Dim myDataRow As DataRow
                    For iAloop = 0 To gridviewEPhone.RowCount - 1
                        myDataRow = gridviewEPhone.GetDataRow(iAloop)
                        ' iNUMBER is inserted as quoted text taken from the grid cell's string
                        ' form.
                        mySQLString = "INSERT INTO agHRSTAFFECONT (SYSHRSTAFFECONT, sSTAFFID, sDESC, iNUMBER) VALUES (" & _
                        GetNewSeed(myDad).ToString & ",'" & _
                        myStaffID & "','" & _
                        myDataRow.Item("sDESC").ToString.Replace("'", "''") & "','" & _
                        myDataRow.Item("iNUMBER").ToString.Replace("'", "''") & "')"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                    Next
                    pblnRecordChanged = True
                End If
                ' The start date is written only when blnStartDateChanged is set, rather than by
                ' comparing against myStaffInfo.
                If blnStartDateChanged = True Then
                    UpdateField("agHRSTAFFDETAIL", "dSTART", "'" & Format(CType(txtStartDate.Text, Date), "MM/dd/yyyy") & "'", "sSTAFFID='" & myStaffID.ToString & "'")
                    pblnRecordChanged = True
                End If
                ' The success message appears only if at least one write happened. Audit runs
                ' after every update pass that does not throw, even when nothing changed.
                If pblnRecordChanged = True Then
                    cMsgBoxOK("OK", "Changes Applied Successfully", "Apply Changes", False, False)
                End If

                Audit()
            Catch ex As Exception
                cMsgBoxOK("OK", "There Was An Error Applying Changes", "Error", False, False)
            End Try
        Else
            ' A new record needs at least one of forename or surname, plus a department value in
            ' the combo.
            If txtForename.Text <> "" Or txtSurname.Text <> "" Then
                If Not comboDeptGen.EditValue Is Nothing And comboDeptGen.EditValue <> "" Then
                    Try
                        ' Two seeds are drawn. lngStaffSeed is the s3STAFF SYSID.
                        ' lngStaffDetailSeed becomes the STAFFID text that links the s3STAFF,
                        ' agHRSTAFFDETAIL, hours and contact rows, and it later becomes myStaffID.
                        Dim lngStaffSeed As Long = GetNewSeed(myDad)
                        Dim lngStaffDetailSeed As Long = GetNewSeed(myDad)
                        Dim dblDeptID As Long
                        ' A SelectedIndex of -1, which happens when text is typed rather than
                        ' picked, gives department 0 at first.
                        If comboDeptGen.SelectedIndex >= 0 Then
                            dblDeptID = CLng(arrDepts(comboDeptGen.SelectedIndex))
                        Else
                            dblDeptID = 0
                        End If
                        ' USERID is always inserted as 0. CANSELL and ENABLED are inserted as
                        ' "True"/"False" text, as on the update path.
                        mySQLString = "INSERT INTO s3STAFF (SYSID,STAFFID,FORENAME,SURNAME,USERID,CANSELL, ENABLED,DEPARTMENT) VALUES (" & lngStaffSeed.ToString & ",'" & lngStaffDetailSeed.ToString & "','" & txtForename.Text.Replace("'", "''") & "','" & txtSurname.Text.Replace("'", "''") & "',0,'" & chkCanSell.Checked.ToString & "','" & chkEnabled.Checked.ToString & "'," & dblDeptID.ToString & ")"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                        ' After the insert, the department is looked up by name. When found, it
                        ' replaces the ID taken from arrDepts, so the name lookup wins whenever it
                        ' succeeds.
                        Dim lngNewValue As Long = CType(GetDataDouble("s3STAFFDEPARTMENTS", "SYSID", "DEPARTMENT='" & Convert.ToString(comboDeptGen.EditValue).Replace("'", "''") & "'"), Long)
                        If lngNewValue <> 0 Then
                            UpdateField("s3STAFF", "DEPARTMENT", lngNewValue.ToString(), "STAFFID='" & lngStaffDetailSeed.ToString & "'")
                        End If
                        Dim lngnewSeed As Long = GetNewSeed(myDad)
                        ' The detail row sets dSTARTROLE to today and iBRADFORD to 0. An
                        ' unparseable start date throws while this string is built. By then the
                        ' s3STAFF row already exists, and the Catch only shows a message.
                        mySQLString = "INSERT INTO agHRSTAFFDETAIL (SYSHRSTAFFDETAIL, sSTAFFID, sTITLE, sHOMEPHONE, sADDRESS1, sADDRESS2, sADDRESS3, sADDRESS4, sPOSTCODE, sECONTACT, sEADDRESS1, sEADDRESS2, sEADDRESS3, sEADDRESS4, sEPOSTCODE, sERELATIONSHIP, dSTART, dSTARTROLE, sNINUMBER, iBRADFORD, sUNIQUEID, sNOTES) VALUES (" & lngnewSeed.ToString & "," & _
                        lngStaffDetailSeed.ToString & ",'" & _
                        txtTitle.Text.Replace("'", "''") & "','" & _
                        txtHomePhone.Text.Replace("'", "''") & "','" & _
                        txtAddress1.Text.Replace("'", "''") & "','" & _
                        txtAddress2.Text.Replace("'", "''") & "','" & _
                        txtAddress3.Text.Replace("'", "''") & "','" & _
                        txtAddress4.Text.Replace("'", "''") & "','" & _
                        txtPostcode.Text.Replace("'", "''") & "','" & _
                        txtEContact.Text.Replace("'", "''") & "','" & _
                        txtEAddress1.Text.Replace("'", "''") & "','" & _
                        txtEAddress2.Text.Replace("'", "''") & "','" & _
                        txtEAddress3.Text.Replace("'", "''") & "','" & _
                        txtEAddress4.Text.Replace("'", "''") & "','" & _
                        txtEPostcode.Text.Replace("'", "''") & "','" & _
                        txtERelationship.Text.Replace("'", "''") & "','" & _
                        Format(CType(txtStartDate.Text, Date), "MM/dd/yyyy") & "','" & _
                        Format(Now, "MM/dd/yyyy") & "','" & _
                        txtNINumber.Text.Replace("'", "''") & "',0,'" & _
                        txtID.Text.Replace("'", "''") & "','" & memoNotes.Text.Replace("'", "''") & "')"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                        ' The date of birth is optional. It is written by a separate UPDATE only
                        ' when the text parses as a date.
                        If Not IsDate(txtDOB.Text) Then
                        Else
                            mySQLString = "UPDATE agHRSTAFFDETAIL SET dDATEOFBIRTH='" & Format(CType(txtDOB.Text, Date), "MM/dd/yyyy") & "' WHERE sSTAFFID='" & lngStaffDetailSeed.ToString & "'"
                            myExec.CommandText = mySQLString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If
                        Dim lngNewSeed2 As Long = GetNewSeed(myDad)
                        ' Each new staff member gets a single hours row for week 1.
                        mySQLString = "INSERT INTO agHRSTAFFHOURS (SYSHRSTAFFHOURS, sSTAFFID,iWEEK) VALUES (" & lngNewSeed2.ToString & ",'" & lngStaffDetailSeed.ToString & "',1)"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()
                        If blnEPhoneChanged = True Then
                            ' Existing contacts for the brand-new ID are deleted before the grid
                            ' rows are inserted, following the same rebuild pattern as the update
                            ' path.
                            mySQLString = "DELETE FROM agHRSTAFFECONT WHERE sSTAFFID='" & lngStaffDetailSeed.ToString & "'"
                            myExec.CommandText = mySQLString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                            Dim myDataRow As DataRow
                            For iAloop = 0 To gridviewEPhone.RowCount - 1
                                myDataRow = gridviewEPhone.GetDataRow(iAloop)
                                mySQLString = "INSERT INTO agHRSTAFFECONT (SYSHRSTAFFECONT, sSTAFFID, sDESC, iNUMBER) VALUES (" & _
                                GetNewSeed(myDad).ToString & ",'" & _
                                lngStaffDetailSeed.ToString & "','" & _
                                myDataRow.Item("sDESC").ToString.Replace("'", "''") & "','" & _
                                myDataRow.Item("iNUMBER").ToString.Replace("'", "''") & "')"
                                myExec.CommandText = mySQLString
                                myExec.Connection = myDad.myOleConnection
                                myExec.ExecuteNonQuery()
                            Next
                        End If
                        ' Adopting the new ID makes the next click take the update path, so a
                        ' second click does not insert a duplicate. Parent.Name receives the ID
                        ' through implicit conversion to a string.
                        myStaffID = lngStaffDetailSeed
                        Parent.Name = lngStaffDetailSeed
                        ' A row added to the owning form's staff table shows the new staff member
                        ' in its list without a reload. The Name column is forename and surname
                        ' joined by a space.
                        Dim myDataRow2 As DataRow = myMum.myStaffTable.NewRow()
                        myDataRow2.Item("Name") = txtForename.Text & " " & txtSurname.Text
                        myDataRow2.Item("Division") = comboDivision.SelectedItem
                        myDataRow2.Item("StaffID") = myStaffID
                        myDataRow2.Item("Department") = comboDeptGen.SelectedItem
                        myMum.myStaffTable.Rows.Add(myDataRow2)
                        Audit()
                    Catch ex As Exception
                        cMsgBoxOK("OK", "There Was An Error Saving Staff Details", "Error", False, False)
                    End Try
                Else
                    cMsgBoxOK("OK", "Please Select A Department", "Error", False, False)
                End If
            Else
                cMsgBoxOK("OK", "Please Enter A Name", "Error", False, False)
            End If
        End If
        ' LoadForm runs after every click, including validation messages and caught errors, so the
        ' form always reloads from its current state.
        LoadForm()
    End Sub

    ''' <summary>
    ''' Adds the combo's selected outlet to myOutletTable unless its SYSID already matches an
    ''' sOUTLETID there. Nothing is saved to the database here; blnOutletsChanged marks the table
    ''' for a later save. A SelectedIndex of -1 makes arrOutlet(-1) throw, which lands in the Catch.
    ''' </summary>
    Private Sub bttnOutletAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOutletAdd.Click
        Try
            Dim pblnExists As Boolean = False

            ' The loop keeps scanning after a match. This only sets the flag again and does not
            ' change the result.
            For iAloop = 0 To myOutletTable.Rows.Count - 1
                If arrOutlet(comboOutlet.SelectedIndex).SYSID = myOutletTable.Rows(iAloop).Item("sOUTLETID") Then
                    pblnExists = True
                End If

            Next
            If pblnExists = False Then
                Dim myDataRow As DataRow = myOutletTable.NewRow
                Dim pstrDefault As String
                Dim pstrCodeReqd As String
                ' The first outlet added to an empty table becomes the default. Each later outlet
                ' is added as not default.
                If myOutletTable.Rows.Count = 0 Then
                    pstrDefault = "True"
                Else
                    pstrDefault = "False"
                End If
                If chkCodeReq.Checked = True Then
                    pstrCodeReqd = "True"
                Else
                    pstrCodeReqd = "False"
                End If
                ' New rows start with SYSID 0, and sSTAFFOUTLETID is taken from myStaffOutletID.
                ' "Code Req" and "Default" are stored as "True"/"False" text.
                myDataRow("SYSID") = 0
                myDataRow("sSTAFFOUTLETID") = myStaffOutletID
                myDataRow("sOUTLETID") = arrOutlet(comboOutlet.SelectedIndex).SYSID
                myDataRow("Sales Outlet") = comboOutlet.Text
                myDataRow("Code Req") = pstrCodeReqd
                myDataRow("Default") = pstrDefault
                myOutletTable.Rows.Add(myDataRow)
                gridSalesOutlets.DataSource = myOutletTable
                blnOutletsChanged = True
            Else
                cMsgBoxOK("Ok", "This Outlet already exists in the List and cannot be Added again.", "Error", False, False)
            End If
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Adding The Outlet", "Error", False, False)
        End Try
    End Sub


End Class
