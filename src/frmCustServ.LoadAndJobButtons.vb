' Help desk screen logic: on load it resolves the current user's department and, only if that
' department is enabled, labels the tabs, loads the summary and the jobs panel and shows the
' ribbon. Otherwise the tabs and ribbon stay hidden. The barbttnNew and barbttnUpdate ribbon
' buttons act as a small state machine keyed on their captions: New leads to Add (insert), and
' Update leads to Save Changes or Cancel. Each state change sets blnNew and blnUpdate on the jobs
' control, which is the first control on the selected tab page, and sets which tab pages are
' enabled. Queries go through OleDb commands and ADODB recordsets on myDad's connections.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Runtime.InteropServices
Imports ADODB
Imports ZENNEZASalesOrder
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts

Imports DevExpress.XtraTab
Imports DevExpress.XtraScheduler

Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents ArcScaleSpindleCapComponent1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleSpindleCapComponent
    Private WithEvents DigitalBackgroundLayerComponent6 As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent
    Private WithEvents DigitalBackgroundLayerComponent8 As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent
    Private WithEvents DigitalBackgroundLayerComponent7 As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalBackgroundLayerComponent

#Region "XTRAFORM Events"

    ''' <summary>
    ''' Acts only while the jobs tab is selected. While the jobs control is in new or update mode,
    ''' every ribbon item except barbttnNew and barbttnUpdate is disabled, so the user must finish
    ''' or cancel first. Otherwise every item is re-enabled.
    ''' </summary>
    Private Sub RibbonControl_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RibbonControl.ItemClick
        If tbMain.SelectedTabPage.Name = "tpJobs" Then
            Dim frmCustServDev As frmCustServJobs = tbMain.SelectedTabPage.Controls(0)
            If e.Item.Name <> "barbttnNew" Or e.Item.Name <> "BarbttnUpdate" Then
                For iAloop = 0 To RibbonControl.Items.Count - 1
                    If frmCustServDev.blnNew = True Or frmCustServDev.blnUpdate = True Then
                        If RibbonControl.Items(iAloop).Name = "barbttnNew" Or RibbonControl.Items(iAloop).Name = "barbttnUpdate" Then
                            RibbonControl.Items(iAloop).Enabled = True
                        Else
                            RibbonControl.Items(iAloop).Enabled = False
                        End If
                    Else
                        RibbonControl.Items(iAloop).Enabled = True
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets up each registered view as read-only, with no filtering, sorting or grouping, no group
    ''' panel or row indicator, and multi-row selection. It then makes that view the grid's main
    ''' view and hooks gridviewDataSourceChanged.
    ''' </summary>
    Private Sub GridViewRegistered(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.ViewOperationEventArgs)
        Dim aView As GridView = CType(e.View, GridView)
        aView.OptionsBehavior.Editable = False
        aView.OptionsCustomization.AllowFilter = False
        aView.OptionsCustomization.AllowSort = False
        aView.OptionsView.ShowGroupPanel = False
        aView.OptionsCustomization.AllowGroup = False
        aView.OptionsView.ShowIndicator = False
        aView.OptionsSelection.MultiSelect = True
        aView.OptionsSelection.EnableAppearanceFocusedCell = False

        ' Views with no columns yet are skipped; once columns exist, one named SYSHELPDESKSUB is
        ' expected so it can be hidden.
        If aView.Columns.Count > 0 Then
            aView.Columns("SYSHELPDESKSUB").Visible = False
        End If

        CType(sender, DevExpress.XtraGrid.GridControl).MainView = aView
        AddHandler aView.DataSourceChanged, AddressOf gridviewDataSourceChanged
    End Sub

    Private Sub RibbonPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RibbonControl.SelectedPageChanged

    End Sub
    ''' <summary>
    ''' Compares captions exactly. The loop does not stop at a match, so if several pages share the
    ''' caption the last one is selected. If none match, the selection is left unchanged. Any error
    ''' is swallowed.
    ''' </summary>
    Public Sub SelectTabPage(ByVal myTabControl As XtraTabControl, ByVal myTabText As String)
        Try
            Dim o As XtraTabPage
            For Each o In myTabControl.TabPages
                If o.Text = myTabText Then myTabControl.SelectedTabPage = o
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs on disposal, so the myMum flag and the DelUserScreen cleanup keyed by this form's Tag
    ''' happen however the form is closed. Errors are ignored because the form is already being torn
    ''' down.
    ''' </summary>
    Private Sub frmCustServ_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            myMum.bHelpDeskMain = False
            DelUserScreen(Me.Tag, myDad, 0)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The result defaults to False. A NULL bENABLED reads as 'False' through ISNULL, a missing row
    ''' returns Nothing (which converts to False), and any query error leaves False. This overwrites
    ''' the shared myExec command's text and connection.
    ''' </summary>
    Private Function IsUserEnabled(ByVal iUserID As Long, ByVal iDeptID As Long) As Boolean

        IsUserEnabled = False

        Try
            Dim mySQLString As String = "SELECT ISNULL(bENABLED,'False') AS Enabled FROM agHELPDESKUSERS WHERE iDEPTID=" & iDeptID.ToString & " AND iUSERID=" & iUserID.ToString

            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection
            IsUserEnabled = myExec.ExecuteScalar
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' The order matters: the department must be known before its enabled flag is checked, and the
    ''' tab captions, lists, filters and summary must be set up before the jobs control is loaded.
    ''' </summary>
    Private Sub frmCustServ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        myDeptID = GetDeptID()

        Dim mySQLString As String = "SELECT DeptEnabled FROM s3STAFFDEPARTMENTS WHERE SYSID=" & myDeptID.ToString


        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection
        myExec.ExecuteNonQuery()
        Dim o As Object = myExec.ExecuteScalar

        ' Setup runs only when a department row exists and FixNull reports it enabled. When
        ' GetDeptID returned -1, SYSID=-1 matches no row, so the outer else hides everything.
        If Not o Is Nothing Then
            If FixNull(o) Then
                SetDepartment()

                GetUserDeptList()
                GetDepartmentList()
                RibbonControl.Visible = True
                myType = GetDataDouble("agHELPDESKMAINTENANCE", "iPRIORITYASSOCIATE", "iDEPTID = " & myDeptID.ToString)

                PopulateFilters()
                RibbonControl.SelectedPage = RibbonControl.Pages(0)
                blnLoaded = True

                ' The status filter defaults to "Status is not" COMPLETED, set before
                ' sFilterString is built from GetFilterString.
                blnbttnStatus.Caption = "Status is not"
                Me.comboBoxRibbonStatus.EditValue = "COMPLETED"

                Call LoadSummary()

                ' Assumes the second tab page hosts the jobs control as its first child.
                Dim frmCustServDev As frmCustServJobs = Me.tbMain.TabPages(1).Controls(0)

                sFilterString = GetFilterString()
                frmCustServDev.frmCustServJobs_Load()

                ShowHideRibbonButtons("tpSummary")
            Else
                ' The department is disabled: the tab control, all five pages and the ribbon are
                ' hidden, leaving an empty form.
                tbMain.Visible = False
                Me.tpJobs.PageVisible = False
                Me.tpMaint.PageVisible = False
                Me.tpManage.PageVisible = False
                Me.tpSched.PageVisible = False
                Me.tpSummary.PageVisible = False
                RibbonControl.Visible = False
            End If
        Else
            ' No department row was found, so the form is hidden the same way as for a disabled
            ' department.
            tbMain.Visible = False
            Me.tpJobs.PageVisible = False
            Me.tpMaint.PageVisible = False
            Me.tpManage.PageVisible = False
            Me.tpSched.PageVisible = False
            Me.tpSummary.PageVisible = False
            RibbonControl.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Prefixes each known tab's caption with the department name, matched by tab Name. For
    ''' example, a department named "Support" gives "Support Jobs" and "Support Scheduler". Tabs
    ''' with other names keep their captions.
    ''' </summary>
    Private Sub SetDepartment()
        Dim i As Integer = 0
        myDeptText = GetDataField("s3STAFFDEPARTMENTS", "DEPARTMENT", "SYSID=" & myDeptID.ToString)

        For i = 0 To Me.tbMain.TabPages.Count - 1
            Dim curTab As XtraTabPage = Me.tbMain.TabPages(i)
            Dim tabName As String = curTab.Name
            Select Case tabName
                Case "tpJobs"
                    curTab.Text = myDeptText & " Jobs"
                Case "tpSched"
                    curTab.Text = myDeptText & " Scheduler"
                Case "tpMaint"
                    curTab.Text = myDeptText & " Maintenance"
                Case "tpManage"
                    curTab.Text = myDeptText & " Management"
                Case "tpSummary"
                    curTab.Text = myDeptText & " Summary"

            End Select
        Next

    End Sub
    ''' <summary>
    ''' The SQL is built by concatenation, so myWhere is inserted as written. myField must be a
    ''' plain column name, because the same text is used to read the value back from rs.Fields. The
    ''' keyset cursor gives a usable RecordCount. With rows, the first row's value is returned as
    ''' text, and a NULL yields an empty string through DBNull.ToString. With no rows the result is
    ''' an empty string. This writes the class-level mySQLString.
    ''' </summary>
    Public Function GetDataField(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As String
        Dim rs As New Recordset
        GetDataField = ""
        mySQLString = "SELECT " & myField & " FROM " & myTable & " WHERE " & myWhere
        rs.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
        If rs.RecordCount > 0 Then
            GetDataField = rs.Fields(myField).Value.ToString
        End If

        rs.Close()
    End Function
    ''' <summary>
    ''' Returns the first department ID linked to the current user whose department has DeptEnabled
    ''' 'True', or -1. Because the WHERE clause tests s3STAFFDEPARTMENTS, user rows with no matching
    ''' department drop out despite the outer join. It uses its own local command, not the shared
    ''' myExec. Any exception shows "User Name Not Found." and leaves -1.
    ''' </summary>
    Public Function GetDeptID() As Integer
        Dim myExec As New OleDb.OleDbCommand

        GetDeptID = -1

        Try
            myDad = Me.myDad

            ' Str puts a leading space before a non-negative ID, which the SQL parser ignores.
            myExec.CommandText = "SELECT iDEPTID from agHELPDESKUSERS LEFT OUTER JOIN s3STAFFDEPARTMENTS ON s3STAFFDEPARTMENTS.SYSID=agHELPDESKUSERS.iDEPTID WHERE s3STAFFDEPARTMENTS.DeptEnabled ='True' AND agHELPDESKUSERS.iUSERID=" & Str(myDad.UserId)

            myExec.Connection = myDad.myOleConnection
            Dim aRet As Object = myExec.ExecuteScalar()
            If Not aRet Is Nothing Then
                GetDeptID = myExec.ExecuteScalar()
            End If


        Catch ex As Exception
            cMsgBoxOK("Ok", "User Name Not Found.", "Error", False, False)
        End Try

    End Function
    ''' <summary>
    ''' Maps the department's default request setting to a radio group index. A value of exactly
    ''' "Staff", or a failed read that leaves the "Staff" default, gives 0. Any other result,
    ''' including no row, gives 1.
    ''' </summary>
    Private Function GetDefRequestType() As Short
        GetDefRequestType = 0
        Dim mySQL As String = ""
        Dim myUser As String = "Staff"
        Dim myCommand As New OleDb.OleDbCommand
        myCommand.Connection = myDad.myOleConnection
        mySQL = "SELECT TOP 1 sDEFREQUEST FROM agHELPDESKMAINTENANCE WHERE iDEPTID=" & myDeptID.ToString

        myCommand.CommandText = mySQL
        Try
            myUser = CStr(myCommand.ExecuteScalar)
        Catch ex As Exception

        End Try

        If myUser = "Staff" Then
            GetDefRequestType = 0
        Else
            GetDefRequestType = 1
        End If

    End Function
