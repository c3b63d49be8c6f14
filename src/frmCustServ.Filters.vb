' Turns the ribbon's filter controls into an SQL condition for help-desk jobs, and handles the
' ribbon events that apply that condition or drive the child form on the selected tab.
' GetFilterString reads the combo boxes, date edits and category pickers and appends one " AND
' ..." clause for each that is set. The Filter and Clear buttons store its result in sFilterString
' and then reload the jobs or scheduler child. The operator toggles set myGivenOp, myStatusOp and
' myPriorityOp, which take effect on the next GetFilterString call. The date buttons set the
' management tab's range, using blnDateClick so that only the second of their two edits validates
' and refreshes. GetDataDouble is a single-value lookup on the shared myExec command, used to turn
' descriptions into IDs.
Imports System.Math
Imports System.Data.OleDb
Imports DevExpress.XtraLayout
Imports s3GB
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges
Imports DevExpress.XtraGauges.Core
Imports DevExpress.XtraGauges.Core.Styles
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Win.Gauges
Imports DevExpress.XtraGauges.Win.Base
Imports DundasWinChart
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every clause starts with " AND ", so the result can be appended directly after an existing
    ''' WHERE condition; a control with no usable value adds nothing. Each combo maps its displayed
    ''' text to an ID by position: the index of EditValue in the repository's Items selects the same
    ''' index in a parallel array (arrStaffTo, arrStatus, arrPriority, arrStaff, arrCust), so each
    ''' pair must keep the same order. A value not in the list, such as a blank, is skipped.
    ''' </summary>
    Private Function GetFilterString() As String
        Dim sTemp As String = ""
        Dim iLoop As Integer = 0
        Dim iInner As Integer = 0
        Dim bFirst As Boolean
        Dim myStatusString As String
        Dim oLinkItem As DevExpress.XtraBars.BarEditItemLink
        Dim oChGrid As GridControl
        Dim oPopup As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Dim Selected As Array
        Dim myGridView As GridView
        Dim drSelectRow As DataRow
        Dim cbFilter As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Dim ItemIndexC As Long
        Dim ItemArr As Long

        If repositoryGivenTo.Items.Contains(comboboxRibbonGivenTo.EditValue) = True Then
            ' For example, if the chosen name is the third item, index 2 picks arrStaffTo(2). With
            ' myGivenOp set to "<>", the clause becomes " AND agHELPDESKJOBS.iASSIGNEDTO<>"
            ' followed by that ID.
            sTemp += " AND agHELPDESKJOBS.iASSIGNEDTO" & myGivenOp & arrStaffTo.Item(repositoryGivenTo.Items.IndexOf(comboboxRibbonGivenTo.EditValue)).ToString
        Else
            'IGNORE
        End If

        myStatusString = ""
        If repositoryStatus.Items.Contains(comboBoxRibbonStatus.EditValue) = True Then
            myStatusString = " AND agHELPDESKJOBS.iSTATUS " & myStatusOp & " " & arrStatus.Item(repositoryStatus.Items.IndexOf(comboBoxRibbonStatus.EditValue)).ToString
        Else
            'IGNORE
        End If

        'adding checkbox to show cancelled jobs
        If ((ChkShowCancelled.EditValue = True) And (repositoryStatus.Items.Contains("CANCELLED") = True)) Then

            ' Mid(..., 6) drops the leading " AND " (five characters), so the chosen status and
            ' the cancelled status can share one OR group. For example, " AND
            ' agHELPDESKJOBS.iSTATUS = n" becomes " AND (agHELPDESKJOBS.iSTATUS = n OR
            ' agHELPDESKJOBS.iSTATUS=c)".
            If myStatusString <> "" Then
                myStatusString = " AND (" & Mid(myStatusString, 6) & " OR agHELPDESKJOBS.iSTATUS=" & arrStatus.Item(repositoryStatus.Items.IndexOf("CANCELLED")).ToString & ")"
            Else
                ' If no status is chosen and the cancelled box is ticked, only cancelled jobs pass
                ' this clause.
                myStatusString = " AND agHELPDESKJOBS.iSTATUS=" & arrStatus.Item(repositoryStatus.Items.IndexOf("CANCELLED")).ToString
            End If

        End If

        sTemp += myStatusString

        'SLA Filter
        If repositoryPriority.Items.Contains(comboBoxRibbonPriority.EditValue) = True Then
            sTemp += " AND agHELPDESKJOBS.iPRIORITY " & myPriorityOp & " " & arrPriority.Item(repositoryPriority.Items.IndexOf(comboBoxRibbonPriority.EditValue)).ToString
        Else
            'IGNORE
        End If
        'Request From
        If repositoryReqStaff.Items.Contains(comboBoxRibbonStaff.EditValue) = True Then
            ' The staff and customer filters both test iREQUESTFROM. When both are set, the two
            ' clauses are joined by AND, so a row must match both IDs.
            sTemp += " AND agHELPDESKJOBS.iREQUESTFROM=" & arrStaff.Item(repositoryReqStaff.Items.IndexOf(comboBoxRibbonStaff.EditValue)).ToString
        Else
            'IGNORE
        End If
        'Customer Filter
        If repositoryReqCust.Items.Contains(comboBoxRibbonCust.EditValue) = True Then
            sTemp += " AND agHELPDESKJOBS.iREQUESTFROM=" & arrCust.Item(repositoryReqCust.Items.IndexOf(comboBoxRibbonCust.EditValue)).ToString
        Else
            'IGNORE
        End If


        If TypeOf dateEditFrom.EditValue Is Date Then
            ' Day, month and year from dLASTDATE and the time of day from dLASTTIME are joined as
            ' text and cast to a single datetime. The two columns can then be compared as one
            ' moment against the picker value, written as month/day/year plus
            ' hours:minutes:seconds. The lower bound is inclusive.
            sTemp += " AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME)>='" & Format(dateEditFrom.EditValue, "MM/dd/yyyy") & " " & Format(dateEditFrom.EditValue, "HH:mm:ss") & "'"
        Else
            'IGNORE
        End If
        ' The upper bound is also inclusive and is compared down to the second.
        If TypeOf dateEditTo.EditValue Is Date Then
            sTemp += " AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME)<='" & Format(dateEditTo.EditValue, "MM/dd/yyyy") & " " & Format(dateEditTo.EditValue, "HH:mm:ss") & "'"
        Else
            'IGNORE
        End If

        'MAIN CATEGORY, To Do, incidents ecc...
        'SUBCATEGORY
        bFirst = True
        ' Walks every link in the rpgFilter group. A popup-container link holds a grid of
        ' subcategory rows. A combo-box link names a main category by its caption and a
        ' subcategory by its value. All matching type IDs, across all links, go into one
        ' parenthesised OR group. The first match opens the group and clears bFirst.
        For iLoop = 0 To rpgFilter.ItemLinks.Count - 1
            If TypeOf rpgFilter.ItemLinks.Item(iLoop) Is DevExpress.XtraBars.BarEditItemLink Then
                oLinkItem = rpgFilter.ItemLinks.Item(iLoop)
                If TypeOf oLinkItem.Edit Is DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit Then
                    oPopup = oLinkItem.Edit
                    ' Takes the first control inside the popup as the GridControl that lists the
                    ' subcategories.
                    oChGrid = oPopup.PopupControl.Controls.Item(0)
                    If Not oChGrid.MainView Is Nothing Then
                        myGridView = oChGrid.MainView
                        Selected = myGridView.GetSelectedRows

                        For iInner = 0 To Selected.Length - 1
                            drSelectRow = myGridView.GetDataRow(Selected(iInner))
                            ' Selected rows whose SYSHELPDESKSUB is 0 add no type ID.
                            If drSelectRow.Item("SYSHELPDESKSUB") <> 0 Then
                                If bFirst = True Then
                                    sTemp += " AND (agHELPDESKJOBINFO.iTYPEID=" & drSelectRow.Item("SYSHELPDESKSUB").ToString
                                    bFirst = False
                                Else
                                    sTemp += " OR agHELPDESKJOBINFO.iTYPEID=" & drSelectRow.Item("SYSHELPDESKSUB").ToString
                                End If

                            End If
                        Next
                    End If
                End If
                If TypeOf oLinkItem.Edit Is DevExpress.XtraEditors.Repository.RepositoryItemComboBox Then
                    cbFilter = oLinkItem.Edit
                    ' Quotes in the caption are doubled before lookup. The main ID then limits the
                    ' subcategory search to that category. A result of 0 means no match and adds
                    ' nothing.
                    ItemIndexC = GetDataDouble("agHELPDESKMAIN", "SYSHELPDESKMAIN", "sDESC='" & Replace(oLinkItem.Caption, "'", "''") & "'")
                    ItemArr = GetDataDouble("agHELPDESKSUB", "SYSHELPDESKSUB", "iMAINID=" & ItemIndexC.ToString & " AND sDESC='" & Replace(oLinkItem.EditValue & "", "'", "''") & "'")
                    If ItemArr <> 0 Then
                        If bFirst = True Then
                            sTemp += " AND (agHELPDESKJOBINFO.iTYPEID=" & ItemArr.ToString
                            bFirst = False
                        Else
                            sTemp += " OR agHELPDESKJOBINFO.iTYPEID=" & ItemArr.ToString
                        End If
                    End If
                End If
            End If


        Next
        ' The group is closed only if at least one type ID opened it; otherwise no parenthesis is
        ' added.
        If bFirst = False Then

            sTemp += ")"
        End If
        ' The exclusion fragment is recomputed here and always appended last.
        GetDoNotIncludeID()
        sTemp += Me.DoNotIncludeSQLStr
        Return sTemp

    End Function

    ''' <summary>
    ''' Handles the Filter button: rebuilds sFilterString, then reloads whichever child is shown.
    ''' Only the jobs and scheduler tabs are reloaded here; other tabs get the new string on their
    ''' next load.
    ''' </summary>
    Private Sub bttnFilterJobs_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnFilterJobs.ItemClick
        If ChkShowCancelled.EditValue = False Then
            GetDoNotIncludeID()
        Else
            DoNotIncludeSQLStr = " "
        End If
        sFilterString = GetFilterString()

        If tbMain.SelectedTabPage.Name = "tpJobs" Then
            ' Assumes the tab's first control is the embedded child form.
            Dim frmCustJobs As frmCustServJobs = tbMain.SelectedTabPage.Controls(0)
            frmCustJobs.frmCustServJobs_Load()
            frmCustJobs.gridJobs.RefreshDataSource()
        ElseIf tbMain.SelectedTabPage.Name = "tpSched" Then
            Dim frmCustSched As frmCustServScheduler = tbMain.SelectedTabPage.Controls(0)
            frmCustSched.LoadForm()
            frmCustSched.gridJobs.RefreshDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Clear button. clearFilters sets the status combo to "COMPLETED", so if that item
    ''' exists, the rebuilt filter still keeps a status clause.
    ''' </summary>
    Private Sub bttnClearFilters_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnClearFilters.ItemClick
        clearFilters()
        sFilterString = GetFilterString()
        If tbMain.SelectedTabPage.Name = "tpJobs" Then
            Dim frmCustJobs As frmCustServJobs = tbMain.SelectedTabPage.Controls(0)
            frmCustJobs.frmCustServJobs_Load()
            frmCustJobs.gridJobs.RefreshDataSource()
        ElseIf tbMain.SelectedTabPage.Name = "tpSched" Then
            Dim frmCustSched As frmCustServScheduler = tbMain.SelectedTabPage.Controls(0)
            frmCustSched.LoadForm()
            frmCustSched.gridJobs.RefreshDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Clears row selections in every popup grid, blanks every combo link in the filter group,
    ''' unticks the cancelled box and resets the status. The given-to, priority, staff and customer
    ''' combos, the date edits and the operator toggles are left as they are.
    ''' </summary>
    Private Sub clearFilters()
        Dim oLinkItem As DevExpress.XtraBars.BarEditItemLink
        Dim oChGrid As GridControl
        Dim oPopup As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Dim myGridView As GridView

        For iAloop = 0 To rpgFilter.ItemLinks.Count - 1

            If TypeOf rpgFilter.ItemLinks.Item(iAloop) Is DevExpress.XtraBars.BarEditItemLink Then
                oLinkItem = rpgFilter.ItemLinks.Item(iAloop)
                If TypeOf oLinkItem.Edit Is DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit Then
                    oPopup = oLinkItem.Edit
                    oChGrid = oPopup.PopupControl.Controls.Item(0)
                    If Not oChGrid.MainView Is Nothing Then
                        myGridView = oChGrid.MainView
                        myGridView.ClearSelection()
                        oChGrid.MainView = myGridView
                    End If
                End If
                If TypeOf oLinkItem.Edit Is DevExpress.XtraEditors.Repository.RepositoryItemComboBox Then
                    oLinkItem.EditValue = ""
                End If
            End If
        Next
        ChkShowCancelled.EditValue = False
        comboBoxRibbonStatus.EditValue = "COMPLETED"

    End Sub

    ''' <summary>
    ''' Moves the scheduler to the chosen date. The cast assumes the scheduler tab is selected.
    ''' </summary>
    Private Sub dateEdit_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dateEdit.EditValueChanged
        Dim myForm As frmCustServScheduler = tbMain.SelectedTabPage.Controls(0)
        myForm.schedJobs.GoToDate(dateEdit.EditValue)
    End Sub

    Private Sub listChangeView_ListItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ListItemClickEventArgs) Handles listChangeView.ListItemClick
        Dim myForm As frmCustServScheduler = tbMain.SelectedTabPage.Controls(0)
        ' List positions 0, 1 and 2 select the Week, Month and Timeline views; any other index
        ' leaves the view unchanged.
        Select Case e.Index
            Case 0
                myForm.schedJobs.ActiveViewType = SchedulerViewType.Week
            Case 1
                myForm.schedJobs.ActiveViewType = SchedulerViewType.Month
            Case 2
                myForm.schedJobs.ActiveViewType = SchedulerViewType.Timeline
        End Select

    End Sub

    ''' <summary>
    ''' Searches only while bJobNoSearch is set. Val reads only a leading number: "123abc" gives
    ''' 123, and "abc" gives 0.
    ''' </summary>
    Private Sub txtFindJobNo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindJobNo.EditValueChanged
        If bJobNoSearch = True Then
            If Trim(txtFindJobNo.EditValue) <> "" Then
                Dim sNo As Double = Val(txtFindJobNo.EditValue)
                FindJobNo(sNo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passes the job number, the owning data object and the department to the jobs child, then
    ''' reloads it so that it shows that job.
    ''' </summary>
    Private Sub FindJobNo(ByVal sNo As String)
        Dim frmCustJobs As frmCustServJobs = tbMain.SelectedTabPage.Controls(0)
        Dim bfound As Boolean
        bfound = False
        If sNo <> "" Then
            frmCustJobs.sJobNo = sNo
            frmCustJobs.myDad = Me.myDad
            frmCustJobs.myDeptID = Me.myDeptID
            frmCustJobs.frmCustServJobs_Load()
        End If

        ' Clearing the flag first means the blanking below, which raises EditValueChanged again,
        ' does not start another search.
        bJobNoSearch = False
        txtFindJobNo.EditValue = ""

    End Sub

    ''' <summary>
    ''' The new From date is stored on the management form even when it fails validation. While
    ''' blnDateClick is True, the check and the refresh are skipped, so paired edits from the
    ''' buttons refresh only once.
    ''' </summary>
    Private Sub dateFromNotNull_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dateFromNotNull.EditValueChanged
        If tbMain.SelectedTabPage.Controls(0).Name = "frmCustServManagement" Then
            Dim myForm As frmCustServManagement = tbMain.SelectedTabPage.Controls(0)
            myForm.myDateFrom = dateFromNotNull.EditValue
            If blnDateClick = False Then
                If dateFromNotNull.EditValue > dateToNotNull.EditValue Then
                    s3GBCode.cMsgBoxOK("Ok", "Date From Cannot Be Greater Than Date To.", "Error", False, False)
                    Exit Sub
                Else

                    myForm.RefreshDates()
                End If
            End If
        End If
    End Sub

    Private Sub dateToNotNull_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dateToNotNull.EditValueChanged
        If tbMain.SelectedTabPage.Controls(0).Name = "frmCustServManagement" Then
            Dim myForm As frmCustServManagement = tbMain.SelectedTabPage.Controls(0)
            myForm.myDateTo = dateToNotNull.EditValue
            If blnDateClick = False Then
                ' Same rule as the From handler: a From date later than the To date shows an error
                ' and skips the refresh.
                If dateFromNotNull.EditValue > dateToNotNull.EditValue Then
                    s3GBCode.cMsgBoxOK("Ok", "Date From Cannot Be Greater Than Date To.", "Error", False, False)
                    Exit Sub
                Else

                    myForm.RefreshDates()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves both dates back one month. From changes silently, and only the To change validates and
    ''' refreshes. For example, 1 Mar–31 Mar becomes 1 Feb–28 Feb, because AddMonths clamps day 31
    ''' to the month's last day.
    ''' </summary>
    Private Sub bttnAddMonthTo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnAddMonthTo.ItemClick
        blnDateClick = True
        dateFromNotNull.EditValue = CDate(dateFromNotNull.EditValue).AddMonths(-1)
        blnDateClick = False
        dateToNotNull.EditValue = CDate(dateToNotNull.EditValue).AddMonths(-1)
    End Sub

    ''' <summary>
    ''' Moves both dates forward one month. To moves first so that From is not yet ahead of it when
    ''' the From change validates. For example, 1 Feb–28 Feb becomes 1 Mar–28 Mar.
    ''' </summary>
    Private Sub bttnAddMonthFrom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnAddMonthFrom.ItemClick
        blnDateClick = True
        dateToNotNull.EditValue = CDate(dateToNotNull.EditValue).AddMonths(1)
        blnDateClick = False
        dateFromNotNull.EditValue = CDate(dateFromNotNull.EditValue).AddMonths(1)
    End Sub

    ''' <summary>
    ''' Sets the current calendar month. The end date is written silently first, so the start date's
    ''' change validates against an already-valid end.
    ''' </summary>
    Private Sub bttnThisMonth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnThisMonth.ItemClick
        Cursor.Current = Cursors.WaitCursor
        blnDateClick = True
        ' DaysInMonth supplies the last day, for example 28 or 29 for February.
        dateToNotNull.EditValue = New System.DateTime(Now.Year, Now.Month, System.DateTime.DaysInMonth(Now.Year, Now.Month))
        blnDateClick = False
        dateFromNotNull.EditValue = New System.DateTime(Now.Year, Now.Month, 1)
    End Sub

    ''' <summary>
    ''' Sets 1 January to 31 December of the current year, end first, so that one refresh follows.
    ''' </summary>
    Private Sub bttnThisYear_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnThisYear.ItemClick
        blnDateClick = True
        dateToNotNull.EditValue = New System.DateTime(Now.Year, 12, 31)
        blnDateClick = False
        dateFromNotNull.EditValue = New System.DateTime(Now.Year, 1, 1)
    End Sub

    ''' <summary>
    ''' Same order as the this-year button, for the previous calendar year.
    ''' </summary>
    Private Sub bttnLastYear_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnLastYear.ItemClick
        blnDateClick = True
        dateToNotNull.EditValue = New System.DateTime(Now.Year - 1, 12, 31)
        blnDateClick = False
        dateFromNotNull.EditValue = New System.DateTime(Now.Year - 1, 1, 1)

    End Sub

    Private Sub bttnDeptTot_DownChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnDeptTot.DownChanged

    End Sub

    ''' <summary>
    ''' Toggles the management tab between department totals (narrow splitter, export off) and the
    ''' normal reload (wider splitter, export on). The cast assumes the management tab is selected.
    ''' </summary>
    Private Sub bttnDeptTot_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnDeptTot.ItemClick
        'If in the Management tab page, i.e. the group graph tab.
        Dim myForm As frmCustServManagement = tbMain.SelectedTabPage.Controls(0)
        If bttnDeptTot.Down = True Then
            myForm.PopDeptInfo()
            myForm.SplitContainerControl1.SplitterPosition = 107
            myForm.bttnExport.Enabled = False
        Else
            myForm.Reload()
            myForm.SplitContainerControl1.SplitterPosition = 270
            myForm.bttnExport.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The caption holds the toggle state. The chosen operator is used by the given-to clause on
    ''' the next GetFilterString call.
    ''' </summary>
    Private Sub blnbttnGiven_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles blnbttnGiven.ItemClick
        If blnbttnGiven.Caption = "Given To" Then
            blnbttnGiven.Caption = "Not Given To"
            myGivenOp = "<>"
        Else
            blnbttnGiven.Caption = "Given To"
            myGivenOp = "="
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern for the priority clause's operator.
    ''' </summary>
    Private Sub blnbttnPriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles blnbttnPriority.ItemClick
        If blnbttnPriority.Caption = "SLA" Then
            blnbttnPriority.Caption = "SLA is not"
            myPriorityOp = "<>"
        Else
            blnbttnPriority.Caption = "SLA"
            myPriorityOp = "="
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern for the status clause's operator.
    ''' </summary>
    Private Sub blnbttnStatus_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles blnbttnStatus.ItemClick
        If blnbttnStatus.Caption = "Status" Then
            blnbttnStatus.Caption = "Status is not"
            myStatusOp = "<>"
        Else
            blnbttnStatus.Caption = "Status"
            myStatusOp = "="
        End If
    End Sub

    ''' <summary>
    ''' Acts only in maintenance mode. Resolves the main type by description within the department,
    ''' then the subtype under it, and repopulates both lists. blnDisplay is False while the lists
    ''' are being refilled.
    ''' </summary>
    Private Sub comboboxLinkPriority_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboboxLinkPriority.EditValueChanged
        If blnMaintLoad = True Then
            blnDisplay = False
            myType = GetDataDouble("agHELPDESKMAIN", "SYSHELPDESKMAIN", "sDESC='" & Replace(comboboxLinkPriority.EditValue & "", "'", "''") & "' AND iDEPTID=" & myDeptID.ToString)
            mySubType = GetDataDouble("agHELPDESKSUB", "SYSHELPDESKSUB", "sDESC = '" & Replace(comboboxTypeItem.EditValue & "", "'", "''") & "' AND iMAINID=" & myType.ToString)
            PopMaintypes()
            PopSubTypes()
            blnDisplay = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the subtype under the current main type. If GetMaintDeptRecords reports no record
    ''' through blnMaintRec, it inserts a maintenance row that links the type, subtype and
    ''' department under a fresh seed key.
    ''' </summary>
    Private Sub comboboxTypeItem_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboboxTypeItem.EditValueChanged

        If blnMaintLoad = True Then
            mySubType = GetDataDouble("agHELPDESKSUB", "SYSHELPDESKSUB", "sDESC='" & Replace(comboboxTypeItem.EditValue & "", "'", "''") & "' AND iMAINID=" & myType.ToString)
            GetMaintDeptRecords()
            If blnMaintRec = False Then
                'Insert the record here...
                Dim mySeed As Long
                mySeed = s3GBCode.GetNewSeed(myDad)
                mySQLString = "INSERT INTO agHELPDESKMAINTENANCE (SYSHELPDESKMAINTENANCE, iPRIORITYASSOCIATE, iASSOCIATEDITEM, iDEPTID) VALUES (" & mySeed.ToString & "," & myType.ToString & "," & mySubType.ToString & "," & myDeptID.ToString & ")"
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the first non-null value of myField for the rows matching myWhere, converted to
    ''' Double. When no row matches, the Nothing from ExecuteScalar converts to 0, and callers treat
    ''' 0 as not found. It uses the shared myExec and also overwrites mySQLString.
    ''' </summary>
    Public Function GetDataDouble(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As Double
        Dim mySQLDataString As String
        Dim myReturnVal As Double
        Dim myData As Double
        myReturnVal = 0

        ' For example, ("agHELPDESKSUB", "SYSHELPDESKSUB", "iMAINID=5") builds "SELECT TOP 1
        ' SYSHELPDESKSUB FROM agHELPDESKSUB WHERE iMAINID=5 AND SYSHELPDESKSUB IS NOT NULL". With
        ' no ORDER BY, any matching row may be the one returned.
        mySQLDataString = "SELECT TOP 1 " & myField & " FROM " & myTable & " WHERE " & myWhere & " AND " & myField & " IS NOT NULL"

        mySQLString = mySQLDataString
        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection
        myData = myExec.ExecuteScalar
        myReturnVal = myData
        GetDataDouble = myReturnVal
        Exit Function

    End Function

End Class
