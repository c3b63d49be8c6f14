' Rebuilds the help desk form's lookup lists and its ribbon filter controls from the database, and
' builds an SQL fragment that leaves out flagged statuses. PopulateFilters fills three targets
' from one query per table: the form's repository combos, its parallel ID lists, and the arrays
' and combos of a jobs form. It embeds that jobs form in the second tab on the first call. It then
' removes earlier generated filter items and recreates them from the department's main and sub
' tables. GetDoNotIncludeID stores its " AND ..." clauses in DoNotIncludeSQLStr.
Imports System
Imports DevExpress
Imports System.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Card
Imports adodb
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Mask
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars

Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Can be called more than once: every list is cleared before it is refilled, and generated
    ''' ribbon items are removed before new ones are added.
    ''' </summary>
    Private Sub PopulateFilters()
        ' One recordset is reused for several queries in turn and closed after each. myCon2 starts
        ' as Nothing so the Catch can tell whether it was ever created.
        Dim myCon As New ADODB.Recordset
        Dim myCon2 As ADODB.Recordset = Nothing
        Try
            'setup any filter features
            'clear repository combos so that they are nice and clean, and teh list is empty for use.
            Me.repositoryGivenTo.Items.Clear()
            Me.repositoryStatus.Items.Clear()
            Me.repositoryPriority.Items.Clear()
            Me.repositoryReqStaff.Items.Clear()
            Me.arrCust.Clear()
            Me.arrStaff.Clear()
            Me.arrStaffTo.Clear()
            Dim frmCust As frmCustServJobs
            ' An empty second tab means this is the first call, so the jobs form and frmDoc are
            ' set up once here. Later calls reuse the existing child.
            If Me.tbMain.TabPages(1).Controls.Count = 0 Then
                frmCust = New frmCustServJobs
                ' TopLevel must be False before a Form can be added as a child control of the tab
                ' page.
                frmCust.TopLevel = False
                frmCust.Dock = DockStyle.Fill
                frmCust.myDad = myDad
                frmCust.myMum = Me
                frmCust.myDeptID = myDeptID
                frmCust.Visible = True
                Me.tbMain.TabPages(1).Controls.Add(frmCust)
                Me.frmDoc.myDad = Me.myDad
                Me.frmDoc.myMumHelpDesk = frmCust
                Me.frmDoc.docCategory = "Helpdesk"
                Me.frmDoc.btnSearchCust.Text = "Document Job Search"
                Me.frmDoc.TopLevel = False
                Me.frmDoc.Visible = True
                Me.frmDoc.Dock = DockStyle.Fill
                Me.frmDoc.BringToFront()
                Me.frmDoc.popDocGrid("")
            Else
                ' Assumes the tab's first control is the jobs form added above. Any other control
                ' would fail the implicit cast and fall to the Catch.
                frmCust = Me.tbMain.TabPages(1).Controls(0)
            End If
            'clear combo boxes that do not have repository used.
            frmCust.comboboxAssigned.Properties.Items.Clear()
            frmCust.comboboxRequest.Properties.Items.Clear()
            frmCust.comboboxPriority.Properties.Items.Clear()
            frmCust.comboboxStatus.Properties.Items.Clear()
            frmCust.memoexAdd.EditValue = ""
            'repopulate Request From (as Contact) from Staff Table
            mySQLString = "SELECT s3STAFF.SYSID, s3STAFF.FORENAME, s3STAFF.SURNAME, " _
            & "s3STAFF.ENABLED, s3STAFF.USERID, s3STAFF.DEPARTMENT FROM s3STAFF WHERE ENABLED='True' " _
            & "ORDER BY s3STAFF.SURNAME, s3STAFF.FORENAME"
            ' A keyset cursor is used because it reports a real RecordCount, which sizes the
            ' arrays and drives the loop; a forward-only cursor reports -1.
            myCon.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            ' For example, 5 enabled staff gives indices 0 to 4, and 0 rows gives an empty array.
            ReDim frmCust.arrRequestFrom(myCon.RecordCount - 1)
            Dim tmpStr As String
            tmpStr = ""
            If myCon.RecordCount > 0 Then
                myCon.MoveFirst()
                For iAloop = 0 To myCon.RecordCount - 1
                    ' A separate scalar query per staff member checks whether that user is
                    ' registered for this department. ExecuteScalar returns Nothing when no row
                    ' matches.
                    tmpStr = "SELECT SYSHELPDESKUSERS FROM agHELPDESKUSERS WHERE iDEPTID=" & myDeptID.ToString & " AND iUSERID=" + FixNull(myCon.Fields("USERID").Value).ToString
                    myExec.CommandText = tmpStr
                    myExec.Connection = myDad.myOleConnection
                    Dim tval As Object = myExec.ExecuteScalar
                    ' repositoryGivenTo and arrStaffTo grow together, so combo index i maps to
                    ' arrStaffTo(i). With 10 enabled staff of whom 3 are registered, these hold 3
                    ' entries while arrStaff holds 10.
                    If tval IsNot Nothing Then ' only add users that are authorised to use the tickets.
                        Me.repositoryGivenTo.Items.Add(myCon.Fields("FORENAME").Value + " " + myCon.Fields("SURNAME").Value)
                        Me.arrStaffTo.Add(myCon.Fields("SYSID").Value)
                    End If
                    ' Every enabled staff member is added here whether or not they are registered.
                    Me.repositoryReqStaff.Items.Add(myCon.Fields("FORENAME").Value + " " + myCon.Fields("SURNAME").Value)
                    Me.arrStaff.Add(myCon.Fields("SYSID").Value)
                    ' The arrRequestFrom index equals the recordset position, matching the order
                    ' of the items added to comboboxRequest.
                    frmCust.arrRequestFrom(iAloop).Forename = myCon.Fields("FORENAME").Value
                    frmCust.arrRequestFrom(iAloop).Surname = myCon.Fields("SURNAME").Value
                    frmCust.arrRequestFrom(iAloop).SYSID = myCon.Fields("SYSID").Value
                    'load contact info in combo box here ... and store SYS ID in array.
                    frmCust.comboboxRequest.Properties.Items.Add(myCon.Fields("FORENAME").Value + " " + myCon.Fields("SURNAME").Value)
                    myCon.MoveNext()
                Next
            End If
            myCon.Close()
            'repopulate Status stuff
            mySQLString = "SELECT SYSHELPDESKSTATUS, sSTATUS FROM agHELPDESKSTATUS"
            myCon.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            ' Same pattern as staff: the jobs form's array and this form's arrStatus list keep the
            ' order of repositoryStatus and comboboxStatus, so one index maps text to ID.
            ReDim frmCust.arrStatus(myCon.RecordCount - 1)
            Me.arrStatus.Clear()
            If myCon.RecordCount > 0 Then
                myCon.MoveFirst()
                For iAloop = 0 To myCon.RecordCount - 1
                    frmCust.arrStatus(iAloop).SYSID = myCon.Fields("SYSHELPDESKSTATUS").Value
                    Me.arrStatus.Add(myCon.Fields("SYSHELPDESKSTATUS").Value)
                    frmCust.arrStatus(iAloop).StatusDesc = myCon.Fields("sSTATUS").Value
                    Me.repositoryStatus.Items.Add(myCon.Fields("sSTATUS").Value)
                    frmCust.comboboxStatus.Properties.Items.Add(myCon.Fields("sSTATUS").Value)
                    myCon.MoveNext()
                Next
            End If
            myCon.Close()

            'repopulate Priority stuff
            mySQLString = "SELECT SYSHELPDESKPRIORITY, sPRIORITY FROM agHELPDESKPRIORITY"
            myCon.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            ' Priorities follow the same index-aligned pattern as statuses.
            ReDim frmCust.arrPriority(myCon.RecordCount - 1)
            Me.arrPriority.Clear()
            If myCon.RecordCount > 0 Then
                myCon.MoveFirst()
                For iAloop = 0 To myCon.RecordCount - 1
                    frmCust.arrPriority(iAloop).SYSID = myCon.Fields("SYSHELPDESKPRIORITY").Value
                    Me.arrPriority.Add(myCon.Fields("SYSHELPDESKPRIORITY").Value)
                    frmCust.arrPriority(iAloop).PriorityDesc = myCon.Fields("sPRIORITY").Value
                    Me.repositoryPriority.Items.Add(myCon.Fields("sPRIORITY").Value)
                    frmCust.comboboxPriority.Properties.Items.Add(myCon.Fields("sPRIORITY").Value)
                    myCon.MoveNext()
                Next
            End If
            myCon.Close()

            ' The index only advances when nothing was removed, because RemoveAt shifts later
            ' links down. For links [A, CustomComboX, CustomMultiY, B], X is removed at 1, Y moves
            ' to 1 and is removed, then B at 1 is kept.
            iAloop = 0
            While iAloop < Me.rpgFilter.ItemLinks.Count
                Dim bWasDeleted As Boolean = False
                If TypeOf Me.rpgFilter.ItemLinks(iAloop) Is BarEditItemLink Then
                    Dim tmp As BarEditItemLink = Me.rpgFilter.ItemLinks(iAloop)
                    Dim tmpName As String = tmp.Edit.Name
                    ' These prefixes are the ones given to generated items below. Both the edit's
                    ' and the item's names are checked.
                    If tmp.Edit.Name.StartsWith("CustomMulti") Or tmp.Edit.Name.StartsWith("CustomCombo") Or tmp.Item.Name.StartsWith("CustomMulti") Or tmp.Item.Name.StartsWith("CustomCombo") Then
                        Me.rpgFilter.ItemLinks.RemoveAt(iAloop)
                        bWasDeleted = True
                    End If
                End If
                If bWasDeleted = False Then
                    iAloop += 1
                End If
            End While

            ' Only custom filters defined for this form's department are built.
            Dim MainQuery As String = "WHERE iDEPTID = " & myDeptID.ToString
            mySQLString = "SELECT SYSHELPDESKMAIN, sDESC, sTYPE FROM agHELPDESKMAIN " & MainQuery
            myCon.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            If myCon.RecordCount > 0 Then
                myCon.MoveFirst()
                While myCon.EOF = False
                    ' An sTYPE of "Check" builds a popup grid and "List" builds a combo box. Rows
                    ' with any other sTYPE add nothing.
                    If myCon.Fields("sTYPE").Value = "Check" Then
                        Dim barCheck As New DevExpress.XtraBars.BarEditItem
                        Dim repCheckContainer As New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
                        Dim gridCheck As New DevExpress.XtraGrid.GridControl()
                        Dim popCheck As New DevExpress.XtraEditors.PopupContainerControl
                        Dim tmpName As String = myCon.Fields("sDESC").Value
                        barCheck.Caption = myCon.Fields("sDESC").Value
                        ' The prefix on the names lets the removal loop above find and drop this
                        ' item on the next call.
                        barCheck.Name = "CustomMulti" + myCon.Fields("sDESC").Value
                        barCheck.Width = 70
                        gridCheck.Name = "CustomMulti" + myCon.Fields("sDESC").Value
                        repCheckContainer.Name = "CustomMulti" + myCon.Fields("sDESC").Value
                        gridCheck.Dock = DockStyle.Fill
                        Dim strSQL As String
                        ' The WHERE on the main table's key discards the outer join's unmatched
                        ' rows, so only sub rows belonging to this main row come back.
                        strSQL = "SELECT SYSHELPDESKSUB, agHELPDESKSUB.sDESC AS Description " & _
                             "FROM agHELPDESKMAIN RIGHT OUTER JOIN " & _
                             "agHELPDESKSUB ON agHELPDESKMAIN.SYSHELPDESKMAIN = agHELPDESKSUB.iMAINID " & _
                             "WHERE SYSHELPDESKMAIN=" & myCon.Fields("SYSHELPDESKMAIN").Value.ToString
                        ' The sub rows are loaded through OleDb into a DataTable named after the
                        ' description, and the grid is bound to it inside the popup container.
                        Dim Adapter As New OleDb.OleDbDataAdapter(strSQL, myDad.myOleConnection)
                        Dim dtTemp As New DataTable(myCon.Fields("sDESC").Value)
                        Adapter.Fill(dtTemp)
                        gridCheck.DataSource = dtTemp
                        popCheck.Controls.Add(gridCheck)
                        repCheckContainer.PopupControl = popCheck
                        barCheck.Edit = repCheckContainer
                        Me.rpgFilter.ItemLinks.Add(barCheck)
                        ' GridViewRegistered runs when the grid registers a view. The handler is
                        ' attached after the item is already on the ribbon.
                        AddHandler gridCheck.ViewRegistered, New DevExpress.XtraGrid.ViewOperationEventHandler(AddressOf GridViewRegistered)
                    ElseIf myCon.Fields("sTYPE").Value = "List" Then
                        Dim mycombo As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
                        Dim barCombo As New DevExpress.XtraBars.BarEditItem
                        barCombo.Edit = mycombo
                        barCombo.Caption = myCon.Fields("sDESC").Value
                        barCombo.Name = "CustomCombo" + myCon.Fields("sDESC").Value
                        mycombo.Name = "CustomCombo" + myCon.Fields("sDESC").Value
                        barCombo.Width = 70
                        ' Cleared for every List filter, so once the outer loop ends it holds only
                        ' the sub IDs of the last List filter processed, in the same order as that
                        ' combo's items.
                        arrayComboFilter.Clear()
                        Dim strSQL As String
                        strSQL = "SELECT SYSHELPDESKSUB, agHELPDESKSUB.sDESC AS Description " & _
                             "FROM agHELPDESKMAIN RIGHT OUTER JOIN " & _
                             "agHELPDESKSUB ON agHELPDESKMAIN.SYSHELPDESKMAIN = agHELPDESKSUB.iMAINID " & _
                             "WHERE SYSHELPDESKMAIN=" & myCon.Fields("SYSHELPDESKMAIN").Value.ToString
                        ' A second recordset is needed because myCon is still positioned on the
                        ' current main row.
                        myCon2 = New ADODB.Recordset
                        myCon2.Open(strSQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
                        If myCon2.RecordCount > 0 Then
                            myCon2.MoveFirst()
                            While myCon2.EOF = False
                                mycombo.Items.Add(myCon2.Fields("Description").Value)
                                arrayComboFilter.Add(myCon2.Fields("SYSHELPDESKSUB").Value)
                                myCon2.MoveNext()
                            End While
                        End If
                        myCon2.Close()
                        Me.rpgFilter.ItemLinks.Add(barCombo)
                    End If
                    ' Moves the outer recordset on. The loop ends at EOF, so the count is not
                    ' needed here.
                    myCon.MoveNext()
                End While
            End If
            myCon.Close()
        Catch ex As Exception
            ' The state bitmask is tested so that only open recordsets are closed. Lists filled
            ' before the error keep their entries, and the exception details are not shown.
            If (myCon.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then myCon.Close()
            If myCon2 IsNot Nothing AndAlso (myCon2.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then myCon2.Close()
            cMsgBoxOK("OK", "There was an error populating the filters.", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets DoNotIncludeSQLStr to a fragment that excludes statuses flagged DONOTINCLUDE, but only
    ''' when the show-cancelled check is off.
    ''' </summary>
    Private Sub GetDoNotIncludeID()
        Dim Tempset As ADODB.Recordset = Nothing
        Try
            ' A single space is a harmless fragment to append, and it is kept when cancelled jobs
            ' are shown.
            DoNotIncludeSQLStr = " "
            If ChkShowCancelled.EditValue = False Then
                Tempset = New ADODB.Recordset
                Dim SQLSTR As String = "select SYSHELPDESKSTATUS from agHELPDESKSTATUS where DONOTINCLUDE = 'True'"
                Tempset.ActiveConnection = myDad.myConnection
                Tempset.Open(SQLSTR)
                ' With statuses 4 and 7 flagged, the result is " AND agHELPDESKJOBS.istatus <> '4'
                ' AND agHELPDESKJOBS.istatus <> '7' " (spacing aside). If no row is flagged,
                ' MoveFirst raises an error and the Catch resets the fragment.
                Tempset.MoveFirst()
                While Not Tempset.EOF
                    DoNotIncludeSQLStr = DoNotIncludeSQLStr & "   AND agHELPDESKJOBS.istatus <> '" & Tempset.Fields("SYSHELPDESKSTATUS").Value.ToString & "' "
                    Tempset.MoveNext()
                End While
                Tempset.Close()
            End If
        Catch ex As Exception
            ' Any failure resets the fragment, so a partly built clause list is never kept.
            DoNotIncludeSQLStr = " "
            If Tempset IsNot Nothing AndAlso (Tempset.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then Tempset.Close()
        End Try
    End Sub

End Class
