' Maintains label definitions stored in AGLABELTABLES, where each row is found by SLABELNAME and
' holds comma-separated lists of tables (SLABELTABLES) and forms (SFORMS). Choosing a label in
' cbLabels fills the table checklist, builds one text box per column of those tables in
' scrolLabel, loads the label and checks the forms it is assigned to. The add and remove table
' buttons rewrite the SLABELTABLES list and then call getLabelTables to rebuild everything from
' the database. Every query runs on myDAD.myOleConnection, so that connection must be open before
' any of these handlers fire.
Option Explicit On

Imports System
Imports System.Data.OleDB
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Type
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors

Partial Public Class frmDesignLabel
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Places each new free-text box 15 pixels below the last control in pnlLabel, at the same X.
    ''' For example, a last control at (5,5) with height 20 puts the new box at (5,40).
    ''' </summary>
    Private Sub btnAddLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLabel.Click
        Dim myTxt As New TextBox
        Dim newX As Integer
        Dim newY As Integer
        myTxt.BackColor = Color.LightGray
        myTxt.ReadOnly = False
        myTxt.Multiline = True

        If pnlLabel.Controls.Count > 0 Then
            Dim myCont As Object
            ' myCont is an Object, so location and height are resolved by late binding at run
            ' time.
            myCont = pnlLabel.Controls.Item(pnlLabel.Controls.Count - 1)
            newX = myCont.location.x
            newY = myCont.location.y + myCont.height + 15
        Else
            ' For the first box, 5 pixels in from the panel's top-left corner is used as the starting point.
            newX = 5
            newY = 5
        End If

        pnlLabel.Controls.Add(myTxt)
        myTxt.Tag = "Label"
        myTxt.Location = New Point(newX, newY)
        ' These are the same move and key handlers the field boxes get in getTableFields, but the
        ' field boxes also get MouseDown.
        AddHandler myTxt.MouseMove, AddressOf myTextBox_MouseMove2
        AddHandler myTxt.KeyDown, AddressOf myTextBox_KeyDown
        AddHandler myTxt.KeyUp, AddressOf myTextBox_KeyUp

    End Sub

    ''' <summary>
    ''' Rebuilds chLBTables with "Select All" at index 0, which chLBTables_ItemCheck and btnDelTable
    ''' depend on, followed by each table in the label's list.
    ''' </summary>
    Sub getLabelTables()
        If cbLabels.Text <> "" Then
            chLBTables.Items.Clear()
            Dim mySQL As String = "SELECT * FROM AGLABELTABLES WHERE SLABELNAME=?"
            Dim sCmd As New OleDbCommand(mySQL, myDAD.myOleConnection)
            sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
            Dim sRdr As OleDbDataReader
            sRdr = sCmd.ExecuteReader
            chLBTables.Items.Add("Select All", CheckState.Unchecked)
            Do While sRdr.Read
                Dim tmpArr As String() = sRdr.Item("sLabelTables").ToString.Split(",")
                Dim I As Integer
                For I = 0 To tmpArr.Length - 1
                    ' Empty segments are skipped. btnAddTable can store a list with a leading
                    ' comma, such as ",T1", which gives "" and "T1" here.
                    If tmpArr(I).ToString <> "" Then chLBTables.Items.Add(tmpArr(I).ToString, CheckState.Unchecked)
                Next
            Loop
            sRdr.Close()
            ' getTableFields must run after the checklist is filled, because it rereads the same
            ' row to build the field boxes.
            getTableFields()
            txtLabName.Text = cbLabels.Text
            loadLabel(cbLabels.Text)
        Else
            ' An empty label name clears only the table list. Field boxes and form checks are left
            ' as they were.
            chLBTables.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Builds a quoted IN list from the label's tables, then creates one text box for each column
    ''' that information_schema reports for them.
    ''' </summary>
    Sub getTableFields()
        'LB_FIELDS
        Dim mySQL As String
        Dim fieldStr As String = ""
        mySQL = "SELECT * FROM AGLABELTABLES WHERE SLABELNAME=?"
        Dim sCmd As New OleDbCommand(mySQL, myDAD.myOleConnection)
        sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
        Dim sRdr As OleDbDataReader = Nothing

        Dim tmpArr As String()
        sRdr = sCmd.ExecuteReader
        Dim xTmpLoc As Integer = 10
        Dim yTmpLoc As Integer = 10
        Do While sRdr.Read
            tmpArr = sRdr.Item("sLabelTables").ToString.Split(",")
            For i As Integer = 0 To tmpArr.Length - 1
                ' Names are joined straight into SQL, so single quotes are doubled. For example,
                ' "A,B" becomes "'A','B',", and an empty segment becomes '', which matches no
                ' table.
                fieldStr = fieldStr & "'" & tmpArr(i).ToString.Replace("'", "''") & "',"
            Next
        Loop
        sRdr.Close()
        ' The panel is cleared even when there are no tables, so boxes from the previous label do
        ' not stay behind.
        scrolLabel.Controls.Clear()
        If fieldStr <> "" Then
            fieldStr = fieldStr.Substring(0, fieldStr.Length - 1)
            mySQL = "SELECT Table_Name, Column_Name, Data_Type from information_schema.columns where table_name in (" & fieldStr & ")"
            ' The command object is reused for the second query. Its parameters are cleared
            ' because the new text has no placeholders.
            sCmd.Parameters.Clear()
            sCmd.CommandText = mySQL
            sRdr = sCmd.ExecuteReader()
            Try
                Do While sRdr.Read
                    Dim myTxt As New TextBox
                    myTxt.Multiline = True
                    myTxt.AllowDrop = True
                    ' The text has the form "TABLE.COLUMN" in upper case, and the Tag holds the
                    ' column's data type in lower case. The reader values are Objects, so ToUpper
                    ' and tolower are late-bound.
                    myTxt.Text = sRdr.Item(0).ToUpper & "." & sRdr.Item(1).ToUpper
                    myTxt.Tag = sRdr.Item(2).tolower
                    myTxt.Width = 300
                    scrolLabel.Controls.Add(myTxt)
                    myTxt.Location = New Point(xTmpLoc, yTmpLoc)
                    ' Boxes stack downward from (10,10) with a 10-pixel gap.
                    yTmpLoc = yTmpLoc + myTxt.Height + 10
                    ' A box for which alreadyOnLabel returns True is still created and positioned,
                    ' but hidden.
                    If alreadyOnLabel(myTxt.Text) Then myTxt.Visible = False
                    AddHandler myTxt.KeyDown, AddressOf myTextBox_KeyDown
                    AddHandler myTxt.KeyUp, AddressOf myTextBox_KeyUp
                    AddHandler myTxt.MouseMove, AddressOf myTextBox_MouseMove2
                    AddHandler myTxt.MouseDown, AddressOf myTextBox_MouseDown
                Loop
            Catch excpt As Exception
                ' A failure while reading shows the whole exception. The reader is still closed
                ' after the Try block.
                MsgBox(excpt.ToString)
            End Try
            sRdr.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both Click and SelectedIndexChanged run this handler, so clicking the combo reloads the
    ''' label even when the selection has not changed.
    ''' </summary>
    Private Sub cbLabels_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLabels.Click, cbLabels.SelectedIndexChanged
        getLabelTables()
        loadLabel(cbLabels.Text)
        getLabelForms(cbLabels.Text)
    End Sub

    ''' <summary>
    ''' Offers the database tables not yet on the label, adds the chosen ones to SLABELTABLES, and
    ''' then refreshes.
    ''' </summary>
    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        'LB_TABLES
        'populates list of selectable tables from database
        If cbLabels.Text <> "" Then
            Dim tmpStr As String = "SELECT * FROM AGLABELTABLES WHERE sLABELNAME=?"
            Dim sCmd As New OleDbCommand(tmpStr, myDAD.myOleConnection)
            sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
            Dim sRdr As OleDbDataReader = Nothing
            Dim tStr As String = ""
            Dim bDoUpdate As Boolean = False
            sRdr = sCmd.ExecuteReader
            Do While sRdr.Read
                Dim tmpArr As String() = sRdr.Item("sLabelTables").ToString.Split(",")
                Dim I As Integer
                For I = 0 To tmpArr.Length - 1
                    tStr = tStr & "'" & tmpArr(I).ToString.Replace("'", "''") & "',"
                Next
            Loop
            sRdr.Close()

            ' When a row exists, tStr has more than one character even if its list is empty,
            ' because Split("") yields one "" that becomes "'',". So the other branch is reached
            ' only when no row exists, and that path deletes and inserts instead of updating.
            If tStr.Length > 1 Then
                tStr = tStr.Substring(0, tStr.Length - 1)
                tmpStr = "SELECT TABLE_TYPE, TABLE_NAME from information_schema.tables where table_name not in (" & tStr & ")" & " ORDER BY TABLE_NAME"
                bDoUpdate = True
            Else
                tmpStr = "SELECT TABLE_TYPE, TABLE_NAME from information_schema.tables" & " ORDER BY TABLE_NAME"
            End If
            sCmd.Parameters.Clear()
            sCmd.CommandText = tmpStr
            ' This reader over the same table query is read only when the grid returns the single
            ' item "ALL". In that case the whole result is collected as the selection.
            sRdr = sCmd.ExecuteReader
            Dim myReturnFromGrid As New Collection
            myReturnFromGrid = ShowLookupGridMultiSelect(myDAD, tmpStr, "TABLE_NAME", "TABLE_NAME", True, 0)

            If myReturnFromGrid.Count = 1 Then
                If myReturnFromGrid.Item(1).ToString = "ALL" Then
                    myReturnFromGrid.Clear()
                    Do While sRdr.Read
                        myReturnFromGrid.Add(sRdr.Item("Table_Name"))
                    Loop
                End If
            End If
            sRdr.Close()

            If myReturnFromGrid.Count > 0 Then
                ' Removing every quote turns the list back into plain names, for example "'A','B'"
                ' becomes "A,B", and each pick then adds ",C". With no existing row the result
                ' starts with a comma, such as ",C".
                If tStr <> "" Then tStr = tStr.Replace("'", "")
                For j As Integer = 1 To myReturnFromGrid.Count
                    tStr = tStr & "," & myReturnFromGrid.Item(j).ToString
                Next

                If bDoUpdate Then
                    tmpStr = "UPDATE AGLABELTABLES SET SLABELTABLES = ? WHERE SLABELNAME=?"
                    sCmd.Parameters.AddWithValue("@SLABELTABLES", tStr)
                    sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
                Else
                    tmpStr = "DELETE FROM AGLABELTABLES WHERE SLABELNAME = ?;"
                    ' Two statements share one command. OLE DB parameters are positional, so they
                    ' must be added in this order: the DELETE name, then the INSERT name and
                    ' tables.
                    tmpStr = tmpStr & "INSERT INTO AGLABELTABLES (SYSLABELTABLES,SLABELNAME,SLABELTABLES) VALUES (" & GetNewSeed(myDAD) & ",?,?)"
                    sCmd.Parameters.AddWithValue("@DELLABELNAME", cbLabels.Text)
                    sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
                    sCmd.Parameters.AddWithValue("@SLABELTABLES", tStr)
                End If

                sCmd.CommandText = tmpStr
                Try
                    ' ExecuteScalar is used to run the statement. Its return value is ignored.
                    sCmd.ExecuteScalar()
                    getLabelTables()
                Catch excpt As Exception
                    cMsgBoxOK("OK", "Error adding new tables to label", "Error", True, True)
                End Try
            End If
            sCmd.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' When bClear is True, every item is unchecked. When it is False, every item except index 0
    ''' ("Select All") is checked.
    ''' </summary>
    Sub clearALL(ByVal myCont As CheckedListBoxControl, Optional ByVal bClear As Boolean = True)
        Dim I As Integer
        For I = 0 To myCont.Items.Count - 1
            If bClear Then
                myCont.Items(I).CheckState = CheckState.Unchecked
            Else
                If I = 0 Then
                    myCont.Items(I).CheckState = CheckState.Unchecked
                Else
                    myCont.Items(I).CheckState = CheckState.Checked
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every form, then checks each form whose display text exactly matches an entry in
    ''' the label's SFORMS list.
    ''' </summary>
    Sub getLabelForms(ByVal sLabelName As String)
        'LB_FORMS
        Dim mySQL As String = "SELECT SFORMS FROM AGLABELTABLES WHERE SLABELNAME = ?"
        Dim sCmd As New OleDbCommand(mySQL, myDAD.myOleConnection)
        sCmd.Parameters.AddWithValue("@SLABELNAME", sLabelName)
        Dim sRdr As OleDbDataReader = sCmd.ExecuteReader

        Dim tmpArr As String()
        Dim i As Integer
        Dim I2 As Integer

        ' Clearing first matters: otherwise checks left over from a previously selected label
        ' would remain.
        clearALL(chLBForms)

        Do While sRdr.Read
            tmpArr = sRdr.Item("SFORMS").ToString.Split(",")
            For i = 0 To tmpArr.Length - 1
                If tmpArr(i) <> "" Then
                    For I2 = 0 To chLBForms.ItemCount - 1
                        If tmpArr(i) = chLBForms.Items.Item(I2).ToString Then
                            chLBForms.Items(I2).CheckState = CheckState.Checked
                        End If
                    Next
                End If
            Next
        Loop
        sRdr.Close()
    End Sub

    Private Sub btnDelTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelTable.Click

        Dim tmpStr As String = ""
        Dim I As Integer

        ' These checked names appear only in the confirmation text. The saved list is rebuilt from
        ' the unchecked items below.
        For I = 0 To chLBTables.CheckedItems.Count - 1
            tmpStr = tmpStr & chLBTables.CheckedItems.Item(I).ToString & ", "
        Next

        If tmpStr <> "" Then
            'selected table(s) for deletion
            tmpStr = tmpStr.Substring(0, tmpStr.Length - 2)
            ' The list is rewritten only when cMsgBox returns 1.
            If cMsgBox("OK", "Cancel", "Please confirm that you wish to remove the table(s) " + tmpStr, "Confirm Table Removal", False, False) = 1 Then
                Dim UpdStr As String = ""
                tmpStr = ""
                ' keep the tables that were not selected for removal
                For I = 0 To chLBTables.Items.Count - 1
                    ' Keeps each table that is unchecked and is not "Select All". Removing every
                    ' table therefore stores an empty string.
                    If chLBTables.Items(I).CheckState = CheckState.Unchecked And chLBTables.Items(I).ToString <> "Select All" Then
                        tmpStr = tmpStr & chLBTables.Items(I).ToString & ","
                    End If
                Next

                If tmpStr <> "" Then tmpStr = tmpStr.Substring(0, tmpStr.Length - 1)
                UpdStr = "UPDATE AGLABELTABLES SET SLABELTABLES = ? WHERE SLABELNAME=?"
                Dim sCmd As New OleDbCommand(UpdStr, myDAD.myOleConnection)
                sCmd.Parameters.AddWithValue("@SLABELTABLES", tmpStr)
                sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
                Try
                    sCmd.ExecuteScalar()
                    getLabelTables()
                Catch excpt As Exception
                    cMsgBoxOK("OK", "Error removing tables.", "Error", True, True)
                End Try
            End If

        Else
            cMsgBoxOK("OK", "No tables selected to be deleted.", "Error", True, True)
        End If

    End Sub

    Private Sub chLBTables_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles chLBTables.ItemCheck
        ' Checking "Select All" at index 0 checks every table and leaves "Select All" itself
        ' unchecked. sender is passed where a CheckedListBoxControl is expected.
        If e.Index = 0 Then
            clearALL(sender, False)
        End If
    End Sub

    ''' <summary>
    ''' For example, checked A and B give "A,B". No checked items give "".
    ''' </summary>
    Function getSelectedTabs() As String
        'returns the checked table(s) as a comma separated list
        Dim retStr As String = ""
        Dim I As Integer
        For I = 0 To chLBTables.CheckedItems.Count - 1
            retStr = retStr & chLBTables.CheckedItems.Item(I).ToString & ","
        Next

        If retStr <> "" Then retStr = retStr.Substring(0, retStr.Length - 1)
        Return (retStr)
    End Function

    ''' <summary>
    ''' Creates a label row with only its name, width and height. Its tables and forms are added
    ''' later by the other buttons.
    ''' </summary>
    Private Sub btnCreateLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateLabel.Click
        Dim saveStr As String
        saveStr = "INSERT INTO AGLABELTABLES(SYSLABELTABLES,SLABELNAME,ILABELWIDTH,ILABELHEIGHT) "
        Try
            ' Width and height must be numeric text, or CInt throws.
            saveStr = saveStr + " VALUES (" & GetNewSeed(myDAD) & ",?," & CInt(txtLabelWidth.Text) & "," & CInt(txtLabelHeight.Text) & ")"

            Dim sCmd As New OleDbCommand(saveStr, myDAD.myOleConnection)
            sCmd.Parameters.AddWithValue("@SLABELNAME", txtLabName.Text)
            sCmd.CommandText = saveStr
            sCmd.ExecuteScalar()
            getLabels()
        Catch excpt As Exception
            ' A failed number conversion and a failed insert both end here with the same generic
            ' message.
            cMsgBoxOK("OK", "Error creating new label.", "Error", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the checked forms as the label's SFORMS list. An empty selection is refused, so this
    ''' button never clears the list.
    ''' </summary>
    Private Sub btnAddLabToForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLabToForm.Click
        Dim tStr As String = ""
        Dim I As Integer

        For I = 0 To chLBForms.CheckedItems.Count - 1
            tStr = tStr & chLBForms.CheckedItems.Item(I).ToString & ","
        Next
        Dim updStr As String

        If tStr <> "" Then
            tStr = tStr.Substring(0, tStr.Length - 1)

            updStr = "UPDATE AGLABELTABLES SET SFORMS = ? WHERE SLABELNAME = ?"
            Dim sCmd As New OleDbCommand(updStr, myDAD.myOleConnection)
            sCmd.Parameters.AddWithValue("@SFORMS", tStr)
            sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
            Try
                sCmd.ExecuteScalar()
                getLabelForms(cbLabels.Text)
            Catch excpt As Exception
                cMsgBoxOK("OK", "Error adding label to form(s).", "Error", True, True)
            End Try
        Else
            cMsgBoxOK("OK", "No form(s) have been selected.", "Error", True, True)
        End If
    End Sub

    Private Sub pnlLabelBtns_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlLabelBtns.Resize
        ' Dividing gives a Double, which is rounded when assigned to the Integer position. For
        ' example, a width of 301 gives 100.33, stored as 100.
        spCLBut1.SplitterPosition = pnlLabelBtns.Width / 3
        spCLBut2.SplitterPosition = spCLBut2.Width / 2

    End Sub

    Private Sub splCTableBtns_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles splCTableBtns.SizeChanged
        splCTableBtns.SplitterPosition = splCTableBtns.Width / 2
    End Sub

    Private Sub btnResizeLab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResizeLab.Click
        ' Val does not throw: non-numeric text gives 0, and "12abc" gives 12. This differs from
        ' the CInt conversion used when the label is created.
        pnlLabel.Width = Val(txtLabelWidth.Text)
        pnlLabel.Height = Val(txtLabelHeight.Text)
    End Sub

    Private Sub chParameter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chParameter.CheckedChanged
        If chParameter.Checked Then
            ' The parameter panel is shown only while chParameter is checked. spCParam is set to
            ' Panel2 in either case.
            spCLabel.PanelVisibility = SplitPanelVisibility.Both
        Else
            spCLabel.PanelVisibility = SplitPanelVisibility.Panel1
        End If
        spCParam.PanelVisibility = SplitPanelVisibility.Panel2

    End Sub

    ''' <summary>
    ''' labelID is an Integer, so joining it into the SQL text cannot add quotes or other SQL. Each
    ''' table name in the row is looked up in AGREPORTLINKS with a parameter.
    ''' </summary>
    Sub buildLabelSQL(ByVal labelID As Integer)
        Dim mySQL As String
        mySQL = "SELECT * FROM AGLABELTABLES WHERE SYSLABELTABLES = " & labelID
        Dim sCmd As New OleDbCommand(mySQL, myDAD.myOleConnection)
        Dim sRdr As OleDbDataReader = sCmd.ExecuteReader
        Do While sRdr.Read
            Dim tmpArr As String() = sRdr.Item("sLabelTables").ToString.Split(",")
            Dim I As Integer
            For I = 0 To tmpArr.Length - 1
                mySQL = "SELECT * FROM AGREPORTLINKS WHERE STABLE = ?"
                Dim tmpCmd As New OleDbCommand(mySQL, myDAD.myOleConnection)
                tmpCmd.Parameters.AddWithValue("@STABLE", tmpArr(I).ToString)
                Dim tmpRdr As OleDbDataReader = tmpCmd.ExecuteReader
                tmpRdr.Close()
            Next
        Loop
        sRdr.Close()
    End Sub

    ''' <summary>
    ''' Reads the label's SFORMS value. Any non-empty result blocks removal with a message and
    ''' exits.
    ''' </summary>
    Private Sub btnDeleteLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLabel.Click
        Dim mySQL As String = "SELECT SFORMS FROM AGLABELTABLES WHERE SLABELNAME = ?"
        Dim sCmd As New OleDbCommand(mySQL, myDAD.myOleConnection)
        sCmd.Parameters.AddWithValue("@SLABELNAME", cbLabels.Text)
        Dim rFrms As String = FixNull(sCmd.ExecuteScalar())
        If rFrms <> "" Then
            cMsgBoxOK("OK", "The label " & cbLabels.Text & " is currently assigned to at least one form, please remove this label from those form(s) before removing the label.", "Error", True, True)
            Exit Sub
        End If
    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
