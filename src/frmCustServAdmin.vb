Imports System.Data.OleDb

''' <summary>
''' The help desk's Maintenance tab: the department's types and their items. The ribbon's New and
''' Remove drop-downs show this form's two popups (add a type or an item; remove one); the SLA
''' days per item are the help desk's own ribbon editors, which frmLoad puts in the Maintenance group.
''' </summary>
Public Class frmCustServAdmin
    Public myDad As frmBellerophon
    Public myDeptID As Long
    Public myMum As frmCustServ
    ''' <summary>
    ''' The department's types in sDESC order; TypeID reads a type's key by a combo's selected
    ''' index, so row i here must stay the type shown at index i of comboItemType and
    ''' comboRemoveType.
    ''' </summary>
    Private myTypes As New DataTable

    ''' <summary>
    ''' Adds the SLA editors to the Maintenance group, then reloads both type combos and the grid
    ''' from the database; Changed calls it again after every edit so the lists match the tables.
    ''' </summary>
    Public Sub frmLoad()
        Dim myGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup = myMum.rpgMaint
        ' The group is checked for one of the priority combo's links, so a second load does not
        ' add the eight editors again.
        If Not myMum.comboboxLinkPriority.Links.Any(Function(l) myGroup.ItemLinks.Contains(l)) Then
            For Each myItem As DevExpress.XtraBars.BarItem In New DevExpress.XtraBars.BarItem() {myMum.comboboxLinkPriority, myMum.comboboxTypeItem, myMum.txtUrgent, myMum.txtVeryHigh, myMum.txtHigh, myMum.txtMedium, myMum.txtLow, myMum.txtVeryLow}
                ' True only for the priority combo, the first of the eight, so a group break is
                ' drawn before it and the SLA editors sit together after it.
                myGroup.ItemLinks.Add(myItem, myItem Is myMum.comboboxLinkPriority)
            Next
        End If
        ' A fresh table on each load, so a removed type leaves no row behind and positions stay
        ' aligned with the combos.
        myTypes = New DataTable
        Dim myAdapter As New OleDbDataAdapter("SELECT SYSHELPDESKMAIN, sDESC FROM agHELPDESKMAIN WHERE iDEPTID = ? ORDER BY sDESC", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@DEPT", myDeptID)
        myAdapter.Fill(myTypes)
        ' Both combos are filled from the same rows in the same order, so index i in either one is
        ' myTypes row i.
        comboItemType.Items.Clear()
        comboRemoveType.Items.Clear()
        For Each myRow As DataRow In myTypes.Rows
            comboItemType.Items.Add(myRow("sDESC"))
            comboRemoveType.Items.Add(myRow("sDESC"))
        Next
        ' Emptied because it lists the items of the type picked in comboRemoveType, and that combo
        ' was just refilled with nothing selected.
        comboRemoveItem.Items.Clear()
        Dim myList As New DataTable
        ' The left join keeps a type with no items as one row with an empty Item, so every type of
        ' the department appears in the grid.
        myAdapter = New OleDbDataAdapter("SELECT agHELPDESKMAIN.sDESC AS Type, agHELPDESKMAIN.sTYPE AS Kind, agHELPDESKSUB.sDESC AS Item FROM agHELPDESKMAIN LEFT OUTER JOIN agHELPDESKSUB ON agHELPDESKSUB.iMAINID = agHELPDESKMAIN.SYSHELPDESKMAIN " & _
            "WHERE agHELPDESKMAIN.iDEPTID = ? ORDER BY agHELPDESKMAIN.sDESC, agHELPDESKSUB.sDESC", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@DEPT", myDeptID)
        myAdapter.Fill(myList)
        gridTypes.DataSource = myList
    End Sub

    ''' <summary>
    ''' Gives the key of the type chosen in a combo, or Nothing when nothing is chosen; every caller
    ''' stops on Nothing.
    ''' </summary>
    Private Function TypeID(ByVal myCombo As ComboBox) As Object
        If myCombo.SelectedIndex < 0 Then Return Nothing
        Return myTypes.Rows(myCombo.SelectedIndex)("SYSHELPDESKMAIN")
    End Function

    Private Sub Run(ByVal sSQL As String, ByVal ParamArray myValues() As Object)
        Dim myExec As New OleDbCommand(sSQL, myDad.myOleConnection)
        For i As Integer = 0 To myValues.Length - 1
            myExec.Parameters.AddWithValue("@P" & i, myValues(i))
        Next
        myExec.ExecuteNonQuery()
    End Sub

    ''' <summary>After a change: the lists here, the help desk's SLA lists, and the popup closed.</summary>
    Private Sub Changed(ByVal myPopup As DevExpress.XtraBars.PopupControlContainer)
        myPopup.HidePopup()
        frmLoad()
        myMum.PopMaintypes()
        myMum.PopSubTypes()
    End Sub

    Private Sub btnAddType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddType.Click
        ' A type needs both a non-blank name and a kind; the kind's text is stored as sTYPE, which
        ' the Jobs tab reads as List, Check or anything else for free text.
        If Trim(txtNewType.Text) = "" OrElse comboNewKind.SelectedIndex < 0 Then
            cMsgBoxOK("OK", "Please type the new type and choose its kind.", "New Type", False, False)
            Exit Sub
        End If
        ' The new key comes from GetNewSeed, and the name is stored trimmed, so "  Printers " is
        ' saved as "Printers".
        Run("INSERT INTO agHELPDESKMAIN (SYSHELPDESKMAIN, sDESC, sTYPE, iDEPTID) VALUES (?, ?, ?, ?)", GetNewSeed(myDad), Trim(txtNewType.Text), comboNewKind.Text, myDeptID)
        txtNewType.Text = ""
        Changed(PopupControlContainer1)
    End Sub

    Private Sub btnAddItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddItem.Click
        If Trim(txtNewItem.Text) = "" OrElse TypeID(comboItemType) Is Nothing Then
            cMsgBoxOK("OK", "Please choose the type and type the new item.", "New Item", False, False)
            Exit Sub
        End If
        ' The item is tied to its type through iMAINID, the key of the type chosen in
        ' comboItemType.
        Run("INSERT INTO agHELPDESKSUB (SYSHELPDESKSUB, sDESC, iMAINID) VALUES (?, ?, ?)", GetNewSeed(myDad), Trim(txtNewItem.Text), TypeID(comboItemType))
        txtNewItem.Text = ""
        Changed(PopupControlContainer1)
    End Sub

    Private Sub comboRemoveType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboRemoveType.SelectedIndexChanged
        ' Emptied first, so choosing no type, or a type without items, leaves no items from the
        ' previous type.
        comboRemoveItem.Items.Clear()
        If TypeID(comboRemoveType) Is Nothing Then Exit Sub
        Dim myItems As New DataTable
        Dim myAdapter As New OleDbDataAdapter("SELECT sDESC FROM agHELPDESKSUB WHERE iMAINID = ? ORDER BY sDESC", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@MAIN", TypeID(comboRemoveType))
        myAdapter.Fill(myItems)
        For Each myRow As DataRow In myItems.Rows
            comboRemoveItem.Items.Add(myRow("sDESC"))
        Next
    End Sub

    Private Sub btnRemoveType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveType.Click
        Dim myType As Object = TypeID(comboRemoveType)
        If myType Is Nothing Then Exit Sub
        ' The removal goes ahead only when cMsgBox returns 1.
        If cMsgBox("OK", "Cancel", "Remove the type " & comboRemoveType.Text & " and its items?", "Remove Type", False, False) <> 1 Then Exit Sub
        ' The items go before their type, so no agHELPDESKSUB row is left pointing at a deleted
        ' type.
        Run("DELETE FROM agHELPDESKSUB WHERE iMAINID = ?", myType)
        Run("DELETE FROM agHELPDESKMAIN WHERE SYSHELPDESKMAIN = ?", myType)
        Changed(PopupControlContainer2)
    End Sub

    Private Sub btnRemoveItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveItem.Click
        Dim myType As Object = TypeID(comboRemoveType)
        If myType Is Nothing OrElse comboRemoveItem.SelectedIndex < 0 Then Exit Sub
        ' Items are matched by type and text, so two items with the same text under one type are
        ' both removed.
        Run("DELETE FROM agHELPDESKSUB WHERE iMAINID = ? AND sDESC = ?", myType, comboRemoveItem.Text)
        Changed(PopupControlContainer2)
    End Sub
End Class
