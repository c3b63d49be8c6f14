' Handles ribbon and tab changes on the customer service form. When the main tab control is about
' to switch pages, TabChange does three things for the incoming tab. It makes the tabs and ribbon
' visible again if any were hidden, sets which ribbon pages and groups apply, and refreshes
' sFilterString. It then either builds that tab's child form once and embeds it as a non-top-level
' control that fills the page, or reuses the form already at Controls(0) and reloads it. Selecting
' a ribbon page whose text contains "Maintenance" arms filterschanged, so the next ribbon page
' change restores the default job filters. The 3D checkbox hides a fixed set of chart types from
' the chart list, and unchecking it shows every type again.
Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' e.Page is the page about to be selected. The reset runs before the Maintenance check, so
    ''' moving from one Maintenance page to another clears the filters and then arms the flag again.
    ''' </summary>
    Private Sub RibbonControl_SelectedPageChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs) Handles RibbonControl.SelectedPageChanging
        If Not e.Page Is Nothing Then
            If filterschanged Then
                comboboxTypeItem.EditValue = Nothing
                txtFindJobNo.EditValue = Nothing
                bttnInfoSearch.EditValue = Nothing
                legacysearch.EditValue = Nothing
                comboboxRibbonGivenTo.EditValue = Nothing
                ' Status is the one filter given a value rather than Nothing. It is paired with
                ' the "Status is not" caption and the "<>" operator set below.
                comboBoxRibbonStatus.EditValue = "COMPLETED"
                comboBoxRibbonPriority.EditValue = Nothing
                comboBoxRibbonStaff.EditValue = Nothing
                comboBoxRibbonCust.EditValue = Nothing
                dateEditFrom.EditValue = Nothing
                dateEditTo.EditValue = Nothing
                ' tpJobs has no controls until the jobs tab is first visited, so the notes are
                ' cleared only once that form exists. The cast assumes Controls(0) is the
                ' frmCustServJobs added in TabChange.
                If tpJobs.Controls.Count > 0 Then CType(tpJobs.Controls(0), frmCustServJobs).memoNotes.Text = ""
                ' Each caption is restored together with its operator field, so the button text
                ' keeps matching the comparison held in myGivenOp, myStatusOp and myPriorityOp.
                blnbttnGiven.Caption = "Given To"
                myGivenOp = "="
                blnbttnStatus.Caption = "Status is not"
                myStatusOp = "<>"
                blnbttnPriority.Caption = "SLA"
                myPriorityOp = "="
                ' Cleared so that later page changes leave the user's filters alone until a
                ' Maintenance page is selected again.
                filterschanged = False
            End If
            If e.Page.Text.Contains("Maintenance") Then
                filterschanged = True
            End If
        End If
    End Sub


    Private Sub comboboxLinkPriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles comboboxLinkPriority.ItemClick

    End Sub

    Private Sub repoJobFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles repoJobFind.KeyDown


    End Sub

    Private Sub repoJobFind_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles repoJobFind.KeyPress

    End Sub

    Private Sub bttnInfoSearch_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnInfoSearch.EditValueChanged
        ' InfoSearch runs only while bInfoSearch is True. The current edit value is passed as it
        ' is, and that can be Nothing after the filter reset.
        If bInfoSearch = True Then
            InfoSearch(bttnInfoSearch.EditValue)
        End If
    End Sub

    Private Sub repolegacysearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles repolegacysearch.KeyPress

    End Sub

    Private Sub legacysearch_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles legacysearch.EditValueChanged
        ' As with the info search, legSearch runs only while bLegacySearch is True.
        If bLegacySearch = True Then
            legSearch(legacysearch.EditValue)
        End If
    End Sub
    Private Sub tbMain_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tbMain.SelectedPageChanged
    End Sub

    Private Sub tbMain_SelectedPageChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles tbMain.SelectedPageChanging
        ' Handled on Changing rather than Changed, so the incoming page's content is built or
        ' reloaded before the page is shown.
        TabChange(e.Page)

    End Sub

    Private Sub TabChange(ByVal myPage As DevExpress.XtraTab.XtraTabPage)
        Dim frmJobs As frmCustServJobs
        Dim frmSched As frmCustServScheduler
        Dim frmManage As frmCustServManagement
        Dim frmMaint As frmCustServAdmin

        ' A page with an empty Name is ignored: no visibility, ribbon or filter changes are made.
        If myPage.Name <> "" Then
            ' If the tab control or any one of the five pages is hidden, all of them and the
            ' ribbon are made visible together, rather than only the hidden one.
            If tbMain.Visible = False Or tpJobs.PageVisible = False Or tpMaint.PageVisible = False Or tpManage.PageVisible = False Or _
                tpSched.PageVisible = False Or tpSummary.PageVisible = False Then
                tbMain.Visible = True
                tpJobs.PageVisible = True
                tpMaint.PageVisible = True
                tpManage.PageVisible = True
                tpSched.PageVisible = True
                tpSummary.PageVisible = True
                RibbonControl.Visible = True
            End If
            ShowHideRibbonButtons(myPage.Name)
            ' Refreshed on every tab switch, before any child form is created or reloaded below.
            sFilterString = GetFilterString()
            Select Case myPage.Name
                Case "tpJobs"
                    ' On the first visit the page is empty, so the child form is built here. Later
                    ' visits take Controls(0) and rely on it being that same form.
                    If myPage.Controls.Count = 0 Then
                        frmJobs = New frmCustServJobs
                        ' A Form must have TopLevel False before it can be added to another
                        ' control's Controls collection; WinForms throws an ArgumentException
                        ' otherwise.
                        frmJobs.TopLevel = False
                        frmJobs.Dock = DockStyle.Fill
                        frmJobs.myDad = myDad
                        frmJobs.myMum = Me
                        frmJobs.myDeptID = myDeptID
                        frmJobs.Visible = True
                        myPage.Controls.Add(frmJobs)
                        ' Load is called explicitly after the form is parented. The revisit branch
                        ' calls it again after refreshing myDeptID.
                        frmJobs.frmCustServJobs_Load()
                        ' frmDoc is configured only when the jobs form is first created, and is
                        ' linked to it through myMumHelpDesk.
                        frmDoc.myDad = Me.myDad
                        frmDoc.myMumHelpDesk = frmJobs
                        frmDoc.docCategory = "Helpdesk"
                        frmDoc.btnSearchCust.Text = "Document Job Search"
                        frmDoc.TopLevel = False
                        frmDoc.Visible = True
                        frmDoc.Dock = DockStyle.Fill
                        frmDoc.BringToFront()
                        frmDoc.popDocGrid("")
                    Else
                        ' Assigning the Control to a frmCustServJobs variable relies on implicit
                        ' narrowing (Option Strict Off). It fails if Controls(0) is some other
                        ' type.
                        frmJobs = myPage.Controls(0)
                        frmJobs.myDeptID = myDeptID
                        frmJobs.frmCustServJobs_Load()
                    End If
                Case "tpSched"
                    If myPage.Controls.Count = 0 Then
                        frmSched = New frmCustServScheduler
                        frmSched.TopLevel = False
                        frmSched.Dock = DockStyle.Fill
                        frmSched.myDad = myDad
                        frmSched.myDeptID = myDeptID
                        frmSched.myRibbon = RibbonControl
                        frmSched.myTab = tbMain
                        frmSched.myMain = Me
                        frmSched.Visible = True
                        myPage.Controls.Add(frmSched)
                        ' GetDoNotIncludeID runs only on the first visit, before LoadForm. On
                        ' revisits LoadForm runs without it.
                        GetDoNotIncludeID()
                        frmSched.LoadForm()
                    Else
                        frmSched = myPage.Controls(0)
                        frmSched.myDeptID = myDeptID
                        frmSched.LoadForm()
                    End If
                Case "tpManage"
                    If myPage.Controls.Count = 0 Then
                        frmManage = New frmCustServManagement
                        frmManage.TopLevel = False
                        frmManage.Dock = DockStyle.Fill
                        frmManage.myDad = myDad
                        frmManage.myMum = Me
                        frmManage.myDeptID = myDeptID
                        frmManage.myChartType = "Line"
                        ' Both dates are Date values in the current month. In February 2024
                        ' these give 29 Feb 2024 and 1 Feb 2024: DaysInMonth supplies the
                        ' last day, and the first day is day 1.
                        dateToNotNull.EditValue = New System.DateTime(Now.Year, Now.Month, System.DateTime.DaysInMonth(Now.Year, Now.Month))
                        dateFromNotNull.EditValue = New System.DateTime(Now.Year, Now.Month, 1)
                        ' The child form receives the month range through the editors' values. On
                        ' revisits only Reload runs, so any dates the user has changed are kept.
                        frmManage.myDateFrom = dateFromNotNull.EditValue
                        frmManage.myDateTo = dateToNotNull.EditValue
                        frmManage.Visible = True
                        myPage.Controls.Add(frmManage)
                    Else
                        frmManage = myPage.Controls(0)
                        frmManage.myDeptID = myDeptID
                        frmManage.Reload()
                    End If
                Case "tpMaint"
                    If myPage.Controls.Count = 0 Then
                        frmMaint = New frmCustServAdmin
                        ' The lookup lists and department records are filled before the admin
                        ' form's first frmLoad. The revisit branch repeats this before calling
                        ' frmLoad again.
                        PopMaintypes()
                        PopSubTypes()
                        GetMaintDeptRecords()
                        PopMaintypes()
                        frmMaint.TopLevel = False
                        frmMaint.Dock = DockStyle.Fill
                        frmMaint.Visible = True
                        frmMaint.myDad = myDad
                        frmMaint.myDeptID = myDeptID
                        frmMaint.myMum = Me
                        ' These ribbon buttons open popup containers owned by the admin form, so
                        ' they are wired only once that form exists.
                        BarButtonItem1.DropDownControl = frmMaint.PopupControlContainer1
                        barbuttonRemove.DropDownControl = frmMaint.PopupControlContainer2
                        myPage.Controls.Add(frmMaint)
                        ' The image indexes are set only when the admin form is first created.
                        barbttnNew.LargeImageIndex = 0
                        barbttnUpdate.LargeImageIndex = 3
                        frmMaint.frmLoad()
                    Else
                        frmMaint = myPage.Controls(0)
                        frmMaint.myDeptID = myDeptID
                        PopMaintypes()
                        PopSubTypes()
                        GetMaintDeptRecords()
                        frmMaint = myPage.Controls(0)
                        frmMaint.myDeptID = myDeptID
                        frmMaint.myMum = Me
                        frmMaint.frmLoad()
                    End If
                Case "tpSummary"
                    ' The summary tab has no embedded child form, so LoadSummary runs on every
                    ' visit.
                    LoadSummary()
            End Select
        End If
    End Sub

    Private Sub LoadPage()

    End Sub

    ''' <summary>
    ''' Each case sets all ten ribbon pages and groups, so the result does not depend on which tab
    ''' was shown before. An unlisted name changes nothing. For example, "tpSched" shows the filter,
    ''' search and view pages and the filter and schedule view groups, but hides the edit page.
    ''' </summary>
    Private Sub ShowHideRibbonButtons(ByVal sName As String)
        Select Case sName
            Case "tpSummary"
                rpageEdit.Visible = False
                rpageFilter.Visible = False
                rpageSearch.Visible = False
                rpageView.Visible = True
                rpgEditJob.Visible = False
                rpgFilter.Visible = False
                rpgSearchJobs.Visible = False
                rpgSchedView.Visible = False
                rpgManageView.Visible = False
                rpgMaint.Visible = False
            Case "tpJobs"
                rpageEdit.Visible = True
                rpageFilter.Visible = True
                rpageSearch.Visible = True
                rpageView.Visible = True
                rpgEditJob.Visible = True
                rpgFilter.Visible = True
                rpgSearchJobs.Visible = True
                rpgSchedView.Visible = False
                rpgManageView.Visible = False
                rpgMaint.Visible = False
            Case "tpSched"
                rpageEdit.Visible = False
                rpageFilter.Visible = True
                rpageSearch.Visible = True
                rpageView.Visible = True
                rpgEditJob.Visible = False
                rpgFilter.Visible = True
                rpgSearchJobs.Visible = False
                rpgSchedView.Visible = True
                rpgManageView.Visible = False
                rpgMaint.Visible = False
            Case "tpManage"
                rpageEdit.Visible = False
                rpageFilter.Visible = False
                rpageSearch.Visible = False
                rpageView.Visible = True
                rpgEditJob.Visible = False
                rpgFilter.Visible = False
                rpgSearchJobs.Visible = False
                rpgSchedView.Visible = False
                rpgManageView.Visible = True
                rpgMaint.Visible = False
            Case "tpMaint"
                rpageEdit.Visible = True
                rpageFilter.Visible = False
                rpageSearch.Visible = False
                rpageView.Visible = True
                rpgEditJob.Visible = False
                rpgFilter.Visible = False
                rpgSearchJobs.Visible = False
                rpgSchedView.Visible = False
                rpgManageView.Visible = False
                rpgMaint.Visible = True
        End Select
    End Sub


    Private Sub RibbonControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RibbonControl.Click
    End Sub

    ''' <summary>
    ''' The handled event is CheckedChanged, but the parameter is typed as ItemClickEventArgs, and
    ''' the method reads only chk3D.Checked.
    ''' </summary>
    Private Sub chk3D_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles chk3D.CheckedChanged
        Dim i As Integer = 0
        If chk3D.Checked = True Then
            ' Walks ItemLinks by index from 0 to Count - 1. Captions are matched exactly against
            ' the fixed list, and a link whose caption is not listed keeps its current visibility.
            While i <= listViewChart.ItemLinks.Count - 1
                Dim myBarItemLink As DevExpress.XtraBars.BarItemLink = listViewChart.ItemLinks.Item(i)
                If myBarItemLink.Caption = "Manhattan Bar" Or myBarItemLink.Caption = "Side By Side Gantt" _
                    Or myBarItemLink.Caption = "Stacked Bar" Or myBarItemLink.Caption = "Candle Stick" Or myBarItemLink.Caption = "Gantt" _
                    Or myBarItemLink.Caption = "Point" Or myBarItemLink.Caption = "Polar Area" Or myBarItemLink.Caption = "Polar Line" _
                    Or myBarItemLink.Caption = "Polar Point" Or myBarItemLink.Caption = "Radar Area" Or myBarItemLink.Caption = "Radar Line" _
                     Or myBarItemLink.Caption = "Radar Point" Or myBarItemLink.Caption = "Range Bar" Or myBarItemLink.Caption = "Side By Side Range Bar" _
                      Or myBarItemLink.Caption = "Stock" Then
                    myBarItemLink.Visible = False
                End If
                i = i + 1
            End While
        Else
            ' Unchecking shows every link, including any hidden for reasons other than the 3D
            ' list.
            While i <= listViewChart.ItemLinks.Count - 1
                Dim myBarItemLink As DevExpress.XtraBars.BarItemLink = listViewChart.ItemLinks.Item(i)
                myBarItemLink.Visible = True
                i = i + 1
            End While
        End If
    End Sub
End Class
