' Lets a user manage which staff members cover each job role for customers, both as defaults per
' customer type and postcode area and as assignments for one specific customer. LoadForm fills the
' lookup lists and grids, and then the click handlers read names from those lists. getID turns
' each name back into a database ID before the handlers write rows to agCUSTSTAFFDEFAULT or
' agCUSTSTAFFASSIGN and call audit. Reads go through the ADO connection and writes through the
' OleDb connection, both taken from myDad. Most writes share the single myExec command, so each
' caller sets its text and parameters just before executing.
Imports System.Data.SQLClient


Public Class frmCustRole
    ''' <summary>
    ''' Shared by InsertRoleInfo, GetDataField and bttnRemoveRole_Click; each one overwrites
    ''' CommandText and Connection, so no state should be expected to carry over between calls.
    ''' </summary>
    Dim myExec As New OleDb.OleDbCommand
    ''' <summary>
    ''' The owning form; its lblSYSID label supplies the customer ID used in every agCUSTSTAFFASSIGN
    ''' query and write.
    ''' </summary>
    Public myMum As frmCusts
    ''' <summary>
    ''' Supplies the ADO connection (myConnection), the OleDb connection (myOleConnection) and the
    ''' UserId passed to audit.
    ''' </summary>
    Public myDad As frmBellerophon
    ''' <summary>
    ''' When above zero, LoadForm lists this customer's delivery addresses and btnStaffSearch_Click
    ''' does nothing; at zero the user must search by name.
    ''' </summary>
    Public custID As Integer
    Dim custRole As String = ""
    Dim defAssignee As String = ""
    Dim defEsc As String = ""
    Dim custType As String = ""

    ''' <summary>
    ''' Counts the non-null values of field in tbl, adding a WHERE only when clause is non-empty,
    ''' and returns the scalar result converted to Integer.
    ''' </summary>
    Public Function numFound(ByVal tbl As String, ByVal field As String, ByVal clause As String) As Integer
        Dim numCMD As New OleDb.OleDbCommand
        Dim sSQL As String
        If clause.Length = 0 Then
            sSQL = "SELECT COUNT(" & field & ") as numFound FROM " & tbl
        Else
            sSQL = "SELECT COUNT(" & field & ") as numFound FROM " & tbl & " WHERE " & clause
        End If

        numCMD.Connection = myDad.myOleConnection
        numCMD.CommandType = CommandType.Text
        numCMD.CommandText = sSQL
        Return numCMD.ExecuteScalar

    End Function

    ''' <summary>
    ''' Returns the idField value of the first row whose column equals value, or 0 when no row
    ''' matches, so callers treat 0 as "not found". An empty value becomes LIKE '%%', which matches
    ''' any non-null column, so the first such row's ID is returned.
    ''' </summary>
    Public Function getID(ByVal table As String, ByVal column As String, ByVal value As String, ByVal idField As String) As Integer
        Dim myRS As New ADODB.Recordset
        Dim sSQL As String
        ' Single quotes are doubled so a name such as O'Neil stays inside the SQL string literal.
        Dim safeValue As String = value.Replace("'", "''")
        If value.Length = 0 Then
            sSQL = "Select " & idField & " from " & table & " where " & column & " like '%" & safeValue & "%'"
        Else
            sSQL = "Select " & idField & " from " & table & " where " & column & " = '" & safeValue & "'"
        End If

        myRS.ActiveConnection = myDad.myConnection
        myRS.Open(sSQL)
        ' On an empty recordset the function returns 0 before MoveFirst, because MoveFirst on an
        ' empty ADO recordset raises an error.
        If (myRS.EOF) Then
            myRS.Close()
            Return 0
        End If
        myRS.MoveFirst()
        Dim result As Integer = myRS.Fields(idField).Value
        myRS.Close()
        Return result

    End Function


    ''' <summary>
    ''' Reloads the staff, role and customer-type pick lists, each from its own query, with each
    ''' recordset closed before the next is opened.
    ''' </summary>
    Public Sub popDropDowns()
        lsbCustName.Items.Clear()
        lsbCustID.Items.Clear()
        lbCustType.Items.Clear()
        lsbRoleName.Items.Clear()
        cmbRoleStaff.Properties.Items.Clear()
        cbEscStaff.Properties.Items.Clear()
        cbRoles.Properties.Items.Clear()
        lbCustType.Items.Clear()
        lbCustFound.Visible = True
        Dim myRS As New ADODB.Recordset
        Dim ssql As String

        'load surnames
        ssql = "select forename, surname from s3user, s3staff where s3user.enabled = 1 and s3staff.userid = s3user.sysid and (userid is not null and userid <> 0)"
        ssql &= " order by surname, forename"
        myRS.ActiveConnection = myDad.myConnection
        myRS.Open(ssql)
        If Not myRS.EOF Then myRS.MoveFirst()
        While Not myRS.EOF
            ' The same "forename surname" text goes into all three staff combos, and getID later
            ' matches this exact text against forename + ' ' + surname.
            cmbRoleStaff.Properties.Items.Add(myRS.Fields("forename").Value & " " & myRS.Fields("surname").Value)
            cmbRoleEscStaff.Properties.Items.Add(myRS.Fields("forename").Value & " " & myRS.Fields("surname").Value)
            cbEscStaff.Properties.Items.Add(myRS.Fields("forename").Value & " " & myRS.Fields("surname").Value)
            myRS.MoveNext()
        End While
        myRS.Close()

        'Load roles from job role table
        Dim CustRS As New ADODB.Recordset
        CustRS.ActiveConnection = myDad.myConnection

        CustRS.Open("Select sysJobRoles, sJobRole From agJobRoles Order By sJobRole")

        If (Not CustRS.EOF) Then
            CustRS.MoveFirst()
            While Not CustRS.EOF
                lsbRoleName.Items.Add(CustRS.Fields("sJobRole").Value)
                cbRoles.Properties.Items.Add(CustRS.Fields("sJobRole").Value)
                CustRS.MoveNext()
            End While
        Else
            ' When no roles exist, a placeholder entry is added so the lists are not empty; getID
            ' will return 0 for this text unless a role has that name.
            lsbRoleName.Items.Add("NO ROLES ADDED")
            cbRoles.Properties.Items.Add("NO ROLES ADDED")
        End If
        CustRS.Close()

        'Load Customer Types
        Dim CustRS1 As New ADODB.Recordset
        CustRS1.ActiveConnection = myDad.myConnection

        CustRS1.Open("Select Description from s3CustomerTypes Order by Description")

        If Not CustRS1.EOF Then CustRS1.MoveFirst()
        While Not CustRS1.EOF
            lbCustType.Items.Add(CustRS1.Fields("Description").Value)
            CustRS1.MoveNext()
        End While
        CustRS1.Close()

    End Sub

    ''' <summary>
    ''' lsbCustName and lsbCustID are filled in parallel, one ID per display line, so matching
    ''' indexes keep the hidden ID list pointing at the chosen customer.
    ''' </summary>
    Private Sub lsbCustName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsbCustName.Click, lsbCustName.SelectedIndexChanged

        ' The "No matches found." line has no matching ID, so its index can reach or exceed the ID
        ' count, and the guard skips it.
        If lsbCustName.SelectedIndex < lsbCustID.Items.Count Then
            lsbCustID.SelectedIndex = lsbCustName.SelectedIndex
        End If

    End Sub

    Private Sub frmCustRole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        LoadForm()

    End Sub

    ''' <summary>
    ''' Fills the lists and grids first, so that the customer preload and later clicks find the
    ''' staff, role and area lists in place.
    ''' </summary>
    Public Sub LoadForm()

        popDropDowns()
        PopStaffGrids()
        PopAreaCheckList()
        popJobRolesGrid()

        If custID > 0 Then

            lbCustFound.Visible = True
            Dim CustListRS As New ADODB.Recordset
            Dim ssql As String
            ssql = "SELECT AccountNo, Name, s3CUSTOMER.SysID, Address1, Address2, Address3, PostCode FROM s3CUSTOMER "
            ssql &= "INNER JOIN s3CUSTOMERADDRESSES ON s3CUSTOMER.SYSID = s3CUSTOMERADDRESSES.CUSTOMERID"
            ' Only delivery addresses are listed, so a customer with several delivery addresses
            ' appears once per address.
            ssql &= " Where s3CUSTOMER.SysID = " & custID & " AND Delivery = 'Y' Order by Name"
            CustListRS.ActiveConnection = myDad.myConnection
            CustListRS.Open(ssql)

            If (Not CustListRS.EOF) Then

                CustListRS.MoveFirst()

                While Not CustListRS.EOF
                    lsbCustName.Items.Add(CustListRS.Fields("AccountNo").Value.ToString & " : " & CustListRS.Fields("Name").Value.ToString & " - " & CustListRS.Fields("Address1").Value.ToString & " " & CustListRS.Fields("Address2").Value.ToString & " " & CustListRS.Fields("Address3").Value.ToString & ", " & CustListRS.Fields("PostCode").Value.ToString)

                    lsbCustID.Items.Add(CustListRS.Fields("sysid").Value)
                    CustListRS.MoveNext()
                End While
            Else
                lsbCustName.Items.Add("No matches found.")

            End If
            CustListRS.Close()

            TextEdit1.Text = ""
            ' Selecting the first line fires the SelectedIndexChanged handler, which syncs
            ' lsbCustID to the first customer ID.
            lsbCustName.SelectedIndex = 0


        End If
    End Sub

    ''' <summary>
    ''' Fills the area checklist with each distinct two-character postcode prefix. Any error is
    ''' reported in a message box instead of stopping the form load.
    ''' </summary>
    Private Sub PopAreaCheckList()
        chklstArea.Items.Clear()

        Try
            Dim ssql As String = "select distinct substring(pcd,1,2) as area from s3UKPOST "
            Dim sqlrs As New ADODB.Recordset
            ' A keyset cursor is needed because a forward-only ADO cursor reports RecordCount as
            ' -1, which would skip the loop below.
            sqlrs.Open(ssql, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            If sqlrs.RecordCount > 0 Then
                sqlrs.MoveFirst()
                While Not sqlrs.EOF
                    Dim chkitem As New DevExpress.XtraEditors.Controls.CheckedListBoxItem(sqlrs.Fields("area").Value)
                    chklstArea.Items.Add(chkitem)
                    sqlrs.MoveNext()
                End While
            End If
            sqlrs.Close()
            ' Sorting after the fill orders the areas in the list no matter what order the
            ' DISTINCT query returned them in.
            chklstArea.SortOrder = SortOrder.Ascending
        Catch ex As Exception
            cMsgBoxOK("OK", "There Was An Error Populating The Area Codes", "Error", False, False)
        End Try
    End Sub
    ''' <summary>
    ''' For each staff member selected in the all-staff grid, writes one default row keyed by
    ''' customer type, role and staff. An existing row has its escalation staff and areas updated;
    ''' otherwise a new row is inserted with iCUSTID 0, which marks it as a default and not a
    ''' customer-specific assignment. The grids are refreshed and the editor cleared afterwards.
    ''' </summary>
    Private Sub InsertRoleInfo()
        If gridviewStaffAll.SelectedRowsCount > 0 Then
            Dim myRows As Array = gridviewStaffAll.GetSelectedRows
            Dim myrow As DataRow
            Dim myRoleID As Integer
            Dim myCustTypeID As Integer
            Dim ILoop As Integer

            For ILoop = 0 To myRows.Length - 1
                ' The hidden SYSID column of the all-staff grid gives the staff ID for this row.
                myrow = gridviewStaffAll.GetDataRow(myRows(ILoop))

                myRoleID = getID("agJobRoles", "sJobRole", cbRoles.Text, "sysJobRoles")
                myCustTypeID = getID("s3CustomerTypes", "Description", lbCustType.SelectedItem, "SysID")
                Dim mysql As String = "SELECT agCUSTSTAFFDEFAULT.sysID AS SYSID, agCUSTSTAFFDEFAULT.iRoleID AS iROLEID, agCUSTSTAFFDEFAULT.staffID AS STAFFID, agCUSTSTAFFDEFAULT.iCustType AS iCUSTTYPE, s3STAFF.FORENAME + ' ' +  s3STAFF.SURNAME AS [Name] FROM agCUSTSTAFFDEFAULT LEFT OUTER JOIN s3STAFF ON agCUSTSTAFFDEFAULT.staffID = s3STAFF.SYSID WHERE iCUSTTYPE=" & myCustTypeID.ToString & " AND iROLEID=" & myRoleID.ToString & " AND agCUSTSTAFFDEFAULT.STAFFID=" & myrow("SYSID").ToString
                Dim myRs As New ADODB.Recordset
                myRs.Open(mysql, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
                Dim myEsc As Integer
                ' RecordCount is only reliable here because the recordset was opened with a keyset
                ' cursor.
                If myRs.RecordCount > 0 Then
                    myEsc = getID("s3Staff", "forename + ' ' + surname", cbEscStaff.Text, "SysID")
                    Dim myArea As String = ""
                    ' Joins the checked areas with ", ", so AB and CD become "AB, CD";
                    ' bttnEditRole_Click depends on this exact four-character step when it splits
                    ' the text.
                    For ALoop As Integer = 0 To chklstArea.CheckedItems.Count - 1
                        If ALoop = chklstArea.CheckedItems.Count - 1 Then
                            myArea += chklstArea.CheckedItems(ALoop)
                        Else
                            myArea = myArea + chklstArea.CheckedItems(ALoop) + ", "
                        End If
                    Next
                    'just update the current one
                    Dim mySqlUpdate As String = "UPDATE agCUSTSTAFFDEFAULT SET ESCSTAFFID=" & myEsc.ToString & ", sAREA=? WHERE agCUSTSTAFFDEFAULT.SYSID=" & myRs.Fields("SYSID").Value.ToString
                    myExec.CommandText = mySqlUpdate
                    myExec.Connection = myDad.myOleConnection
                    myExec.Parameters.Clear()
                    myExec.Parameters.AddWithValue("@sAREA", myArea)
                    Try
                        myExec.ExecuteNonQuery()
                    Finally
                        ' Parameters are cleared in Finally because myExec is shared, and a
                        ' leftover parameter would be sent with the next command text that has no
                        ' placeholder.
                        myExec.Parameters.Clear()
                    End Try
                    audit(myDad.UserId, "agcuststaffdefault", "update", myRs.Fields("SYSID").Value, myDad)
                Else
                    myEsc = getID("s3Staff", "forename + ' ' + surname", cbEscStaff.Text, "SysID")
                    'insert new
                    Dim myArea As String = ""
                    For ALoop As Integer = 0 To chklstArea.CheckedItems.Count - 1
                        If ALoop = chklstArea.CheckedItems.Count - 1 Then
                            myArea += chklstArea.CheckedItems(ALoop)
                        Else
                            myArea = myArea + chklstArea.CheckedItems(ALoop) + ", "
                        End If
                    Next
                    ' GetNewSeed supplies the new SYSID, and the same value is passed to audit so
                    ' the log entry refers to the inserted row.
                    Dim myNewSeed As Long = GetNewSeed(myDad)
                    Dim mySqlInsert As String = "INSERT INTO agCUSTSTAFFDEFAULT (SYSID,iCUSTID,iROLEID,STAFFID,ESCSTAFFID,iCUSTTYPE,sAREA) VALUES (" & myNewSeed.ToString & ",0," & myRoleID.ToString & "," & myrow("SYSID").ToString & "," & myEsc.ToString & "," & myCustTypeID.ToString & ",?)"
                    myExec.CommandText = mySqlInsert
                    myExec.Connection = myDad.myOleConnection
                    myExec.Parameters.Clear()
                    myExec.Parameters.AddWithValue("@sAREA", myArea)
                    Try
                        myExec.ExecuteNonQuery()
                    Finally
                        myExec.Parameters.Clear()
                    End Try
                    audit(myDad.UserId, "agcuststaffdefault", "insert", myNewSeed, myDad)
                End If
                myRs.Close()
            Next
        End If
        PopStaffGrids()
        ClearForm()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        InsertRoleInfo()
    End Sub

    ''' <summary>
    ''' Shows who currently holds the clicked role for the owning form's customer, and labels the
    ''' assign button "Reassign Role" when an assignment exists and "Assign Role" when none does.
    ''' </summary>
    Private Sub lsbRoleName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsbRoleName.Click

        Dim myRoleId As Integer
        'GET ROLE ID FROM NAME
        myRoleId = getID("AGJOBROLES", "SJOBROLE", lsbRoleName.SelectedValue, "SYSJOBROLES")

        Dim rsCustRoleAssign As New ADODB.Recordset
        rsCustRoleAssign.ActiveConnection = myDad.myConnection
        Dim sSQL As String

        sSQL = "SELECT     agCUSTSTAFFASSIGN.sysID, s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS Assignee, "
        sSQL &= " s3STAFF_1.FORENAME + ' ' + s3STAFF_1.SURNAME AS Escalation"
        sSQL &= " FROM         agCUSTSTAFFASSIGN INNER JOIN"
        sSQL &= " s3STAFF ON agCUSTSTAFFASSIGN.staffID = s3STAFF.SYSID INNER JOIN"
        ' Both joins are inner, so an assignment whose staff or escalation ID has no s3STAFF row
        ' is not found and the form shows the role as unassigned.
        sSQL &= " s3STAFF AS s3STAFF_1 ON agCUSTSTAFFASSIGN.escStaffID = s3STAFF_1.SYSID WHERE ICUSTID = " & myMum.lblSYSID.Text & " AND IROLEID = " & CStr(myRoleId)

        rsCustRoleAssign.Open(sSQL)

        If Not rsCustRoleAssign.EOF Then

            rsCustRoleAssign.MoveFirst()

            cmbRoleStaff.Text = rsCustRoleAssign.Fields("Assignee").Value
            cmbRoleEscStaff.Text = rsCustRoleAssign.Fields("Escalation").Value
            btnAssignRole.Text = "Reassign Role"

        Else
            cmbRoleStaff.Text = ""
            cmbRoleEscStaff.Text = ""
            btnAssignRole.Text = "Assign Role"
        End If


        rsCustRoleAssign.Close()
    End Sub

    ''' <summary>
    ''' Refreshes the role grid and resets the default editor to a blank role and escalation person,
    ''' the first customer type and no areas.
    ''' </summary>
    Private Sub cbCust_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PopRoleGrid()
        cbRoles.EditValue = ""
        cbEscStaff.EditValue = ""
        lbCustType.SelectedIndex = 0

        Dim indices As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedIndexCollection = chklstArea.CheckedIndices

        ' Unchecking an item removes it from the CheckedIndices collection, so index 0 always
        ' points at the next checked item and the loop ends once none remain.
        While indices.Count > 0
            chklstArea.Items(indices(0)).CheckState = CheckState.Unchecked
        End While


    End Sub

    Private Sub gridviewRoles_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridviewRoles.FocusedRowChanged

    End Sub
    ''' <summary>
    ''' Blanks only the combo boxes placed directly inside scrollRole, since controls nested deeper
    ''' are not visited, and then resets the customer type and area checks.
    ''' </summary>
    Private Sub ClearForm()
        For i As Integer = 0 To scrollRole.Controls.Count - 1

            If TypeOf scrollRole.Controls(i) Is DevExpress.XtraEditors.ComboBoxEdit Then

                Dim cmb As DevExpress.XtraEditors.ComboBoxEdit = scrollRole.Controls(i)
                cmb.Text = ""

            End If

        Next
        lbCustType.SelectedIndex = 0

        Dim indices As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedIndexCollection = chklstArea.CheckedIndices

        While indices.Count > 0
            chklstArea.Items(indices(0)).CheckState = CheckState.Unchecked
        End While

    End Sub

    ''' <summary>
    ''' Copies the focused default role of the focused staff member into the editor, including its
    ''' checked areas and customer type. Any failure, such as no focused row, is swallowed and
    ''' leaves the editor partly filled.
    ''' </summary>
    Private Sub bttnEditRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnEditRole.Click
        Try
            Dim rowStaff As DataRow = gridviewStaff.GetDataRow(gridviewStaff.FocusedRowHandle)
            Dim myRow As DataRow = gridviewRoles.GetDataRow(gridviewRoles.FocusedRowHandle)
            cbRoles.EditValue = myRow("Job Role")
            cbEscStaff.EditValue = myRow("Escalation Staff Member")
            ' A type shown as "No Customer" comes from the isNull fallback in PopRoleGrid; getID
            ' returns 0 for it unless a type has that description.
            Dim custType As Long = getID("s3CUSTOMERTYPES", "DESCRIPTION", FixNull(myRow("Customer Type")), "SYSID")
            ' The area list is looked up by staff member, customer type and role.
            Dim myArea As String = GetDataField("agCUSTSTAFFDEFAULT", "sAREA", "STAFFID=" & rowStaff(0).ToString & " AND iCustType=" & custType.ToString & " AND iROLEID=" & getID("agJobRoles", "sJobRole", FixNull(myRow("Job Role")), "sysJobRoles").ToString)
            ' GetDataField returns Nothing when no row matches, and in that case the current area
            ' checks are left untouched.
            If Not myArea Is Nothing Then
                Dim indices As DevExpress.XtraEditors.BaseCheckedListBoxControl.CheckedIndexCollection = chklstArea.CheckedIndices

                While indices.Count > 0
                    chklstArea.Items(indices(0)).CheckState = CheckState.Unchecked
                End While
                ' Reads the stored text two characters at a time and skips four ("XX, "); for "AB,
                ' CD" it checks AB, then Mid$ from position 5 leaves "CD", then an empty string,
                ' which ends the loop.
                While myArea.Length > 0
                    For loop1 As Integer = 0 To chklstArea.ItemCount - 1
                        If chklstArea.Items.Item(loop1).ToString = Mid$(myArea, 1, 2) Then
                            chklstArea.Items(loop1).CheckState = Windows.Forms.CheckState.Checked
                        End If
                    Next
                    myArea = Mid$(myArea, 5)
                End While
            End If
            For loop1 As Integer = 0 To lbCustType.ItemCount - 1
                If lbCustType.Items(loop1) = FixNull(myRow("Customer Type")) Then
                    lbCustType.SelectedIndex = loop1

                End If
            Next
        Catch ex As Exception
            'it cant do it
        End Try

    End Sub
    ''' <summary>
    ''' Returns the first value of myField from rows matching myWhere, or Nothing when no row
    ''' matches. It uses the shared myExec, which InsertRoleInfo leaves with no parameters.
    ''' </summary>
    Public Function GetDataField(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As String
        Dim mySql As String = ""
        Dim myResult As String = ""

        mySql = "SELECT TOP 1 " & myField & " FROM " & myTable & " WHERE " & myWhere
        myExec.CommandText = mySql
        myExec.Connection = myDad.myOleConnection
        myResult = myExec.ExecuteScalar()

        Return myResult
    End Function
    ''' <summary>
    ''' Deletes every default row for the focused staff member, customer type and role, and then
    ''' rebuilds the staff grids so a staff member with no defaults left drops out.
    ''' </summary>
    Private Sub bttnRemoveRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRemoveRole.Click
        ' Column 0 of the staff grid is the hidden staffID from PopStaffGrids.
        Dim rowStaff As DataRow = gridviewStaff.GetDataRow(gridviewStaff.FocusedRowHandle)
        Dim myRow As DataRow
        myRow = gridviewRoles.GetDataRow(gridviewRoles.FocusedRowHandle)
        Dim custType As Long = getID("s3CUSTOMERTYPES", "DESCRIPTION", myRow("Customer Type"), "SYSID")
        Dim roleID As Long = getID("agJobRoles", "sJobRole", FixNull(myRow("Job Role")), "sysJobRoles")
        ' Removes the default for this staff member, customer type and role.
        Dim mySql As String = "DELETE FROM agCUSTSTAFFDEFAULT WHERE STAFFID=" & rowStaff(0).ToString & " AND iCUSTTYPE=" & custType.ToString & " AND iROLEID=" & roleID.ToString
        myExec.CommandText = mySql
        myExec.Connection = myDad.myOleConnection

        myExec.ExecuteNonQuery()

        PopStaffGrids()
    End Sub
    ''' <summary>
    ''' Binds two grids: staff who have at least one default row, and all enabled staff to pick
    ''' from. It then refreshes the role grid for whichever staff row is focused after rebinding.
    ''' </summary>
    Private Sub PopStaffGrids()
        gridviewStaff.Columns.Clear()
        Dim sSQL As String = "SELECT DISTINCT agCUSTSTAFFDEFAULT.staffID, s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS [Staff Name]"

        sSQL &= "FROM agCUSTSTAFFDEFAULT LEFT OUTER JOIN s3STAFF ON agCUSTSTAFFDEFAULT.staffID = s3STAFF.SYSID"

        Dim dt As New DataTable("Staff")
        Dim da As New OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
        da.Fill(dt)

        gridStaff.DataSource = dt
        If gridviewStaff.Columns.Count > 0 Then
            ' The ID column is hidden rather than left out of the query, because PopRoleGrid,
            ' bttnEditRole_Click and bttnRemoveRole_Click read it as column 0.
            gridviewStaff.Columns(0).Visible = False
        End If

        gridviewStaffAll.Columns.Clear()
        sSQL = "SELECT SYSID , FORENAME + ' ' + SURNAME AS [Name] FROM s3STAFF WHERE ENABLED = 'True'"
        dt = New DataTable("All Staff")
        ' The same adapter and connection are reused, and only the select text is changed for the
        ' second fill.
        da.SelectCommand.CommandText = sSQL
        da.Fill(dt)

        gridStaffAll.DataSource = dt

        If gridviewStaffAll.Columns.Count > 0 Then
            ' The SYSID column stays in the DataTable after hiding, and InsertRoleInfo reads it
            ' from each selected row.
            gridviewStaffAll.Columns("SYSID").Visible = False
        End If
        PopRoleGrid()

    End Sub
    ''' <summary>
    ''' Shows the default roles of the focused staff member, or clears the heading when no staff row
    ''' is focused.
    ''' </summary>
    Private Sub PopRoleGrid()
        gridviewRoles.Columns.Clear()
        Dim myRow As DataRow = gridviewStaff.GetDataRow(gridviewStaff.FocusedRowHandle)
        If Not myRow Is Nothing Then
            ' Outer joins keep a default row visible even if its escalation staff, customer type
            ' or role is missing; a missing type is shown as "No Customer".
            Dim sSQL As String = "SELECT agJOBROLES.sJobRole AS [Job Role], s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS [Escalation Staff Member],  isNull(s3CUSTOMERTYPES.DESCRIPTION,'No Customer') AS [Customer Type] FROM agCUSTSTAFFDEFAULT LEFT OUTER JOIN s3STAFF ON agCUSTSTAFFDEFAULT.escStaffID = s3STAFF.SYSID LEFT OUTER JOIN s3CUSTOMERTYPES ON agCUSTSTAFFDEFAULT.iCustType = s3CUSTOMERTYPES.SYSID LEFT OUTER JOIN agJOBROLES ON agCUSTSTAFFDEFAULT.iRoleID = agJOBROLES.sysJobRoles WHERE agCUSTSTAFFDEFAULT.staffid=" & myRow(0).ToString
            Dim dt As New DataTable("Roles")
            Dim da As New OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
            da.Fill(dt)
            gridRoles.DataSource = dt
            lblRoleAssigned.Text = "Roles Assigned To " + myRow("Staff Name")
        Else
            lblRoleAssigned.Text = ""
        End If
    End Sub
    Private Sub gridviewStaff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridviewStaff.Click
        ' Negative row handles mean no data row is focused, so the role grid is only reloaded for
        ' a real staff row.
        If gridviewStaff.FocusedRowHandle > -1 Then
            PopRoleGrid()
        End If
    End Sub

    Private Sub gridviewStaff_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridviewStaff.FocusedRowChanged
        If gridviewStaff.FocusedRowHandle > -1 Then
            PopRoleGrid()
        End If

    End Sub

    ''' <summary>
    ''' Searches customers by part of their name when the form was not opened for a fixed customer,
    ''' and fills the parallel name and ID lists.
    ''' </summary>
    Private Sub btnStaffSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStaffSearch.Click
        Dim CustListRS As New ADODB.Recordset
        Dim ssql As String

        If custID = 0 Then

            Dim searchText As String = TextEdit1.Text.Replace("'", "''")
            ' The count uses the same filter as the list query below and decides whether MoveFirst
            ' is safe to call, since MoveFirst fails on an empty recordset.
            Dim myNumFound As Integer = numFound("s3Customer, s3CustomerAddresses", "Name", "Name Like '%" & searchText & "%' AND Delivery = 'Y' and s3CUSTOMER.SYSID = s3CUSTOMERADDRESSES.CUSTOMERID")
            lsbCustName.Items.Clear()
            lsbCustID.Items.Clear()

            ssql = "SELECT AccountNo, Name, s3CUSTOMER.SysID, Address1, Address2, Address3, PostCode FROM s3CUSTOMER "
            ssql &= "INNER JOIN s3CUSTOMERADDRESSES ON s3CUSTOMER.SYSID = s3CUSTOMERADDRESSES.CUSTOMERID"
            ssql &= " Where Name Like '%" & searchText & "%' AND Delivery = 'Y' Order by Name"
            CustListRS.ActiveConnection = myDad.myConnection
            CustListRS.Open(ssql)
            If myNumFound > 0 Then
                CustListRS.MoveFirst()

                While Not CustListRS.EOF
                    lsbCustName.Items.Add(CustListRS.Fields("AccountNo").Value.ToString & " : " & CustListRS.Fields("Name").Value.ToString & " - " & CustListRS.Fields("Address1").Value.ToString & " " & CustListRS.Fields("Address2").Value.ToString & " " & CustListRS.Fields("Address3").Value.ToString & ", " & CustListRS.Fields("PostCode").Value.ToString)

                    lsbCustID.Items.Add(CustListRS.Fields("sysid").Value)
                    CustListRS.MoveNext()
                End While
            Else
                lsbCustName.Items.Add("No matches found.")
            End If
            CustListRS.Close()
        End If

    End Sub

    Private Sub TextEdit1_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEdit1.EditValueChanged

    End Sub

    Private Sub TextEdit1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextEdit1.KeyDown

        ' Enter runs the search only when the box holds more than whitespace, so an empty search
        ' never lists every customer.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If Trim(TextEdit1.Text) <> "" Then
                btnStaffSearch.PerformClick()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Assigns the selected role for the owning form's customer to the chosen staff and escalation
    ''' staff. If an assignment already exists, the user must confirm before it is deleted and
    ''' replaced; Cancel leaves it unchanged.
    ''' </summary>
    Private Sub btnAssignRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignRole.Click


        Dim sSQL As String

        Dim myCMD As New OleDb.OleDbCommand
        Dim myStaffID As Integer
        Dim myEscStaffID As Integer
        Dim myNewSeed As Integer

        myCMD.Connection = myDad.myOleConnection
        ' Staff are found by their display text; a name not in s3staff gives ID 0, which is then
        ' written as is.
        myStaffID = getID("s3staff", "forename + ' ' + surname", cmbRoleStaff.Text, "sysid")
        myEscStaffID = getID("s3staff", "forename + ' ' + surname", cmbRoleEscStaff.Text, "sysid")
        Dim myRoleID As Integer = getID("agJobRoles", "sJobRole", lsbRoleName.SelectedValue, "sysJobRoles")

        If numFound("agCustStaffAssign", "iCustID", "iCustID = " & myMum.lblSYSID.Text & " and iRoleID = " & myRoleID) > 0 Then
            'get user to confim that they want to overwrite!!
            Dim msg As String
            msg = "The role " & lsbRoleName.SelectedValue & " is already assigned to a staff member for that customer."
            msg &= Environment.NewLine
            msg &= "Would you like to overwrite the current settings?."
            ' cMsgBox returns 1 for the first (OK) button, and only that choice replaces the
            ' existing assignment.
            If cMsgBox("OK", "Cancel", msg, "Role already assigned", False, False) = 1 Then
                'kill off the assigned role
                Dim delSql As String = "Delete from agCustStaffAssign where iCustID = " & myMum.lblSYSID.Text
                delSql &= " and iRoleID = " & myRoleID
                myCMD.CommandText = delSql
                Try
                    ' If the delete fails, the message is shown and the insert below still runs.
                    myCMD.ExecuteScalar()
                    audit(myDad.UserId, "agCustStaffAssign", "Delete", myRoleID, myDad)
                Catch ex As Exception
                    MsgBox("Error deleting from CustStaffAssign", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Error")
                End Try

                'add the new staff back on
                myNewSeed = GetNewSeed(myDad)
                sSQL = "INSERT INTO agCUSTSTAFFASSIGN(sysID, iCustID, iRoleID, staffID, escStaffID) VALUES("
                sSQL = sSQL & myNewSeed & "," & myMum.lblSYSID.Text & "," & myRoleID & "," & myStaffID & "," & myEscStaffID & ")"
                myCMD.CommandText = sSQL
                Try
                    myCMD.ExecuteScalar()
                    audit(myDad.UserId, "agCUSTSTAFFASSIGN", "insert", myNewSeed, myDad)
                    LabelControl4.Visible = True
                    LabelControl4.Text = "The role " & lsbRoleName.SelectedItem.ToString.ToUpper & Environment.NewLine
                    LabelControl4.Text &= " has been assigned to " & cmbRoleStaff.Text.ToUpper
                    LabelControl4.Text &= " for the customer. " & Environment.NewLine
                    LabelControl4.Text &= "The escalation staff member for this role is " & cmbRoleEscStaff.Text.ToUpper

                Catch ex As Exception
                    MsgBox("Error writing to CustStaffAssign", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Error")
                End Try
            End If
        Else
            'add the new staff back on
            myNewSeed = GetNewSeed(myDad)
            sSQL = "INSERT INTO agCUSTSTAFFASSIGN(sysID, iCustID, iRoleID, staffID, escStaffID) VALUES("
            sSQL = sSQL & myNewSeed & "," & myMum.lblSYSID.Text & "," & myRoleID & "," & myStaffID & "," & myEscStaffID & ")"
            myCMD.CommandText = sSQL
            Try
                myCMD.ExecuteScalar()
                audit(myDad.UserId, "agCUSTSTAFFASSIGN", "insert", myNewSeed, myDad)
                LabelControl4.Visible = True
                LabelControl4.Text = "The role " & lsbRoleName.SelectedItem.ToString.ToUpper & Environment.NewLine
                LabelControl4.Text &= " has been assigned to " & cmbRoleStaff.Text.ToUpper
                LabelControl4.Text &= " for the customer. " & Environment.NewLine
                LabelControl4.Text &= "The escalation staff member for this role is " & cmbRoleEscStaff.Text.ToUpper
            Catch ex As Exception
                MsgBox("Error writing to CustStaffAssign", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), "Error")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Lists the default assignee and escalation person of each role, taken from agCUSTSTAFFDEFAULT
    ''' rows with iCustID 0. The inner joins drop any default whose role, assignee or escalation
    ''' staff record is missing.
    ''' </summary>
    Public Sub popJobRolesGrid()
        'populate roles grid with admin staff members
        Dim sSQL As String = "SELECT     agJOBROLES.sysJobRoles, agJOBROLES.sJobRole AS [Job Role], agJOBROLES.sTaskType AS [Task Type], s3STAFF_1.FORENAME + ' ' + s3STAFF_1.SURNAME as [Default Assignee], "
        sSQL &= " s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS [Default Escalation]"
        sSQL &= " FROM         agJOBROLES INNER JOIN"
        sSQL &= " agCUSTSTAFFDEFAULT ON agJOBROLES.sysJobRoles = agCUSTSTAFFDEFAULT.iRoleID INNER JOIN"
        sSQL &= " s3STAFF AS s3STAFF_1 ON agCUSTSTAFFDEFAULT.staffID = s3STAFF_1.SYSID INNER JOIN"
        sSQL &= " s3STAFF ON agCUSTSTAFFDEFAULT.escStaffID = s3STAFF.SYSID"
        sSQL &= " WHERE(agCUSTSTAFFDEFAULT.iCustID = 0)"
        sSQL &= " ORDER BY [Task Type], [Job Role]"

        Dim dt As New DataTable("Roles")
        Dim da As New OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
        da.Fill(dt)
        grdRoles.DataSource = dt
        ' The hidden sysJobRoles column is read by grdViewRoles_Click to find customer-specific
        ' assignments for the clicked role.
        grdViewRoles.Columns(0).Visible = False


    End Sub
    Private Sub cmbRoleStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRoleStaff.SelectedIndexChanged


    End Sub
    ''' <summary>
    ''' Opens help for the hovered control, using the control's text as the caption and falling back
    ''' to "Help" when it has no text property or that text is empty.
    ''' </summary>
    Private Sub DoHelp(ByVal sender As Object, ByVal e As EventArgs)
        Dim myCaption As String
        Try
            myCaption = sender.text
        Catch ex As Exception
            myCaption = "Help"
        End Try
        If myCaption = "" Then myCaption = "Help"
        ShowHelp(Me.Name, sender.Name, myDad, myCaption, Nothing)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth first, going into a child's own controls before attaching the
    ''' hover help handler to that child, so every nested control gets one.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As Control)
        Dim ChildCont As Control
        For Each ChildCont In ParentCont.Controls
            If ChildCont.Controls.Count > 0 Then
                'recursive
                ItterateControls(ChildCont)
            End If
            Try
                AddHandler ChildCont.MouseHover, AddressOf DoHelp
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub frmGen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ItterateControls(Me)
    End Sub

    ''' <summary>
    ''' Shows in gridRoles every customer-specific assignment of the clicked default role. With no
    ''' focused row it binds an empty table, which clears the grid.
    ''' </summary>
    Private Sub grdViewRoles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdViewRoles.Click
        gridviewRoles.Columns.Clear()
        Dim dt As New DataTable("IndRoles")
        Dim sSQL As String
        Dim da As OleDb.OleDbDataAdapter
        If grdViewRoles.FocusedRowHandle > -1 Then
            Dim myRow As DataRow
            myRow = grdViewRoles.GetDataRow(grdViewRoles.FocusedRowHandle)

            sSQL = "SELECT     agJOBROLES.sJobRole AS [Job Role], s3CUSTOMER.NAME AS Customer, s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS Assignee, "
            sSQL &= " s3STAFF_1.FORENAME + ' ' + s3STAFF_1.SURNAME AS Escalation"
            sSQL &= " FROM         agJOBROLES INNER JOIN"
            sSQL &= " agCUSTSTAFFASSIGN ON agJOBROLES.sysJobRoles = agCUSTSTAFFASSIGN.iRoleID INNER JOIN"
            sSQL &= " s3CUSTOMER ON agCUSTSTAFFASSIGN.iCustID = s3CUSTOMER.SYSID INNER JOIN"
            sSQL &= " s3STAFF ON agCUSTSTAFFASSIGN.staffID = s3STAFF.SYSID INNER JOIN"
            ' ICUSTID > 0 leaves out default rows, which have a customer ID of 0.
            sSQL &= " s3STAFF AS s3STAFF_1 ON agCUSTSTAFFASSIGN.escStaffID = s3STAFF_1.SYSID AND ICUSTID > 0 AND agJOBROLES.sysJOBROLES = " & myRow("sysJobRoles")

            da = New OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
            da.Fill(dt)

            lblRoleAssigned.Text = "Customer specific people assigned to Role: " & myRow("Job Role")
        End If

        gridRoles.DataSource = dt

    End Sub
    Private Sub lsbRoleName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsbRoleName.SelectedIndexChanged

    End Sub
End Class
