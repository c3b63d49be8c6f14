' Loads one staff member's HR record into the detail form and keeps a parallel copy of the loaded
' values in myStaffInfo. A single joined query over the staff, department and HR detail tables
' fills the edit controls. The same method then fills the emergency phone grid, and for an
' existing record it shows a scaled photo and the assigned job role before calling
' CalcEntitleMent. GetStaffPic pulls the photo blob through a temporary file, and
' GetStaffRetailOutlets binds the outlet grid when the staff row names an outlet. mySQLString,
' myPhoneTable and myOutletTable live at form level and are reused, so the tables are cleared
' before each fill.
Imports System.IO
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Data.OleDb
Imports ADODB

Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.UI

Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reads myStaffID and blnNew from the form. Any exception in the whole sequence ends in one
    ''' generic error box, and every step after the failing one is skipped.
    ''' </summary>
    Private Sub PopStaffInfo()
        Dim myAdaptie As System.Data.OleDb.OleDbDataAdapter
        Dim myRecordSet As Recordset

        Try
            ' The WHERE clause filters on the HR detail table, so a staff row with no
            ' agHRSTAFFDETAIL record returns nothing and the controls keep their current contents.
            ' Single quotes in myStaffID are doubled so the literal stays well formed.
            mySQLString = "SELECT s3STAFF.MOBILENO, s3STAFF.FORENAME, s3STAFF.SURNAME, s3STAFF.ROLE, s3STAFF.DIVISION, s3STAFF.CANSELL, s3STAFFDEPARTMENTS.DEPARTMENT, s3STAFF.RETAILOUTLET, s3STAFF.LINEMNGID, s3STAFF.EMAIL, s3STAFF.ENABLED, agHRSTAFFDETAIL.* FROM s3STAFF LEFT OUTER JOIN s3STAFFDEPARTMENTS ON s3STAFF.DEPARTMENT = s3STAFFDEPARTMENTS.SYSID LEFT OUTER JOIN agHRSTAFFDETAIL ON s3STAFF.STAFFID = agHRSTAFFDETAIL.sSTAFFID WHERE agHRSTAFFDETAIL.sSTAFFID = '" & Replace(myStaffID, "'", "''") & "'"

            myRecordSet = New Recordset
            ' A keyset cursor makes ADO report a real RecordCount, which the next check depends
            ' on.
            myRecordSet.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)

            If myRecordSet.RecordCount > 0 Then
                Dim myEmploymentType As String
                Dim myRateType As String

                myRecordSet.MoveFirst()
                ' Each field is written twice, once to the control and once to myStaffInfo, so
                ' myStaffInfo holds the values as loaded.
                txtForename.Text = FixNull(myRecordSet.Fields("FORENAME").Value) : myStaffInfo.Forename = FixNull(myRecordSet.Fields("FORENAME").Value)
                txtSurname.Text = FixNull(myRecordSet.Fields("SURNAME").Value) : myStaffInfo.Surname = FixNull(myRecordSet.Fields("SURNAME").Value)
                txtJobTitle.Text = FixNull(myRecordSet.Fields("ROLE").Value) : myStaffInfo.JobTitle = FixNull(myRecordSet.Fields("ROLE").Value)
                txtTitle.Text = FixNull(myRecordSet.Fields("sTITLE").Value) : myStaffInfo.Title = FixNull(myRecordSet.Fields("sTITLE").Value)
                txtAddress1.Text = FixNull(myRecordSet.Fields("sADDRESS1").Value) : myStaffInfo.Address1 = FixNull(myRecordSet.Fields("sADDRESS1").Value)
                txtAddress2.Text = FixNull(myRecordSet.Fields("sADDRESS2").Value) : myStaffInfo.Address2 = FixNull(myRecordSet.Fields("sADDRESS2").Value)
                txtAddress3.Text = FixNull(myRecordSet.Fields("sADDRESS3").Value) : myStaffInfo.Address3 = FixNull(myRecordSet.Fields("sADDRESS3").Value)
                txtAddress4.Text = FixNull(myRecordSet.Fields("sADDRESS4").Value) : myStaffInfo.Address4 = FixNull(myRecordSet.Fields("sADDRESS4").Value)
                txtPostcode.Text = FixNull(myRecordSet.Fields("sPOSTCODE").Value) : myStaffInfo.PostCode = FixNull(myRecordSet.Fields("sPOSTCODE").Value)
                txtEContact.Text = FixNull(myRecordSet.Fields("sECONTACT").Value) : myStaffInfo.EContact = FixNull(myRecordSet.Fields("sECONTACT").Value)
                txtEAddress1.Text = FixNull(myRecordSet.Fields("sEADDRESS1").Value) : myStaffInfo.EAddress1 = FixNull(myRecordSet.Fields("sEADDRESS1").Value)
                txtEAddress2.Text = FixNull(myRecordSet.Fields("sEADDRESS2").Value) : myStaffInfo.EAddress2 = FixNull(myRecordSet.Fields("sEADDRESS2").Value)
                txtEAddress3.Text = FixNull(myRecordSet.Fields("sEADDRESS3").Value) : myStaffInfo.EAddress3 = FixNull(myRecordSet.Fields("sEADDRESS3").Value)
                txtEAddress4.Text = FixNull(myRecordSet.Fields("sEADDRESS4").Value) : myStaffInfo.EAddress4 = FixNull(myRecordSet.Fields("sEADDRESS4").Value)
                txtEPostcode.Text = FixNull(myRecordSet.Fields("sEPOSTCODE").Value) : myStaffInfo.EPostCode = FixNull(myRecordSet.Fields("sEPOSTCODE").Value)
                chkFlex.Checked = FixNullBool(myRecordSet.Fields("bFLEXTIME").Value)
                ' Both flex panels and the myStaffInfo flag follow the checkbox that was just set
                ' from bFLEXTIME.
                pnlFlex.Visible = chkFlex.Checked : pnlReqFlex.Visible = chkFlex.Checked : myStaffInfo.FlexTime = chkFlex.Checked
                txtOverHours.EditValue = FixNullInt(myRecordSet.Fields("iOVERTIME").Value) : myStaffInfo.OverTimeLimit = FixNullInt(myRecordSet.Fields("iOVERTIME").Value)
                txtSalary.EditValue = FixNull(myRecordSet.Fields("iSALARY").Value)
                ' A blank salary leaves myStaffInfo.Salary at whatever it held before.
                If FixNull(myRecordSet.Fields("iSALARY").Value) <> "" Then myStaffInfo.Salary = FixNull(myRecordSet.Fields("iSALARY").Value)
                txtID.Text = FixNull(myRecordSet.Fields("sUNIQUEID").Value) : myStaffInfo.ID = FixNull(myRecordSet.Fields("sUNIQUEID").Value)
                ' The phone boxes are only written when a value exists, so a blank column leaves
                ' earlier text in place.
                If FixNull(myRecordSet.Fields("sHOMEPHONE").Value) <> "" Then txtHomePhone.Text = myRecordset.Fields("sHOMEPHONE").Value
                If FixNull(myRecordset.Fields("MOBILENO").Value) <> "" Then txtMobilePhone.Text = myRecordset.Fields("MOBILENO").Value
                txtERelationship.Text = FixNull(myRecordSet.Fields("sERELATIONSHIP").Value) : myStaffInfo.ERelationship = FixNull(myRecordSet.Fields("sERELATIONSHIP").Value)
                txtEMail.Text = FixNull(myRecordSet.Fields("EMAIL").Value) : myStaffInfo.EMail = FixNull(myRecordSet.Fields("EMAIL").Value)
                ' The raw date is formatted for display, for example a stored 1985-03-07 shows as
                ' 07/03/1985. myStaffInfo.DOB gets the unformatted value.
                txtDOB.Text = FixNull(myRecordSet.Fields("dDATEOFBIRTH").Value) : If txtDOB.Text <> "" Then txtDOB.Text = Format(CDate(txtDOB.Text), "dd/MM/yyyy")
                myStaffInfo.DOB = FixNull(myRecordSet.Fields("dDATEOFBIRTH").Value)
                memoNotes.Text = FixNull(myRecordSet.Fields("sNOTES").Value) : myStaffInfo.Notes = FixNull(myRecordSet.Fields("sNOTES").Value)
                ' The start date is shown as returned, without the dd/MM/yyyy formatting used for
                ' the other dates, and it is not copied to myStaffInfo.
                txtStartDate.Text = FixNull(myRecordSet.Fields("dSTART").Value)
                txtNINumber.Text = FixNull(myRecordSet.Fields("sNINUMBER").Value) : myStaffInfo.NINumber = FixNull(myRecordSet.Fields("sNINUMBER").Value)
                lblBradfordNo.Text = FixNull(myRecordSet.Fields("iBRADFORD").Value)
                ' In a single-line If, every colon-separated statement belongs to Then.
                ' LineManager is therefore set only when LINEMNGID is present, as forename and
                ' surname looked up separately and joined by a space.
                If myRecordSet.Fields("LINEMNGID").Value IsNot System.DBNull.Value Then comboLine.EditValue = GetDataField("s3STAFF", "FORENAME", "STAFFID='" & Replace(myRecordSet.Fields("LINEMNGID").Value.ToString, "'", "''") & "'") & " " & GetDataField("s3STAFF", "SURNAME", "STAFFID='" & Replace(myRecordSet.Fields("LINEMNGID").Value.ToString, "'", "''") & "'") : myStaffInfo.LineManager = comboLine.EditValue
                comboDivision.EditValue = FixNull(myRecordSet.Fields("DIVISION").Value) : myStaffInfo.Division = FixNull(myRecordSet.Fields("DIVISION").Value)
                comboDepartment.EditValue = FixNull(myRecordSet.Fields("DEPARTMENT").Value)
                comboDeptGen.EditValue = FixNull(myRecordSet.Fields("DEPARTMENT").Value) : myStaffInfo.Department = FixNull(myRecordSet.Fields("DEPARTMENT").Value)
                txtJobTitle.Text = FixNull(myRecordSet.Fields("ROLE").Value)
                ' A blank role start date leaves lblStartTitleDate unchanged.
                If FixNull(myRecordSet.Fields("dSTARTROLE").Value) = "" Then
                Else
                    lblStartTitleDate.Text = FixNull(myRecordSet.Fields("dSTARTROLE").Value)
                    If lblStartTitleDate.Text <> "" Then lblStartTitleDate.Text = Format(CDate(lblStartTitleDate.Text), "dd/MM/yyyy")
                End If
                ' CANSELL and ENABLED are tested by comparing their text with "True", so anything
                ' else, blank included, counts as False.
                If FixNull(myRecordSet.Fields("CANSELL").Value).ToString = "True" Then chkCanSell.Checked = True : chkRoleCanSell.Checked = True : myStaffInfo.CanSell = True Else chkCanSell.Checked = False : chkRoleCanSell.Checked = False : myStaffInfo.CanSell = False
                ' Only disabled staff show the end-date labels, filled from dEND.
                If FixNull(myRecordSet.Fields("ENABLED").Value).ToString = "True" Then chkEnabled.Checked = True : myStaffInfo.Enabled = True : lblEndTitle.Visible = False : lblEndDate.Visible = False Else chkEnabled.Checked = False : myStaffInfo.Enabled = False : lblEndTitle.Visible = True : lblEndDate.Visible = True : lblEndDate.Text = FixNull(myRecordSet.Fields("dEND").Value)
                ' The outlet grid loads only when RETAILOUTLET is not null, and myStaffOutletID
                ' keeps the same id.
                If myRecordSet.Fields("RETAILOUTLET").Value IsNot System.DBNull.Value Then GetStaffRetailOutlets(myRecordSet.Fields("RETAILOUTLET").Value) : myStaffOutletID = myRecordSet.Fields("RETAILOUTLET").Value
                ' Any sTIME other than "Part" selects Full time, blank included.
                If FixNull(myRecordSet.Fields("sTIME").Value) = "Part" Then
                    radiogroupTime.SelectedIndex = 1 : myStaffInfo.TimeType = "Part"
                Else
                    radiogroupTime.SelectedIndex = 0 : myStaffInfo.TimeType = "Full"
                End If
                myEmploymentType = FixNull(myRecordSet.Fields("sEMPTYPE").Value)
                ' An unknown or blank employment type falls back to Permanent at index 0.
                If myEmploymentType = "Temp" Then
                    radiogroupEmpType.SelectedIndex = 1 : myStaffInfo.EmpType = "Temp"
                ElseIf myEmploymentType = "Contract" Then
                    radiogroupEmpType.SelectedIndex = 2 : myStaffInfo.EmpType = "Contract"
                Else
                    radiogroupEmpType.SelectedIndex = 0 : myStaffInfo.EmpType = "Permanent"
                End If
                myRateType = FixNull(myRecordSet.Fields("sSALARYRATE").Value)
                ' Any rate other than Hourly or Monthly selects Yearly, blank included.
                If myRateType = "Hourly" Then
                    radiogroupRate.SelectedIndex = 0 : myStaffInfo.Rate = "Hourly"
                ElseIf myRateType = "Monthly" Then
                    radiogroupRate.SelectedIndex = 1 : myStaffInfo.Rate = "Monthly"
                Else
                    radiogroupRate.SelectedIndex = 2 : myStaffInfo.Rate = "Yearly"
                End If
                If myRecordSet.Fields("iLEAVEENTITLEMENT").Value IsNot System.DBNull.Value Then txtLeave.Text = myRecordSet.Fields("iLEAVEENTITLEMENT").Value : myStaffInfo.LeaveEntitlement = myRecordSet.Fields("iLEAVEENTITLEMENT").Value

            End If
            myRecordSet.Close()

            ' Clearing first stops a repeated call from appending a second set of rows.
            myPhoneTable.Clear()
            mySQLString = "SELECT * FROM agHRSTAFFECONT WHERE sSTAFFID=?"
            myAdaptie = New System.Data.OleDb.OleDbDataAdapter(mySQLString, myDad.myOleConnection)
            ' The positional parameter gets an empty string when myStaffID is Nothing.
            myAdaptie.SelectCommand.Parameters.AddWithValue("?", If(myStaffID, ""))
            myAdaptie.Fill(myPhoneTable)
            gridEPhone.DataSource = myPhoneTable
            ' The columns are renamed only once the grid has generated more than one column from
            ' the table.
            If gridviewEPhone.Columns.Count > 1 Then
                gridviewEPhone.Columns("SYSHRSTAFFECONT").Visible = False
                gridviewEPhone.Columns("sSTAFFID").Visible = False
                gridviewEPhone.Columns("sDESC").Caption = "Type"
                gridviewEPhone.Columns("iNUMBER").Caption = "Phone No."
            End If


            ' A new record has no photo, role assignment or SYSID yet, so this block is skipped.
            If blnNew = False Then
                Dim myImage As Image
                myImage = GetStaffPic(myDad, myStaffID)
                If myImage Is Nothing Then
                    ' With no stored photo, the first image of ImageCollection3 is shown instead.
                    myImage = ImageCollection3.Images.Item(0)
                End If
                Dim myImageSize As Size
                myImageSize = myImage.Size
                Dim myWidth As Integer = myImageSize.Width
                ' The scale factor makes the width 120 and keeps the aspect ratio. A 480 by 360
                ' photo gives 0.25 and is shown at 120 by 90.
                Dim myScaleFactor As Double = CDbl(120 / myWidth)
                picStaff.Image = ScaleImage(myImage, CInt(myScaleFactor * myImage.Width), CInt(myScaleFactor * myImage.Height))
                picStaff.Size = New Size(myScaleFactor * myImage.Width, myScaleFactor * myImage.Height)

                Dim StaffSysID As Long
                ' The staff SYSID is looked up because agCUSTSTAFFASSIGN links by that number, not
                ' by STAFFID.
                StaffSysID = GetDataDouble("s3STAFF", "SYSID", "STAFFID='" & Replace(myStaffID.ToString, "'", "''") & "'")
                mySQLString = "SELECT  agJOBROLES.sJobRole AS ROLE FROM agCUSTSTAFFASSIGN LEFT OUTER JOIN agJOBROLES ON agCUSTSTAFFASSIGN.iRoleID = agJOBROLES.sysJobRoles WHERE agCUSTSTAFFASSIGN.STAFFID=" & StaffSysID.ToString
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                ' ExecuteScalar returns the role from the first row only, so with several
                ' assignments the first one returned is shown.
                lblRole.Text = FixNull(myExec.ExecuteScalar)
            End If
            ' Runs for new and existing records alike.
            CalcEntitleMent(myStaffID)

        Catch ex As Exception
            ' The recordset is closed only if it is still open, since the error may come before or
            ' after the Close call above.
            If myRecordSet IsNot Nothing AndAlso myRecordSet.State <> ObjectStateEnum.adStateClosed Then myRecordSet.Close()
            cMsgBoxOK("OK", "There Was An Error Populating The Staff Member's Information", "Error", False, False)
        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing when the staff member has no row in s3STAFFIMAGES, and the caller then falls
    ''' back to a default image.
    ''' </summary>
    Private Function GetStaffPic(ByRef myMain As frmBellerophon, ByVal StaffID As String) As Image
        Dim myRecord As ADODB.Recordset = New ADODB.Recordset
        Dim myStream As New ADODB.Stream
        Dim myNewImage As Image = Nothing

        ' The inner join keys the image table on the staff SYSID, while the filter uses the text
        ' STAFFID.
        Dim SQL As String = "SELECT a.*,b.* FROM s3STAFF a INNER JOIN s3STAFFIMAGES b ON a.SYSID=b.STAFFID where a.STAFFID='" & Replace(StaffID.ToString, "'", "''") & "';"
        myRecord.Open(SQL, myMain.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)

        Try
        If myRecord.RecordCount > 0 Then

            With myStream
                .Type = StreamTypeEnum.adTypeBinary
                .Open()
                ' The binary IMAGE field is written to a disk file under cnstFILEPATH, and each
                ' call overwrites the same file name.
                .Write(myRecord.Fields("IMAGE"))
                .SaveToFile(cnstFILEPATH & "newtemp.jpg", SaveOptionsEnum.adSaveCreateOverWrite)
                .Close()
            End With
            myStream = Nothing

            Using fs As FileStream = New FileStream(cnstFILEPATH & "newtemp.jpg", FileMode.Open, FileAccess.Read)
                Using tmpImage As Image = Image.FromStream(fs)
                    ' Copying into a new Bitmap detaches the image from the file stream. GDI+
                    ' needs a stream to stay open as long as an image loaded from it, so without
                    ' the copy the returned image would depend on a closed stream.
                    myNewImage = New Bitmap(tmpImage)
                End Using
            End Using

        End If
        Finally
            ' Closes the recordset whether or not the image load succeeded.
            myRecord.Close()
        End Try
        Return myNewImage

    End Function

    ''' <summary>
    ''' myRetID is the staff's RETAILOUTLET value and selects every outlet row sharing that
    ''' sSTAFFOUTLETID.
    ''' </summary>
    Private Sub GetStaffRetailOutlets(ByVal myRetID As Long)
        Dim myAdaptie As System.Data.OleDb.OleDbDataAdapter
        ' The aliases become the visible column headers, so changing one means changing what users
        ' see.
        mySQLString = "SELECT s3STAFFOUTLETS.SYSID, s3STAFFOUTLETS.sSTAFFOUTLETID, s3STAFFOUTLETS.sOUTLETID, s3SALESOUTLETS.NAME as [Sales Outlet], s3STAFFOUTLETS.sCODEREQ as [Code Req], s3STAFFOUTLETS.sDEFAULT as [Default] FROM s3STAFFOUTLETS LEFT OUTER JOIN s3SALESOUTLETS ON s3STAFFOUTLETS.sOUTLETID = s3SALESOUTLETS.SYSID WHERE s3STAFFOUTLETS.sSTAFFOUTLETID =" & myRetID.ToString

        myAdaptie = New System.Data.OleDb.OleDbDataAdapter(mySQLString, myDad.myOleConnection)
        myOutletTable.Clear()
        myAdaptie.Fill(myOutletTable)
        gridSalesOutlets.DataSource = myOutletTable
        ' The three id columns stay in the table for later lookups but are hidden from the user.
        ' The names must match the SELECT list, or Columns(...) finds no column.
        gridviewSalesOutlets.Columns("SYSID").Visible = False
        gridviewSalesOutlets.Columns("sSTAFFOUTLETID").Visible = False
        gridviewSalesOutlets.Columns("sOUTLETID").Visible = False

    End Sub

End Class
