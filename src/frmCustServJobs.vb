Imports System.Data.OleDb

''' <summary>
''' The help desk's Jobs tab: the department's job list (filtered by the help desk's ribbon) over
''' the focused job's details. frmCustServ drives it: New/Add inserts a job (InsertNewJob),
''' Update/Save Changes amends the focused one (UpdateJob).
''' </summary>
Public Class frmCustServJobs
    ''' <summary>
    ''' One person a job can be requested from; RequestFromID and ShowJob read arrRequestFrom by
    ''' comboboxRequest's index, so the two must hold the same people in the same order.
    ''' </summary>
    Public Structure RequestFrom
        Public Forename As String
        Public Surname As String
        Public SYSID As Long
    End Structure
    ''' <summary>
    ''' InsertNewJob and UpdateJob read arrStatus by comboboxStatus's selected index, so the array
    ''' must follow the combo's order.
    ''' </summary>
    Public Structure JobStatus
        Public SYSID As Long
        Public StatusDesc As String
    End Structure
    ''' <summary>
    ''' Read by comboboxPriority's index like arrStatus; PriorityDesc also names the days column
    ''' that SlaDate reads.
    ''' </summary>
    Public Structure JobPriority
        Public SYSID As Long
        Public PriorityDesc As String
    End Structure

    Public myDad As frmBellerophon
    Public myMum As frmCustServ
    Public myDeptID As Long
    ''' <summary>
    ''' blnNew makes a load blank the fields and stops focus changes from showing jobs; blnNew or
    ''' blnUpdate makes the detail fields editable.
    ''' </summary>
    Public blnNew As Boolean
    Public blnUpdate As Boolean
    ''' <summary>
    ''' True while frmCustServJobs_Load refills the grid, so the focus changes that refill causes do
    ''' not each show a job.
    ''' </summary>
    Public blnLoading As Boolean
    ''' <summary>
    ''' sJobNo, sInfoSearch and myJobsFilter narrow only the next load; frmCustServJobs_Load empties
    ''' them once its query is built.
    ''' </summary>
    Public sJobNo As String = ""
    Public sInfoSearch As String = ""
    Public myJobsFilter As String = ""
    Public arrRequestFrom() As RequestFrom
    Public arrStatus() As JobStatus
    Public arrPriority() As JobPriority

    ''' <summary>
    ''' Parallel to comboboxAssigned's entries: index i holds the SYSID of the name at i; arrCustNo
    ''' does the same for lookupNo's customers.
    ''' </summary>
    Private arrAssigned As New ArrayList
    Private arrCustNo As New ArrayList
    ''' <summary>
    ''' The department the lists were last built for; -1 forces a build on the first load.
    ''' </summary>
    Private myBuiltDept As Long = -1
    ''' <summary>
    ''' myLastJobNo and myLastNotes hold the job number and notes from before the last UpdateJob,
    ''' for btnUndoLastProb; an empty number means there is nothing to undo.
    ''' </summary>
    Private myLastJobNo As String = ""
    Private myLastNotes As Object
    ''' <summary>
    ''' Set by InsertNewJob so the next load focuses the new job instead of the row focused before.
    ''' </summary>
    Private myNewJobNo As String = ""

    ''' <summary>Reloads the list with the help desk's filter and this form's searches, then shows the focused job.</summary>
    Public Sub frmCustServJobs_Load()
        blnLoading = True
        ' The help desk empties the Given To list whenever it refills its filters (a department click): build again then too.
        If myBuiltDept <> myDeptID OrElse comboboxAssigned.Properties.Items.Count <> arrAssigned.Count Then BuildLists()
        ' The new job's number wins over the grid's focus; it is read before the grid is refilled
        ' and cleared at once, so it is used for one load only.
        Dim myFocused As String = If(myNewJobNo <> "", myNewJobNo, FixNull(gridviewJobs.GetRowCellValue(gridviewJobs.FocusedRowHandle, "Job No")))
        myNewJobNo = ""
        ' The left joins keep jobs lacking a status, SLA or person. Staff and customer joins each
        ' match only for their sREQTYPE, and ISNULL falls back to the customer name when no staff
        ' name is found. DISTINCT folds the extra rows the agHELPDESKJOBINFO join gives a job with
        ' several category rows. Days Left is negative once the estimated date has passed: due
        ' yesterday gives -1.
        Dim myAdapter As New OleDbDataAdapter("SELECT DISTINCT agHELPDESKJOBS.iJOBNO AS [Job No], agHELPDESKSTATUS.sSTATUS AS Status, agHELPDESKPRIORITY.sPRIORITY AS SLA, " & _
            "GIVEN.FORENAME + ' ' + GIVEN.SURNAME AS [Given To], ISNULL(REQ.FORENAME + ' ' + REQ.SURNAME, s3CUSTOMER.NAME) AS [Requested By], agHELPDESKJOBS.dDATE AS Logged, " & _
            "agHELPDESKJOBS.dESTCOMPDATE AS [Est Comp], DATEDIFF(day, GETDATE(), agHELPDESKJOBS.dESTCOMPDATE) AS [Days Left], agHELPDESKJOBS.LEGACYJOBNO AS [Legacy No] " & _
            "FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS = agHELPDESKSTATUS.SYSHELPDESKSTATUS " & _
            "LEFT OUTER JOIN agHELPDESKPRIORITY ON agHELPDESKJOBS.iPRIORITY = agHELPDESKPRIORITY.SYSHELPDESKPRIORITY " & _
            "LEFT OUTER JOIN s3STAFF AS GIVEN ON GIVEN.SYSID = agHELPDESKJOBS.iASSIGNEDTO " & _
            "LEFT OUTER JOIN s3STAFF AS REQ ON REQ.SYSID = agHELPDESKJOBS.iREQUESTFROM AND agHELPDESKJOBS.sREQTYPE = 'Staff' " & _
            "LEFT OUTER JOIN s3CUSTOMER ON s3CUSTOMER.CUSTOMERNO = agHELPDESKJOBS.iREQUESTFROM AND agHELPDESKJOBS.sREQTYPE = 'Customer' " & _
            "LEFT OUTER JOIN agHELPDESKJOBINFO ON agHELPDESKJOBINFO.iJOBINFOID = agHELPDESKJOBS.iJOBINFOID " & _
            "WHERE agHELPDESKJOBS.iDEPTID = ?" & myMum.sFilterString & myJobsFilter, myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@DEPT", myDeptID)
        ' Each marker's value is added right after its text, keeping the values in marker order
        ' after @DEPT, as OleDb binds by position.
        If sJobNo <> "" Then
            myAdapter.SelectCommand.CommandText &= " AND agHELPDESKJOBS.iJOBNO = ?"
            myAdapter.SelectCommand.Parameters.AddWithValue("@JOBNO", sJobNo)
        End If
        If sInfoSearch <> "" Then
            ' Both sides are upper-cased and the term wrapped in %, so "printer" matches "Printer
            ' jam" in the notes or in any category text.
            myAdapter.SelectCommand.CommandText &= " AND (UPPER(agHELPDESKJOBS.sNOTES) LIKE ? OR UPPER(agHELPDESKJOBINFO.sTEXT) LIKE ?)"
            myAdapter.SelectCommand.Parameters.AddWithValue("@INFO1", "%" & sInfoSearch.ToUpper & "%")
            myAdapter.SelectCommand.Parameters.AddWithValue("@INFO2", "%" & sInfoSearch.ToUpper & "%")
        End If
        myAdapter.SelectCommand.CommandText &= " ORDER BY agHELPDESKJOBS.iJOBNO DESC"
        ' The searches apply to this load only; the ribbon's filter stays in myMum.sFilterString.
        sJobNo = ""
        sInfoSearch = ""
        myJobsFilter = ""
        Dim myJobs As New DataTable
        ' A failed query shows a message and leaves the grid with an empty table.
        Try
            myAdapter.Fill(myJobs)
        Catch ex As Exception
            cMsgBoxOK("OK", "There was an error loading the jobs.", "Error", False, False)
        End Try
        gridJobs.DataSource = myJobs
        ' Refocuses the row whose Job No matches the remembered one; with no match the grid's own
        ' focus stays, and blnLoading keeps these changes from showing jobs.
        For i As Integer = 0 To gridviewJobs.RowCount - 1
            If FixNull(gridviewJobs.GetRowCellValue(i, "Job No")) = myFocused Then gridviewJobs.FocusedRowHandle = i
        Next
        If blnNew Then
            ClearJob()
        Else
            ShowJob()
        End If
        SetEditable(blnNew Or blnUpdate)
        blnLoading = False
    End Sub

    ''' <summary>The Given To list (the department's help desk users), the customers and the category editors.</summary>
    Private Sub BuildLists()
        ' Recorded first, so the load's check sees the lists as current for this department.
        myBuiltDept = myDeptID
        comboboxAssigned.Properties.Items.Clear()
        arrAssigned.Clear()
        Dim myTable As New DataTable
        ' Only enabled staff who are help desk users of this department can be given a job, listed
        ' by surname then forename.
        Dim myAdapter As New OleDbDataAdapter("SELECT s3STAFF.SYSID, s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS NAME FROM s3STAFF INNER JOIN agHELPDESKUSERS ON agHELPDESKUSERS.iUSERID = s3STAFF.USERID " & _
            "WHERE agHELPDESKUSERS.iDEPTID = ? AND s3STAFF.ENABLED = 1 ORDER BY s3STAFF.SURNAME, s3STAFF.FORENAME", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@DEPT", myDeptID)
        myAdapter.Fill(myTable)
        For Each myRow As DataRow In myTable.Rows
            comboboxAssigned.Properties.Items.Add(myRow("NAME"))
            arrAssigned.Add(myRow("SYSID"))
        Next
        lookupNo.Properties.Items.Clear()
        arrCustNo.Clear()
        myTable = New DataTable
        ' Customers are read for every department, ordered by name.
        Call New OleDbDataAdapter("SELECT CUSTOMERNO, NAME FROM s3CUSTOMER ORDER BY NAME", myDad.myOleConnection).Fill(myTable)
        For Each myRow As DataRow In myTable.Rows
            lookupNo.Properties.Items.Add(myRow("NAME"))
            arrCustNo.Add(myRow("CUSTOMERNO"))
        Next
        ' One editor for each category of the department: a list, ticks or free text.
        pnlCategories.Controls.Clear()
        Dim myMains As New DataTable
        ' Categories and their items are read in key order, and each editor's entries keep the
        ' order of its items table.
        myAdapter = New OleDbDataAdapter("SELECT SYSHELPDESKMAIN, sDESC, sTYPE FROM agHELPDESKMAIN WHERE iDEPTID = ? ORDER BY SYSHELPDESKMAIN", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@DEPT", myDeptID)
        myAdapter.Fill(myMains)
        For Each myMain As DataRow In myMains.Rows
            Dim mySubs As New DataTable
            myAdapter = New OleDbDataAdapter("SELECT SYSHELPDESKSUB, sDESC FROM agHELPDESKSUB WHERE iMAINID = ? ORDER BY SYSHELPDESKSUB", myDad.myOleConnection)
            myAdapter.SelectCommand.Parameters.AddWithValue("@MAIN", myMain("SYSHELPDESKMAIN"))
            myAdapter.Fill(mySubs)
            ' Each category adds a label and then its editor; only editors get a Tag, which is how
            ' later loops over the panel skip the labels.
            Dim myLabel As New DevExpress.XtraEditors.LabelControl
            myLabel.Text = FixNull(myMain("sDESC"))
            myLabel.AutoSize = True
            pnlCategories.Controls.Add(myLabel)
            Dim myEditor As Control
            ' sTYPE "List" gives a drop-down, "Check" a tick list, and any other value, empty
            ' included, a free-text box.
            Select Case FixNull(myMain("sTYPE"))
                Case "List"
                    Dim myCombo As New DevExpress.XtraEditors.ComboBoxEdit
                    myCombo.DropDownStyle = ComboBoxStyle.DropDownList
                    For Each mySub As DataRow In mySubs.Rows
                        myCombo.Properties.Items.Add(mySub("sDESC"))
                    Next
                    myEditor = myCombo
                Case "Check"
                    Dim myList As New CheckedListBox
                    myList.CheckOnClick = True
                    myList.Height = 50
                    For Each mySub As DataRow In mySubs.Rows
                        myList.Items.Add(mySub("sDESC"))
                    Next
                    myEditor = myList
                Case Else
                    myEditor = New DevExpress.XtraEditors.TextEdit
            End Select
            ' The name is "cat" plus the category key, e.g. "cat42"; Mid(Name, 4) gives "42" back,
            ' and SlaDate finds an editor by this name.
            myEditor.Name = "cat" & myMain("SYSHELPDESKMAIN").ToString
            ' The items table goes in the Tag in the editor's own order, so an entry's index picks
            ' its SYSHELPDESKSUB key.
            myEditor.Tag = mySubs
            myEditor.Width = 170
            pnlCategories.Controls.Add(myEditor)
        Next
    End Sub

    Private Sub gridviewJobs_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridviewJobs.FocusedRowChanged
        ' Focus changes are ignored during a load and while a new job is typed, so the fields
        ' being entered are not overwritten.
        If Not blnLoading AndAlso Not blnNew Then ShowJob()
    End Sub

    ''' <summary>
    ''' Reads the whole agHELPDESKJOBS row for the focused Job No, keys included, which the grid
    ''' does not hold; Nothing when no row is focused or no job has that number.
    ''' </summary>
    Private Function FocusedJob() As DataRow
        Dim myJobNo As Object = gridviewJobs.GetRowCellValue(gridviewJobs.FocusedRowHandle, "Job No")
        If myJobNo Is Nothing Then Return Nothing
        Dim myTable As New DataTable
        Dim myAdapter As New OleDbDataAdapter("SELECT * FROM agHELPDESKJOBS WHERE iJOBNO = ?", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@JOBNO", myJobNo)
        myAdapter.Fill(myTable)
        Return If(myTable.Rows.Count = 0, Nothing, myTable.Rows(0))
    End Function

    ''' <summary>Shows the focused job in the detail fields (blank when there is none).</summary>
    Private Sub ShowJob()
        Dim myJob As DataRow = FocusedJob()
        ' ClearJob leaves the status alone, so it is blanked here before the job's own status is
        ' shown.
        ClearJob()
        comboboxStatus.EditValue = Nothing
        If myJob Is Nothing Then Exit Sub
        TxtJobNumber.Text = FixNull(myJob("iJOBNO"))
        If Not IsDBNull(myJob("dDATE")) Then
            lblDate.Text = Format(myJob("dDATE"), "d")
            lblTime.Text = Format(myJob("dDATE"), "t")
        End If
        ' UBoundOf gives -1 for an array never filled, so these loops then run zero times and the
        ' field stays blank.
        For i As Integer = 0 To UBoundOf(arrStatus)
            If arrStatus(i).SYSID = FixNullDbl(myJob("iSTATUS")) Then comboboxStatus.EditValue = arrStatus(i).StatusDesc
        Next
        For i As Integer = 0 To UBoundOf(arrPriority)
            If arrPriority(i).SYSID = FixNullDbl(myJob("iPRIORITY")) Then comboboxPriority.EditValue = arrPriority(i).PriorityDesc
        Next
        ' A person not found in arrAssigned gives -1 and leaves the field blank.
        Dim iGiven As Integer = arrAssigned.IndexOf(myJob("iASSIGNEDTO"))
        If iGiven >= 0 Then comboboxAssigned.SelectedIndex = iGiven
        ' Any sREQTYPE but "Customer" is shown as a staff request.
        If FixNull(myJob("sREQTYPE")) = "Customer" Then
            radiogroupRequest.SelectedIndex = 1
            Dim iCust As Integer = arrCustNo.IndexOf(myJob("iREQUESTFROM"))
            If iCust >= 0 Then lookupNo.SelectedIndex = iCust
        Else
            radiogroupRequest.SelectedIndex = 0
            For i As Integer = 0 To UBoundOf(arrRequestFrom)
                If arrRequestFrom(i).SYSID = FixNullDbl(myJob("iREQUESTFROM")) Then comboboxRequest.SelectedIndex = i
            Next
        End If
        dateEstComp.EditValue = If(IsDBNull(myJob("dESTCOMPDATE")), Nothing, myJob("dESTCOMPDATE"))
        txtLegacyNo.Text = FixNull(myJob("LEGACYJOBNO"))
        memoNotes.Text = FixNull(myJob("sNOTES"))
        Dim myInfo As New DataTable
        Dim myAdapter As New OleDbDataAdapter("SELECT iTYPEID, sTEXT FROM agHELPDESKJOBINFO WHERE iJOBINFOID = ?", myDad.myOleConnection)
        ' The job's category rows: an item key in iTYPEID for list and tick categories, or the
        ' category key with its text for free text.
        myAdapter.SelectCommand.Parameters.AddWithValue("@INFO", FixNullDbl(myJob("iJOBINFOID")))
        myAdapter.Fill(myInfo)
        For Each myEditor As Control In pnlCategories.Controls
            If myEditor.Tag Is Nothing Then Continue For
            Dim mySubs As DataTable = myEditor.Tag
            For Each myRow As DataRow In myInfo.Rows
                ' Free-text editors match by the category key after "cat" in their name; list and
                ' tick editors match item keys against their Tag rows, whose index picks the entry
                ' to select or tick.
                If TypeOf myEditor Is DevExpress.XtraEditors.TextEdit AndAlso myRow("iTYPEID").ToString = Mid(myEditor.Name, 4) Then myEditor.Text = FixNull(myRow("sTEXT"))
                For i As Integer = 0 To mySubs.Rows.Count - 1
                    If Not mySubs.Rows(i)("SYSHELPDESKSUB").Equals(myRow("iTYPEID")) Then Continue For
                    If TypeOf myEditor Is ComboBox Then CType(myEditor, ComboBox).SelectedIndex = i
                    If TypeOf myEditor Is CheckedListBox Then CType(myEditor, CheckedListBox).SetItemChecked(i, True)
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The highest index of an array, or -1 when it is Nothing.
    ''' </summary>
    Private Function UBoundOf(ByVal myArray As Array) As Integer
        Return If(myArray Is Nothing, -1, myArray.Length - 1)
    End Function

    ''' <summary>Blanks the fields for a new job (the status the help desk set stays).</summary>
    Private Sub ClearJob()
        comboboxPriority.SelectedIndex = -1
        comboboxAssigned.SelectedIndex = -1
        comboboxRequest.SelectedIndex = -1
        lookupNo.SelectedIndex = -1
        dateEstComp.EditValue = Nothing
        txtLegacyNo.Text = ""
        memoNotes.Text = ""
        memoexAdd.Text = ""
        For Each myEditor As Control In pnlCategories.Controls
            If TypeOf myEditor Is ComboBox Then CType(myEditor, ComboBox).SelectedIndex = -1
            If TypeOf myEditor Is DevExpress.XtraEditors.TextEdit Then myEditor.Text = ""
            If TypeOf myEditor Is CheckedListBox Then
                For i As Integer = 0 To CType(myEditor, CheckedListBox).Items.Count - 1
                    CType(myEditor, CheckedListBox).SetItemChecked(i, False)
                Next
            End If
        Next
    End Sub

    Private Sub SetEditable(ByVal bEdit As Boolean)
        ' pnlCategories is switched as a whole, so all the category editors follow it.
        For Each myEditor As Control In New Control() {comboboxStatus, comboboxPriority, comboboxAssigned, radiogroupRequest, comboboxRequest, lookupNo, dateEstComp, txtLegacyNo, pnlCategories, memoexAdd}
            myEditor.Enabled = bEdit
        Next
        ' Brings the visible requester field into line with the radio group.
        ShowRequestFrom()
    End Sub

    Private Sub ShowRequestFrom() Handles radiogroupRequest.SelectedIndexChanged
        ' Index 1 means a customer request and shows the customer list; any other index, none
        ' included, shows the staff list.
        comboboxRequest.Visible = (radiogroupRequest.SelectedIndex <> 1)
        lookupNo.Visible = (radiogroupRequest.SelectedIndex = 1)
    End Sub

    ''' <summary>Checks the fields; on a fault says what is missing and returns False.</summary>
    Private Function JobIsComplete() As Boolean
        ' Status, SLA and Given To are checked first, then the requester in whichever list the
        ' radio group shows; the first gap found stops the save.
        If comboboxStatus.SelectedIndex < 0 OrElse comboboxPriority.SelectedIndex < 0 OrElse comboboxAssigned.SelectedIndex < 0 Then
            cMsgBoxOK("OK", "Please choose the Status, the SLA and who the job is Given To.", "Job", False, False)
            Return False
        End If
        If (radiogroupRequest.SelectedIndex = 1 AndAlso lookupNo.SelectedIndex < 0) OrElse (radiogroupRequest.SelectedIndex <> 1 AndAlso comboboxRequest.SelectedIndex < 0) Then
            cMsgBoxOK("OK", "Please choose who requested the job.", "Job", False, False)
            Return False
        End If
        Return True
    End Function

    Private Function RequestType() As String
        Return If(radiogroupRequest.SelectedIndex = 1, "Customer", "Staff")
    End Function

    Private Function RequestFromID() As Long
        ' Needs JobIsComplete to have passed, since an index of -1 has no entry in either array.
        If radiogroupRequest.SelectedIndex = 1 Then Return arrCustNo(lookupNo.SelectedIndex)
        Return arrRequestFrom(comboboxRequest.SelectedIndex).SYSID
    End Function

    Private Function NoteLine(ByVal sText As String) As String
        ' The note is stamped with day/month/year and 24-hour time, then the user's login name and
        ' a colon before the text.
        Return Format(Now, "dd/MM/yyyy HH:mm") & " " & Environment.UserName & ": " & sText
    End Function

    ''' <summary>
    ''' The completion date the SLA gives: the days that agHELPDESKMAINTENANCE holds for the job's
    ''' SLA, on the item it chose of the category the department links its SLA with.
    ''' </summary>
    Private Function SlaDate() As Object
        ' Finds the category this department links its SLA with; with no such row the name looked
        ' up below is just "cat" plus an empty key.
        Dim myExec As New OleDbCommand("SELECT TOP 1 iPRIORITYASSOCIATE FROM agHELPDESKMAINTENANCE WHERE iDEPTID = ? AND iPRIORITYASSOCIATE IS NOT NULL", myDad.myOleConnection)
        myExec.Parameters.AddWithValue("@DEPT", myDeptID)
        Dim myLinked As Control = pnlCategories.Controls("cat" & FixNull(myExec.ExecuteScalar()))
        ' No date when the linked editor is missing, is not a list, or has no item chosen.
        If Not TypeOf myLinked Is ComboBox OrElse CType(myLinked, ComboBox).SelectedIndex < 0 Then Return Nothing
        Dim mySub As Object = CType(myLinked.Tag, DataTable).Rows(CType(myLinked, ComboBox).SelectedIndex)("SYSHELPDESKSUB")
        ' The column name is built from the SLA's description, spaces removed and upper-cased
        ' after "i": "Very High" reads iVERYHIGH.
        myExec = New OleDbCommand("SELECT TOP 1 i" & Replace(arrPriority(comboboxPriority.SelectedIndex).PriorityDesc, " ", "").ToUpper & " FROM agHELPDESKMAINTENANCE WHERE iDEPTID = ? AND iASSOCIATEDITEM = ?", myDad.myOleConnection)
        myExec.Parameters.AddWithValue("@DEPT", myDeptID)
        myExec.Parameters.AddWithValue("@SUB", mySub)
        Try
            Dim myDays As Object = myExec.ExecuteScalar()
            If myDays Is Nothing OrElse IsDBNull(myDays) Then Return Nothing
            ' The days count from this moment: 3 gives now plus three days.
            Return Now.AddDays(CDbl(myDays))
        Catch ex As Exception
            ' Any failure, such as a description naming no column, gives no date, and the caller
            ' falls back.
            Return Nothing
        End Try
    End Function

    ''' <summary>Writes the job's categories as agHELPDESKJOBINFO rows under iJobInfoID.</summary>
    Private Sub SaveCategories(ByVal iJobInfoID As Long)
        ' The old rows go first, so the saved set matches the editors exactly: an unticked item or
        ' emptied text leaves no row.
        Dim myExec As New OleDbCommand("DELETE FROM agHELPDESKJOBINFO WHERE iJOBINFOID = ?", myDad.myOleConnection)
        myExec.Parameters.AddWithValue("@INFO", iJobInfoID)
        myExec.ExecuteNonQuery()
        For Each myEditor As Control In pnlCategories.Controls
            If myEditor.Tag Is Nothing Then Continue For
            Dim mySubs As DataTable = myEditor.Tag
            If TypeOf myEditor Is ComboBox AndAlso CType(myEditor, ComboBox).SelectedIndex >= 0 Then
                ' A chosen item is stored by its item key with empty text; free text is stored
                ' under its category key.
                AddJobInfo(iJobInfoID, mySubs.Rows(CType(myEditor, ComboBox).SelectedIndex)("SYSHELPDESKSUB"), "")
            ElseIf TypeOf myEditor Is CheckedListBox Then
                For Each i As Integer In CType(myEditor, CheckedListBox).CheckedIndices
                    AddJobInfo(iJobInfoID, mySubs.Rows(i)("SYSHELPDESKSUB"), "")
                Next
            ElseIf TypeOf myEditor Is DevExpress.XtraEditors.TextEdit AndAlso Trim(myEditor.Text) <> "" Then
                AddJobInfo(iJobInfoID, Mid(myEditor.Name, 4), myEditor.Text)
            End If
        Next
    End Sub

    Private Sub AddJobInfo(ByVal iJobInfoID As Long, ByVal myTypeID As Object, ByVal sText As String)
        Dim myExec As New OleDbCommand("INSERT INTO agHELPDESKJOBINFO (SYSHELPDESKJOBINFO, iJOBINFOID, iTYPEID, sTEXT) VALUES (?, ?, ?, ?)", myDad.myOleConnection)
        ' Each info row gets its own key from GetNewSeed, while iJOBINFOID groups a job's rows.
        myExec.Parameters.AddWithValue("@SYSID", GetNewSeed(myDad))
        myExec.Parameters.AddWithValue("@INFO", iJobInfoID)
        myExec.Parameters.AddWithValue("@TYPE", myTypeID)
        myExec.Parameters.AddWithValue("@TEXT", sText)
        myExec.ExecuteNonQuery()
    End Sub

    ''' <summary>Adds the new job from the fields: its number is the next one, the problem its first note.</summary>
    Public Function InsertNewJob() As Boolean
        If Not JobIsComplete() Then Return False
        If Trim(memoexAdd.Text) = "" Then
            cMsgBoxOK("OK", "Please describe the problem.", "Job", False, False)
            Return False
        End If
        Try
            ' The next number is one more than the highest in agHELPDESKJOBS, counting every
            ' department.
            Dim iJobNo As Long = FixNullDbl(New OleDbCommand("SELECT MAX(iJOBNO) FROM agHELPDESKJOBS", myDad.myOleConnection).ExecuteScalar()) + 1
            Dim iJobInfoID As Long = GetNewSeed(myDad)
            Dim myEst As Object = SlaDate()
            ' When the SLA gives no date, the date typed is used, and without one, tomorrow.
            If myEst Is Nothing Then myEst = If(dateEstComp.EditValue, Today.AddDays(1))
            ' Positional markers: the parameters below must be added in the column list's order.
            Dim myExec As New OleDbCommand("INSERT INTO agHELPDESKJOBS (SYSHELPDESKJOBS, iJOBNO, iDEPTID, iSTATUS, iPRIORITY, iASSIGNEDTO, iREQUESTFROM, sREQTYPE, dDATE, dLASTDATE, dLASTTIME, dESTCOMPDATE, sNOTES, iJOBINFOID, LEGACYJOBNO) " & _
                "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", myDad.myOleConnection)
            myExec.Parameters.AddWithValue("@SYSID", GetNewSeed(myDad))
            myExec.Parameters.AddWithValue("@JOBNO", iJobNo)
            myExec.Parameters.AddWithValue("@DEPT", myDeptID)
            myExec.Parameters.AddWithValue("@STATUS", arrStatus(comboboxStatus.SelectedIndex).SYSID)
            myExec.Parameters.AddWithValue("@PRIORITY", arrPriority(comboboxPriority.SelectedIndex).SYSID)
            myExec.Parameters.AddWithValue("@GIVEN", arrAssigned(comboboxAssigned.SelectedIndex))
            myExec.Parameters.AddWithValue("@REQ", RequestFromID())
            myExec.Parameters.AddWithValue("@REQTYPE", RequestType())
            myExec.Parameters.AddWithValue("@DATE", Now)
            myExec.Parameters.AddWithValue("@LASTDATE", Today)
            myExec.Parameters.AddWithValue("@LASTTIME", Now)
            myExec.Parameters.AddWithValue("@EST", myEst)
            ' The problem becomes the job's first note, stamped by NoteLine.
            myExec.Parameters.AddWithValue("@NOTES", NoteLine(memoexAdd.Text))
            myExec.Parameters.AddWithValue("@INFO", iJobInfoID)
            myExec.Parameters.AddWithValue("@LEGACY", txtLegacyNo.Text)
            myExec.ExecuteNonQuery()
            ' The categories are written after the job, under the iJobInfoID the job row points
            ' to.
            SaveCategories(iJobInfoID)
            ' The new number is shown at once, and myNewJobNo makes the next load focus this job.
            TxtJobNumber.Text = iJobNo.ToString
            myNewJobNo = iJobNo.ToString
            Return True
        Catch ex As Exception
            cMsgBoxOK("OK", "There was an error adding the job.", "Error", False, False)
            Return False
        End Try
    End Function

    ''' <summary>Saves the fields to the focused job; a note typed is added to its notes.</summary>
    Public Function UpdateJob() As Boolean
        ' The job is read again, so notes are appended to the current ones in the database.
        Dim myJob As DataRow = FocusedJob()
        If myJob Is Nothing OrElse Not JobIsComplete() Then Return False
        Try
            Dim sNotes As String = FixNull(myJob("sNOTES"))
            myLastJobNo = FixNull(myJob("iJOBNO"))
            ' Kept before anything is written, for btnUndoLastProb.
            myLastNotes = myJob("sNOTES")
            ' A changed estimated date adds a stamped note; no date on either side compares as
            ' Nothing.
            If Not Object.Equals(If(IsDBNull(myJob("dESTCOMPDATE")), Nothing, myJob("dESTCOMPDATE")), dateEstComp.EditValue) Then
                sNotes &= vbCrLf & NoteLine("Changed the EST COMP DATE to " & Format(dateEstComp.EditValue, "dd/MM/yyyy"))
            End If
            If Trim(memoexAdd.Text) <> "" Then sNotes &= vbCrLf & NoteLine(memoexAdd.Text)
            Dim iJobInfoID As Long = FixNullDbl(myJob("iJOBINFOID"))
            ' A job without an info ID gets a new one, so its categories have rows to be saved
            ' under.
            If iJobInfoID = 0 Then iJobInfoID = GetNewSeed(myDad)
            Dim myExec As New OleDbCommand("UPDATE agHELPDESKJOBS SET iSTATUS = ?, iPRIORITY = ?, iASSIGNEDTO = ?, iREQUESTFROM = ?, sREQTYPE = ?, dLASTDATE = ?, dLASTTIME = ?, dESTCOMPDATE = ?, sNOTES = ?, iJOBINFOID = ?, LEGACYJOBNO = ? WHERE SYSHELPDESKJOBS = ?", myDad.myOleConnection)
            myExec.Parameters.AddWithValue("@STATUS", arrStatus(comboboxStatus.SelectedIndex).SYSID)
            myExec.Parameters.AddWithValue("@PRIORITY", arrPriority(comboboxPriority.SelectedIndex).SYSID)
            myExec.Parameters.AddWithValue("@GIVEN", arrAssigned(comboboxAssigned.SelectedIndex))
            myExec.Parameters.AddWithValue("@REQ", RequestFromID())
            myExec.Parameters.AddWithValue("@REQTYPE", RequestType())
            myExec.Parameters.AddWithValue("@LASTDATE", Today)
            myExec.Parameters.AddWithValue("@LASTTIME", Now)
            myExec.Parameters.AddWithValue("@EST", dateEstComp.EditValue)
            ' TrimStart drops the leading line break added when the old notes were empty.
            myExec.Parameters.AddWithValue("@NOTES", sNotes.TrimStart)
            myExec.Parameters.AddWithValue("@INFO", iJobInfoID)
            myExec.Parameters.AddWithValue("@LEGACY", txtLegacyNo.Text)
            myExec.Parameters.AddWithValue("@SYSID", myJob("SYSHELPDESKJOBS"))
            myExec.ExecuteNonQuery()
            SaveCategories(iJobInfoID)
            ' Undo becomes possible once a save has kept the earlier notes.
            btnUndoLastProb.Enabled = True
            Return True
        Catch ex As Exception
            cMsgBoxOK("OK", "There was an error saving the job.", "Error", False, False)
            Return False
        End Try
    End Function

    ''' <summary>Puts back the notes of the job saved last, as they were before that save.</summary>
    Private Sub btnUndoLastProb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUndoLastProb.Click
        ' Nothing to undo before an UpdateJob, and clearing myLastJobNo afterwards allows one undo
        ' per save.
        If myLastJobNo = "" Then Exit Sub
        Dim myExec As New OleDbCommand("UPDATE agHELPDESKJOBS SET sNOTES = ? WHERE iJOBNO = ?", myDad.myOleConnection)
        ' Only the notes go back; the other fields and categories keep what was saved.
        myExec.Parameters.AddWithValue("@NOTES", myLastNotes)
        myExec.Parameters.AddWithValue("@JOBNO", myLastJobNo)
        myExec.ExecuteNonQuery()
        myLastJobNo = ""
        btnUndoLastProb.Enabled = False
        ' Reloads the list so the restored notes show.
        frmCustServJobs_Load()
    End Sub
End Class