#Region "buttons"
    ''' <summary>
    ''' barbttnNew has three states keyed by its caption. "New" enters add mode. "Add" inserts the
    ''' job. Any other caption ("Save Changes", set by JobUpdate) saves an edit. Nothing happens
    ''' unless CanUserAccess allows this button.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barbttnNew.ItemClick

        If CanUserAccess(myDad, Me.Name, Me.barbttnNew.Name, myDad.UserId.ToString, False) Then
            Dim frmCustServDev As frmCustServJobs = Me.tbMain.SelectedTabPage.Controls(0)

            frmCustServDev.btnUndoLastProb.Enabled = False

            ' Entering add mode: captions change to Add and Cancel, the date and time labels are
            ' stamped with the current short date ("d") and short time ("t"), and the job list and
            ' the other main pages are disabled. This keeps the user on the new job until it is
            ' added or cancelled.
            If Me.barbttnNew.Caption = "New" Then
                Me.barbttnNew.Caption = "Add"
                Me.barbttnUpdate.Caption = "Cancel"
                Me.barbttnNew.LargeImageIndex = 1
                Me.barbttnUpdate.LargeImageIndex = 2
                Me.barbttnNew.LargeWidth = 60
                frmCustServDev.blnNew = True
                frmCustServDev.lblDate.Text = Format(Now(), "d").ToString
                frmCustServDev.lblTime.Text = Format(Now(), "t").ToString
                frmCustServDev.gridJobs.Enabled = False
                frmCustServDev.comboboxStatus.EditValue = "OPEN"
                frmCustServDev.XtraTabPage2.PageEnabled = False
                Me.tpSched.PageEnabled = False
                Me.tpMaint.PageEnabled = False
                Me.tpManage.PageEnabled = False
                Me.tpSummary.PageEnabled = False
                frmCustServDev.TxtJobNumber.Text = ""
                ' The reload runs with blnNew already set and the job number cleared. The default
                ' request type is applied only after it.
                frmCustServDev.frmCustServJobs_Load()
                frmCustServDev.radiogroupRequest.SelectedIndex = GetDefRequestType()

                frmCustServDev.lookupNo.ClosePopup()
            ElseIf Me.barbttnNew.Caption = "Add" Then
                If frmCustServDev.InsertNewJob = True Then
                    Me.barbttnNew.Caption = "New"
                    Me.barbttnUpdate.Caption = "Update"
                    Me.barbttnNew.LargeImageIndex = 0
                    Me.barbttnUpdate.LargeImageIndex = 3
                    frmCustServDev.blnNew = False
                    Me.barbttnNew.LargeWidth = 60
                    frmCustServDev.lblDate.Text = ""
                    frmCustServDev.lblTime.Text = ""
                    frmCustServDev.gridJobs.Enabled = True
                    frmCustServDev.memoexAdd.EditValue = ""
                    Me.tpSched.PageEnabled = True
                    Me.tpMaint.PageEnabled = True
                    Me.tpManage.PageEnabled = True
                    Me.tpSummary.PageEnabled = True
                    frmCustServDev.XtraTabPage2.PageEnabled = True
                    frmCustServDev.frmCustServJobs_Load()
                End If
            Else
                Dim returnVal As Boolean = False
                ' Only a result of 1 saves. Any other answer leaves returnVal False, so the form
                ' stays in edit mode with its captions unchanged.
                If cMsgBox("OK", "Cancel", "Save Changes To Job?", "Amend Job", False, False) = 1 Then
                    returnVal = frmCustServDev.UpdateJob()
                End If

                If returnVal = True Then
                    Me.barbttnNew.Caption = "New"
                    Me.barbttnUpdate.Caption = "Update"
                    Me.barbttnNew.LargeImageIndex = 0
                    Me.barbttnUpdate.LargeImageIndex = 3
                    Me.barbttnNew.LargeWidth = 60
                    frmCustServDev.blnNew = False
                    frmCustServDev.blnUpdate = False
                    frmCustServDev.lblDate.Text = ""
                    frmCustServDev.lblTime.Text = ""
                    frmCustServDev.memoexAdd.EditValue = ""
                    frmCustServDev.gridJobs.Enabled = True
                    Me.tpSched.PageEnabled = True
                    Me.tpMaint.PageEnabled = True
                    Me.tpManage.PageEnabled = True
                    Me.tpSummary.PageEnabled = True
                    frmCustServDev.frmCustServJobs_Load()
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' barbttnUpdate shows "Update" normally and "Cancel" while adding or editing. Nothing happens
    ''' unless CanUserAccess allows this button.
    ''' </summary>
    Private Sub BarButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles barbttnUpdate.ItemClick
        If CanUserAccess(myDad, Me.Name, Me.barbttnUpdate.Name, myDad.UserId.ToString, False) Then
            Dim frmCustServDev As frmCustServJobs = Me.tbMain.SelectedTabPage.Controls(0)

            frmCustServDev.btnUndoLastProb.Enabled = False

            Dim goforit As Boolean = False

            ' goforit becomes True only when Update is pressed with an empty job grid, which leads
            ' to the "no job selected" message instead of edit mode.
            If Me.barbttnUpdate.Caption = "Update" Then
                If frmCustServDev.gridviewJobs.RowCount = 0 Then
                    goforit = True
                End If
            End If

            If goforit = False Then

                If Me.barbttnUpdate.Caption = "Update" Then
                    Call JobUpdate()
                Else
                    frmCustServDev.blnNew = False
                    frmCustServDev.blnUpdate = False
                    frmCustServDev.frmCustServJobs_Load()
                    Me.barbttnNew.Caption = "New"
                    Me.barbttnUpdate.Caption = "Update"
                    Me.barbttnNew.LargeImageIndex = 0
                    Me.barbttnUpdate.LargeImageIndex = 3
                    Me.barbttnNew.LargeWidth = 60
                    frmCustServDev.gridJobs.Enabled = True
                    Me.tpSched.PageEnabled = True
                    Me.tpMaint.PageEnabled = True
                    Me.tpManage.PageEnabled = True
                    Me.tpSummary.PageEnabled = True
                    frmCustServDev.XtraTabPage2.PageEnabled = True
                    ' After the reload an empty grid has no job to show, so leftover memo text is
                    ' cleared by hand.
                    If frmCustServDev.gridviewJobs.RowCount = 0 Then
                        frmCustServDev.memoexAdd.Text = ""
                        frmCustServDev.memoNotes.Text = ""
                    End If
                End If

            Else
                cMsgBoxOK("Ok", "There is no job selected to update.", "Information", False, False)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Switches into edit mode. blnUpdate is set before the jobs control reloads, and the job grid
    ''' is disabled after it so the user cannot switch jobs mid-edit.
    ''' </summary>
    Sub JobUpdate()
        Dim frmCustServDev As frmCustServJobs = Me.tbMain.SelectedTabPage.Controls(0)
        Me.barbttnNew.Caption = "Save Changes"
        Me.barbttnNew.LargeImageIndex = 1
        Me.barbttnUpdate.Caption = "Cancel"
        Me.barbttnUpdate.LargeImageIndex = 2
        ' The button is widened from 60 to 75 to fit the longer "Save Changes" caption.
        Me.barbttnNew.LargeWidth = 75
        frmCustServDev.blnUpdate = True
        frmCustServDev.frmCustServJobs_Load()
        frmCustServDev.gridJobs.Enabled = False
        ' Unlike add mode, editing leaves the other main pages enabled.
        Me.tpSched.PageEnabled = True
        Me.tpMaint.PageEnabled = True
        Me.tpManage.PageEnabled = True
        Me.tpSummary.PageEnabled = True

    End Sub

#End Region

End Class
