' Loads the departments a user may pick, handles clicks on the department and chart-type lists,
' and fills the type, subtype and customer dropdowns. GetDepartmentList first calls
' GetUserDeptList to fill arrayUserDepts. It then checks whether the user belongs to the I.T.
' department; those users see every enabled department, while others see only enabled departments
' whose SYSID is in arrayUserDepts. Picking a department sets myDeptID, resets the ribbon filters
' and refreshes the current tab and summary. PopMaintypes and PopSubTypes read myDeptID and
' myType, so both must be set before either runs. Every method overwrites the shared mySQLString.
Imports System.Data.OleDb
Imports ADODB
Imports System.Math
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX.Direct3DX


Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub GetDepartmentList()
        'GET USERS DEPTS
        GetUserDeptList()
        ' Cleared first so that repeated calls rebuild the list instead of appending duplicates.
        listDepartments.Strings.Clear()
        Dim rsDept As New Recordset
        Dim IsITUser As Boolean
        IsITUser = False
        ' Returns a value when any agHELPDESKUSERS row links this user to a department named
        ' exactly 'I.T.'. The user id is concatenated straight into the SQL text.
        mySQLString = "SELECT SYSHELPDESKUSERS FROM agHELPDESKUSERS LEFT OUTER JOIN s3STAFFDEPARTMENTS ON agHELPDESKUSERS.iDEPTID=s3STAFFDEPARTMENTS.SYSID WHERE s3STAFFDEPARTMENTS.DEPARTMENT='I.T.' AND agHELPDESKUSERS.iUSERID=" & myDad.UserId.ToString
        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection

        ' ExecuteScalar gives Nothing when no row matches. A matched row whose column is NULL
        ' comes back as DBNull.Value, which is not Nothing, so it still counts as an I.T. user.
        Dim tFound As Object = myExec.ExecuteScalar
        If Not tFound Is Nothing Then
            IsITUser = True
        End If

        ' Only departments whose DeptEnabled compares equal to the string 'True' are read, in
        ' alphabetical order, so the list appears sorted in both branches.
        mySQLString = "SELECT SYSID, DEPARTMENT FROM s3STAFFDEPARTMENTS where DeptEnabled = 'True' ORDER BY DEPARTMENT"

        rsDept.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If IsITUser Then
            If rsDept.RecordCount > 0 Then
                rsDept.MoveFirst()
                While Not rsDept.EOF
                    ' I.T. users get every enabled department, with no check against their own
                    ' department rows.
                    listDepartments.Strings.Add(rsDept.Fields("DEPARTMENT").Value)
                    rsDept.MoveNext()
                End While
            End If
        Else
            If rsDept.RecordCount > 0 Then
                rsDept.MoveFirst()
                While Not rsDept.EOF
                    ' Each department is compared against every id in arrayUserDepts and added
                    ' once per match. For example, with user departments {3, 7}, SYSID 7 is added
                    ' and SYSID 5 is skipped. If the same id appears twice, the department is
                    ' listed twice. An empty array adds nothing.
                    If arrayUserDepts.Count > 0 Then
                        For iAloop = 0 To arrayUserDepts.Count - 1
                            If arrayUserDepts.Item(iAloop) = rsDept.Fields("SYSID").Value Then
                                listDepartments.Strings.Add(rsDept.Fields("DEPARTMENT").Value)
                            End If
                        Next
                    End If
                    rsDept.MoveNext()
                End While
            End If
        End If
        rsDept.Close()
    End Sub

    ''' <summary>
    ''' Collects every department id the user is linked to in agHELPDESKUSERS, since one user may
    ''' have several rows. GetDepartmentList relies on this being run first. Str puts a leading
    ''' space before non-negative numbers, and the SQL ignores that space.
    ''' </summary>
    Private Sub GetUserDeptList()
        ' Cleared so that ids from an earlier call do not carry over.
        arrayUserDepts.Clear()
        Dim rstemp As New Recordset
        mySQLString = "SELECT iDEPTID from agHELPDESKUSERS WHERE iUSERID=" & Str(myDad.UserId)
        rstemp.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rstemp.RecordCount > 0 Then
            rstemp.MoveFirst()
            While Not rstemp.EOF
                arrayUserDepts.Add(rstemp.Fields("iDEPTID").Value)
                rstemp.MoveNext()
            End While
        End If
        rstemp.Close()
    End Sub

    Private Sub listDepartments_ListItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ListItemClickEventArgs) Handles listDepartments.ListItemClick
        Dim iAloop As Integer = e.Index
        Dim myDeptSELECTED As String
        ' The clicked name is read back from the same Strings collection that GetDepartmentList
        ' filled, using the event's index.
        myDeptSELECTED = listDepartments.Strings(iAloop).ToString
        ' Maps the name back to its SYSID by matching on DEPARTMENT text. Single quotes are
        ' doubled so a name such as Men's Wear becomes 'Men''s Wear' and stays a valid SQL
        ' literal. Two departments with the same name cannot be told apart here.
        myDeptID = GetDataField("s3STAFFDEPARTMENTS", "SYSID", "DEPARTMENT='" & Replace(myDeptSELECTED, "'", "''") & "'")
        ' myDeptID is set before SetDepartment and every later refresh, because the type and
        ' subtype queries filter on it.
        SetDepartment()
        comboboxTypeItem.EditValue = Nothing
        txtFindJobNo.EditValue = Nothing
        bttnInfoSearch.EditValue = Nothing
        legacysearch.EditValue = Nothing
        comboboxRibbonGivenTo.EditValue = Nothing
        ' Paired with myStatusOp "<>" below, so after a department change the default filter is
        ' status is not COMPLETED.
        comboBoxRibbonStatus.EditValue = "COMPLETED"
        comboBoxRibbonPriority.EditValue = Nothing
        comboBoxRibbonStaff.EditValue = Nothing
        comboBoxRibbonCust.EditValue = Nothing
        dateEditFrom.EditValue = Nothing
        dateEditTo.EditValue = Nothing

        ' Each caption is set together with its operator field, so the button text matches the
        ' comparison it applies. Keep each pair in step when changing them.
        blnbttnGiven.Caption = "Given To"
        myGivenOp = "="
        blnbttnStatus.Caption = "Status is not"
        myStatusOp = "<>"
        blnbttnPriority.Caption = "SLA"
        myPriorityOp = "="
        ' The filters are repopulated only after every editor and operator has been reset. The
        ' current tab is then reloaded and the summary is rebuilt last.
        PopulateFilters()
        TabChange(tbMain.SelectedTabPage)

        LoadSummary()
    End Sub

    Private Sub listChartView_ListItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ListItemClickEventArgs) Handles listViewChart.ListItemClick
        Dim frmParent As frmCustServManagement
        ' Assumes the first control on the selected tab page is a frmCustServManagement. Any other
        ' control type makes this assignment fail.
        frmParent = tbMain.SelectedTabPage.Controls.Item(0)
        ' When chk3D is checked, the 3D view type is used where one exists. Manhattan Bar, the
        ' Gantt, Point, Polar, Radar, Range, Stock and Candle Stick captions map to the same type
        ' in both branches.
        If chk3D.Checked = False Then
            ' Captions must match these strings exactly, hyphens included. "Full Stacked Spline
            ' Area" has no hyphen, unlike "Full-Stacked Area". An unmatched caption leaves the
            ' chart unchanged.
            Select Case listViewChart.ItemLinks(listViewChart.ItemIndex).Caption
                Case "Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Area)
                Case "Doughnut"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut)
                Case "Full-Stacked Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedArea)
                Case "Full-Stacked Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
                Case "Full Stacked Spline Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedSplineArea)
                Case "Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Line)
                Case "Manhattan Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.ManhattanBar)
                Case "Pie"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Pie)
                Case "Side By Side Gantt"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.SideBySideGantt)
                Case "Spline Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)
                Case "Spline"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Spline)
                Case "Stacked Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StackedArea)
                Case "Stacked Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
                Case "Stacked Spline Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StackedSplineArea)
                Case "Step Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
                Case "Candle Stick"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.CandleStick)
                Case "Gantt"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Gantt)
                Case "Point"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Point)
                Case "Polar Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.PolarArea)
                Case "Polar Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.PolarLine)
                Case "Polar Point"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.PolarPoint)
                Case "Radar Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RadarArea)
                Case "Radar Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RadarLine)
                Case "Radar Point"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RadarPoint)
                Case "Range Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RangeBar)
                Case "Side By Side Range Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.SideBySideRangeBar)
                Case "Stock"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Stock)
            End Select
        Else
            Select Case listViewChart.ItemLinks(listViewChart.ItemIndex).Caption
                Case "Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
                Case "Doughnut"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
                Case "Full-Stacked Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedArea3D)
                Case "Full-Stacked Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar3D)
                Case "Full Stacked Spline Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedSplineArea3D)
                Case "Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
                Case "Manhattan Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.ManhattanBar)
                Case "Pie"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
                Case "Side By Side Gantt"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.SideBySideGantt)
                Case "Spline Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea3D)
                Case "Spline"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
                Case "Stacked Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StackedArea3D)
                Case "Stacked Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar3D)
                Case "Stacked Spline Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StackedSplineArea3D)
                Case "Step Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
                Case "Candle Stick"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.CandleStick)
                Case "Gantt"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Gantt)
                Case "Point"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Point)
                Case "Polar Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.PolarArea)
                Case "Polar Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.PolarLine)
                Case "Polar Point"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.PolarPoint)
                Case "Radar Area"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RadarArea)
                Case "Radar Line"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RadarLine)
                Case "Radar Point"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RadarPoint)
                Case "Range Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.RangeBar)
                Case "Side By Side Range Bar"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.SideBySideRangeBar)
                Case "Stock"
                    frmParent.ChangeChartType(DevExpress.XtraCharts.ViewType.Stock)
            End Select
        End If
    End Sub

    'These procedures are used to populate the Type,subtype and priority dropdown lists

    Public Sub PopMaintypes()
        ' Held False while the lists load and set back to True at the end, even after a caught
        ' error.
        blnMaintLoad = False
        Try
            Dim rst As New Recordset
            ' Only main types of the current department whose sTYPE is 'List' are read. These fill
            ' repositoryLinkPriority and comboboxLinkPriority.
            mySQLString = "SELECT SYSHELPDESKMAIN, sDESC FROM agHELPDESKMAIN WHERE iDEPTID=" & myDeptID.ToString & " AND sTYPE = 'List'"


            rst.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rst.RecordCount > 0 Then
                repositoryLinkPriority.Items.Clear()
                rst.MoveFirst()

                While Not rst.EOF
                    repositoryLinkPriority.Items.Add(rst.Fields("sDESC").Value)
                    ' Selects the entry whose id equals myType. If no row matches, the editor
                    ' keeps whatever value it held before.
                    If rst.Fields("SYSHELPDESKMAIN").Value = myType Then
                        comboboxLinkPriority.EditValue = rst.Fields("sDESC").Value
                    End If
                    rst.MoveNext()
                End While
            Else
                repositoryLinkPriority.Items.Clear()
                ' With no types for the department, the items are cleared and the editor is
                ' blanked.
                comboboxLinkPriority.EditValue = ""
            End If
            rst.Close()

        Catch ex As Exception
            ' Any failure during the query or the fill only shows this message. The method then
            ' carries on and resets the flag.
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Retrieving the Type Information.", "Error", False, False)
        Finally

        End Try
        blnMaintLoad = True
    End Sub

    Public Sub PopCustomerFilter()
        ' Assumes the second tab page's first control is a frmCustServJobs. Nothing loads while
        ' that form reports blnLoading.
        Dim myForm As frmCustServJobs = tbMain.TabPages(1).Controls(0)
        If myForm.blnLoading = False Then
            ' arrCust serves as a one-time cache. Customers load only while it is empty and are
            ' never refreshed afterwards. The item list is not cleared, so it stays correct only
            ' while arrCust is empty exactly when the items are.
            If arrCust.Count = 0 Then
                Dim rsCust As New Recordset
                mySQLString = "SELECT CUSTOMERNO, NAME FROM s3CUSTOMER"
                rsCust.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                If rsCust.RecordCount > 0 Then
                    rsCust.MoveFirst()
                    While Not rsCust.EOF
                        ' Names and customer numbers are added in the same order, so item i in
                        ' repositoryReqCust corresponds to arrCust(i).
                        repositoryReqCust.Items.Add(rsCust.Fields("NAME").Value)
                        arrCust.Add(rsCust.Fields("CUSTOMERNO").Value)
                        rsCust.MoveNext()
                    End While
                End If
                rsCust.Close()
            End If
        End If
    End Sub

    Public Sub PopSubTypes()
        blnMaintLoad = False
        Try
            Dim rst As New Recordset
            ' Reads the subtype descriptions under main type myType, restricted to the current
            ' department.
            mySQLString = "SELECT     agHELPDESKSUB.sDESC AS SUBTYPE " & _
            "FROM agHELPDESKSUB LEFT OUTER JOIN agHELPDESKMAIN ON agHELPDESKSUB.iMAINID = agHELPDESKMAIN.SYSHELPDESKMAIN " & _
            "WHERE agHELPDESKMAIN.iDEPTID = " & myDeptID.ToString & " AND agHELPDESKMAIN.SYSHELPDESKMAIN=" & myType.ToString

            rst.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rst.RecordCount > 0 Then
                repositorySubItem.Items.Clear()
                rst.MoveFirst()
                ' When blnDisplay is True, the first subtype returned becomes the selected value
                ' before the list is filled.
                If blnDisplay = True Then comboboxTypeItem.EditValue = rst.Fields("SUBTYPE").Value
                While Not rst.EOF
                    repositorySubItem.Items.Add(rst.Fields("SUBTYPE").Value)
                    rst.MoveNext()
                End While

            Else
                repositorySubItem.Items.Clear()
                ' With no subtypes, the list is emptied and the editor is set to an empty string
                ' rather than Nothing.
                comboboxTypeItem.EditValue = ""
            End If
            rst.Close()
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Retrieving the Type Information.", "Error", False, False)
        Finally
        End Try
        ' Restored after loading, including after a caught error, just as in PopMaintypes.
        blnMaintLoad = True
    End Sub

End Class
