' Handles removing orders from the machine batch, styling the shared order grids, and wiring hover
' help for the machine process list form. SQLtypes and SQLtypes1 read the machine type IDs and
' build a bracketed OR clause on the stock type code, which other processing SQL can embed. Two
' removal paths, one for the order number typed in tbremove and one for each ticked row of
' GVbatchOrders, run the same steps in order. Those steps are: return each bill-of-materials line
' to stock, delete the BOM and batch rows, mark the order with the amend progress level and clear
' its cut flag. Both paths then call RefreshList and RefreshCutList unless loadin is set. The grid
' event handlers are shared by several views through late-bound sender calls, so each view must
' expose the columns they read.
Imports System.Data.OleDb
Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a clause such as " (  (s3STOCKTYPES_1.sTYPECODE='A')  OR
    ''' (s3STOCKTYPES_1.sTYPECODE='B')  )" for types A and B with Marker True, limited to machines
    ''' in the group GlobGroupNumber. Typestr picks which agMACHINE…TYPES table and s…ID column are
    ''' read.
    ''' </summary>
    Public Function SQLtypes(ByVal Typestr As String, ByVal Marker As Boolean) As String
        'gets a list of the types for the processing SQL
        'Marker is teh FIRST or LAST marking
        Dim SQLstr As String = ""
        Dim oReco As New ADODB.Recordset
        Dim Daint As OleDbDataAdapter
        Dim Dt As DataTable
        Dim I As Int16 = 0
        Dim mychar As String = ""
        Dim Mystr As String = ""
        ' The type ID is aliased TYPE, and the loop below reads it by that name.
        SQLstr = " SELECT DISTINCT (s" & Typestr & "ID) as 'TYPE' , sSYSMACHINEGROUPS "
        SQLstr = SQLstr & " FROM agMACHINE" & Typestr & "TYPES  inner join  "
        SQLstr = SQLstr & " agMACHINES on agMACHINES.sSYSMACHINES  = sMACHINEID inner join "
        SQLstr = SQLstr & " agMACHINEGROUPS on agMACHINEGROUPS.sSYSMACHINEGROUPS = sGROUPID"
        SQLstr = SQLstr & " WHERE sSYSMACHINEGROUPS = '" & GlobGroupNumber & "'"

        ' Cursor type 1 is a keyset cursor, which makes RecordCount report the real row count that
        ' bounds the loop below.
        oReco.Open(SQLstr, myDad.myConnection, 1, -1)
        ' The same query runs again through OLE DB only to fill the hidden type list. The clause
        ' itself is built from the ADODB recordset.
        Daint = New OleDbDataAdapter(SQLstr, myDad.myOleConnection)
        Dt = New DataTable("TypesTBL")
        Daint.Fill(Dt)
        Me.Hiddentypelist.DataSource = Dt
        Mystr = " ( "
        Try
            For I = 0 To oReco.RecordCount - 1
                ' mychar is empty for the first term and " OR " afterwards, so the separator never
                ' leads the list.
                Mystr = Mystr & mychar & " (s3STOCKTYPES"
                ' With Marker set, the clause refers to the s3STOCKTYPES_1 alias, so the caller's
                ' SQL must join the stock type table under that name.
                If Marker = True Then
                    Mystr = Mystr & "_1"
                End If
                Mystr = Mystr & ".sTYPECODE='" & oReco.Fields("TYPE").Value.ToString & "') "
                mychar = " OR "
                oReco.MoveNext()

            Next
            oReco.Close()
        Catch SQlerror As Exception

        End Try

        ' With no matching types, a single comparison is added so the caller never receives an
        ' empty pair of parentheses.
        If Mystr = " ( " Then
            Mystr = Mystr & " (s3STOCKTYPES.sTYPECODE='-99999999') "
        End If
        Mystr = Mystr & " )"
        SQLtypes = Mystr

    End Function

    ''' <summary>
    ''' Builds the same OR clause as SQLtypes, but across all machine groups, and without the
    ''' fallback term. With no rows it returns " (  )".
    ''' </summary>
    Public Function SQLtypes1(ByVal Typestr As String, ByVal Marker As Boolean) As String
        'gets a list of the types for the processing SQL
        'Marker is teh FIRST or LAST marking
        Dim SQLstr As String = ""
        Dim oReco As New ADODB.Recordset
        Dim Daint As OleDbDataAdapter
        Dim Dt As DataTable
        Dim I As Int16 = 0
        Dim mychar As String = ""
        Dim Mystr As String = ""
        SQLstr = " SELECT DISTINCT (s" & Typestr & "ID) as 'TYPE' "
        SQLstr = SQLstr & " FROM agMACHINE" & Typestr & "TYPES  inner join  "
        SQLstr = SQLstr & " agMACHINES on agMACHINES.sSYSMACHINES  = sMACHINEID inner join "
        SQLstr = SQLstr & " agMACHINEGROUPS on agMACHINEGROUPS.sSYSMACHINEGROUPS = sGROUPID"
        oReco.Open(SQLstr, myDad.myConnection, 1, -1)
        Daint = New OleDbDataAdapter(SQLstr, myDad.myOleConnection)
        Dt = New DataTable("TypesTBL")
        Daint.Fill(Dt)
        Me.Hiddentypelist.DataSource = Dt
        Mystr = " ( "
        Try
            For I = 0 To oReco.RecordCount - 1
                Mystr = Mystr & mychar & " (s3STOCKTYPES"
                If Marker = True Then
                    Mystr = Mystr & "_1"
                End If
                Mystr = Mystr & ".sTYPECODE='" & oReco.Fields("TYPE").Value.ToString & "') "
                mychar = " OR "
                oReco.MoveNext()

            Next
            oReco.Close()
        Catch SQlerror As Exception

        End Try


        Mystr = Mystr & " )"
        SQLtypes1 = Mystr

    End Function

    ''' <summary>
    ''' Only an unticked box prompts: the answer decides the final Checked state. An already ticked
    ''' box is left as it is without asking.
    ''' </summary>
    Private Sub cbBatchAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbatchall.Click
        If cbbatchall.Checked = False Then
            If s3GBCode.cMsgBox("YES", "NO", "Are you sure", "Batch all colours", True, False) = DialogResult.OK Then
                cbbatchall.Checked = True

            Else
                cbbatchall.Checked = False
            End If
        End If
        'If loadin =1 then updates will occur when they are all selected not within the load
        If loadin = False Then
            RefreshList()
            RefreshCutList()
        End If

    End Sub

    ''' <summary>
    ''' Sums the Units cell of every selected row in GVorders and shows the total. Unselected rows,
    ''' including rows not visible in the view, are not counted.
    ''' </summary>
    Private Sub CountUnitsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountUnitsToolStripMenuItem.Click
        Dim UnitCount As Integer
        Dim I As Long = 0
        UnitCount = 0
        For I = 0 To GVorders.RowCount - 1
            If GVorders.IsRowSelected(I) = True Then
                UnitCount = UnitCount + GVorders.GetRowCellValue(I, "Units")
            End If
        Next
        s3GBCode.cMsgBoxOK("OK", "Total Units =" & UnitCount.ToString, "Unit Count", True, True)
    End Sub


    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btremove.Click
        ' prevent user accessing form if not allowed
        If s3GBCode.CanUserAccess(myDad, Me.Name, sender.name, myDad.UserId.ToString, False) = False Then Exit Sub

        ' Cancelling the confirmation or leaving the order number empty leaves the database
        ' untouched.
        If s3GBCode.cMsgBox("Yes", "No", "Are you sure", "Remove order from batch", True, False) <> DialogResult.OK Then Exit Sub
        If tbremove.Text = "" Then Exit Sub

        ' need to read the orderstock and place items back in stock that
        ' have been taken with this order

        Dim oCmd As New OleDbCommand
        oCmd.Connection = myDad.myOleConnection

        ' see if in order bom
        Dim rcdno As Int32 = 0
        Dim OrderNo As Long = 0
        ' Text that is not a whole number leaves OrderNo at 0 and skips the count query. rcdno
        ' then stays 0, and the "not in batch" message is shown.
        Dim IsOrderNo As Boolean = Long.TryParse(tbremove.Text, OrderNo)
        Dim Sstr As String = "SELECT COUNT (ORDERID) from s3ORDERBOM where ORDERID=" & OrderNo.ToString

        oCmd.CommandText = Sstr

        Try
            ' A failed count is swallowed and leaves rcdno at 0, which is treated the same as an
            ' order with no BOM lines.
            If IsOrderNo Then rcdno = oCmd.ExecuteScalar()
        Catch humm As Exception

        End Try

        ' Orders without BOM lines are refused here, so the deletes below only run for orders that
        ' still hold components.
        If rcdno <= 0 Then
            tbremove.Text = ""
            s3GBCode.cMsgBoxOK("OK", "Order is not in the current batch list or has already been sent to the saw", "Remove order from batch", True, True)
            Exit Sub
        End If

        Dim mystr As String = "SELECT * FROM s3ORDERBOM WHERE ORDERID=" & OrderNo.ToString
        Dim oRs As New ADODB.Recordset
        ' The BOM lines are read before they are deleted below. Reversing that order would lose
        ' the quantities needed to put stock back.
        oRs.Open(mystr, myDad.myConnection, 1, -1)

        ' loop thru each order stock item to place back in stock
        If oRs.RecordCount <= 0 Then GoTo ordercont

        oRs.MoveFirst()
        While Not oRs.EOF
            Try
                ' QTY is passed for both quantity arguments of RemoveStock. A failure on one line
                ' shows a message, and the loop carries on with the next line.
                RemoveStock(oRs.Fields("QTY").Value, oRs.Fields("QTY").Value, oRs.Fields("PARTID").Value, oRs.Fields("COLORID").Value)
            Catch [eRROR] As Exception
                s3GBCode.cMsgBoxOK("Ok", "Error on Remove Stock for Order.", "Error", False, False)
            End Try
            oRs.MoveNext()
        End While

' The label is reached both after the loop and directly when the recordset is empty, so the
' recordset is always closed.
ordercont:

        oRs.Close()
        ' now delete the components to stock
        Sstr = "DELETE FROM s3ORDERBOM where ORDERID=" & OrderNo.ToString
        oCmd.CommandText = Sstr
        Try
            ' Each statement sits in its own Try, so a failure in one delete or update does not
            ' stop the ones after it.
            oCmd.ExecuteScalar()
        Catch [eRROR] As Exception

        End Try

        Sstr = "DELETE FROM s3ORDERBATCH where ORDERID=" & OrderNo.ToString
        oCmd.CommandText = Sstr
        Try
            oCmd.ExecuteScalar()
        Catch [eRROR] As Exception

        End Try
        ' now set it to error progress level
        Sstr = "UPDATE s3ORDERS set ORDPROGRESS =" & s3GBCode.cnstAMENDOVER & " where SYSID=" & OrderNo.ToString
        oCmd.CommandText = Sstr
        Try
            oCmd.ExecuteScalar()
        Catch [eRROR] As Exception
        End Try
        ' ORDCUT is written as the string 'False', marking the order as not cut.
        Sstr = "UPDATE s3ORDERS set ORDCUT ='False' where SYSID=" & OrderNo.ToString
        oCmd.CommandText = Sstr
        Try
            oCmd.ExecuteScalar()
        Catch [eRROR] As Exception
        End Try
        ' The box is cleared so a second click cannot act on the same order again.
        tbremove.Text = ""
        'If loadin =1 then updates will occur when they are all selected not within the load
        If loadin = False Then
            RefreshList()
            RefreshCutList()
        End If


    End Sub

    Private Sub tbremove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        tbremove.Text = ""
    End Sub

    Private Sub GVbatchOrders_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GVbatchOrders.FocusedRowChanged
        If GVbatchOrders.SelectedRowsCount > 0 Then
            ' Copies the focused row's order number into tbremove, so btRemove acts on the order
            ' the user last moved to.
            tbremove.Text = (GVbatchOrders.GetRowCellValue(e.FocusedRowHandle, "Order No"))
        Else
            tbremove.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shared by five grid views: sender is late bound, so GetRowCellValue is resolved on whichever
    ''' view raised the event. Only the Colour column is styled, and its colour comes from a stored
    ''' ARGB integer.
    ''' </summary>
    Private Sub Generic_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GVorders.RowCellStyle, GVmatList.RowCellStyle, GVcutlist.RowCellStyle, GVmissing.RowCellStyle, GVbatchOrders.RowCellStyle

        Try
            If e.Column.FieldName = "Colour" Then
                ' The first attempt reads the colour from a cCOL column.
                e.Appearance.BackColor = Color.FromArgb(sender.GetRowCellValue(e.RowHandle, "cCOL"))
                e.Appearance.ForeColor = Color.Black
                Dim c As Color = e.Appearance.BackColor
                ' GetBrightness ranges from 0 to 1. Navy (0,0,128) gives 0.25 and gets white text,
                ' while White gives 1.0 and gets black text.
                If c.GetBrightness > 0.5 Then
                    e.Appearance.ForeColor = Color.Black
                Else
                    e.Appearance.ForeColor = Color.White
                End If
                ' Rows holding several colours get a vertical DimGray to BurlyWood gradient with
                ' black text, in place of the single stored colour.
                If sender.GetRowCellValue(e.RowHandle, "Colour") = "MIXED COLOURS" Then
                    e.Appearance.BackColor = Color.DimGray
                    e.Appearance.BackColor2 = Color.BurlyWood
                    e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                    e.Appearance.ForeColor = Color.Black
                End If


            End If
            ' A successful first attempt leaves here, so the COLORID fallback below runs only when
            ' the first block throws.
            Exit Sub
        Catch ex As Exception
        End Try
        ' The fallback repeats the same styling, reading the colour from COLORID instead of cCOL.
        Try
            If e.Column.FieldName = "Colour" Then

                e.Appearance.BackColor = Color.FromArgb(sender.GetRowCellValue(e.RowHandle, "COLORID"))
                e.Appearance.ForeColor = Color.Black
                Dim c As Color = e.Appearance.BackColor
                If c.GetBrightness > 0.5 Then
                    e.Appearance.ForeColor = Color.Black
                Else
                    e.Appearance.ForeColor = Color.White
                End If
                If sender.GetRowCellValue(e.RowHandle, "Colour") = "MIXED COLOURS" Then
                    e.Appearance.BackColor = Color.DimGray
                    e.Appearance.BackColor2 = Color.BurlyWood
                    e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
                    e.Appearance.ForeColor = Color.Black
                End If


            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Every data row gets a white background, so only the Colour cell, styled above, carries a
    ''' row's colour.
    ''' </summary>
    Private Sub Generic_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GVorders.RowStyle, GVmatList.RowStyle, GVcutlist.RowStyle, GVmissing.RowStyle, GVbatchOrders.RowStyle
        ' Negative handles are not data rows, so their default appearance is kept.
        If e.RowHandle < 0 Then

        Else
            e.Appearance.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' The view is editable only while the CHECK column has focus, so the tick box is the only cell
    ''' the user can change.
    ''' </summary>
    Private Sub Generic_FocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles GVorders.FocusedColumnChanged, GVcutlist.FocusedColumnChanged, GVmissing.FocusedColumnChanged, GVbatchOrders.FocusedColumnChanged

        Try

            ' If the view has no CHECK column, the lookup fails. The exception is swallowed and
            ' the view's Editable setting is left as it was.
            If e.FocusedColumn.ColumnHandle = sender.Columns("CHECK").ColumnHandle Then

                sender.OptionsBehavior.Editable = True

            Else
                sender.OptionsBehavior.Editable = False
            End If
        Catch humbug As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Runs the same removal steps as btRemove_Click for every GVbatchOrders row whose CHECK cell
    ''' is True. It refreshes the lists only once, after the last row.
    ''' </summary>
    Private Sub RemChecked_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemChecked.Click

        ' prevent user accessing form if not allowed
        If s3GBCode.CanUserAccess(myDad, Me.Name, sender.name, myDad.UserId.ToString, False) = False Then Exit Sub

        If s3GBCode.cMsgBox("Yes", "No", "Are you sure", "Remove order from batch", True, False) = DialogResult.OK Then
            ' The order numbers come from the rows where CHECK is True.
            If GVbatchOrders.RowCount > 0 Then

                ' need to read the orderstock and place items back in stock that
                ' have been taken with this order
                Dim I As Long = 0
                ' Rows are walked by handle. The grid is not refreshed inside the loop, so the
                ' handles keep pointing at the same rows while the database rows are deleted.
                For I = 0 To GVbatchOrders.RowCount - 1
                    If GVbatchOrders.GetRowCellValue(I, "CHECK") = True Then

                        Dim oCmd As New OleDbCommand
                        oCmd.Connection = myDad.myOleConnection

                        ' see if in order bom
                        Dim rcdno As Int32 = 0
                        ' Here the order number is taken from the grid cell as text, without the
                        ' numeric parse used in btRemove_Click.
                        Dim Sstr As String = "SELECT COUNT (ORDERID) from s3ORDERBOM where ORDERID=" & GVbatchOrders.GetRowCellValue(I, "Order No").ToString

                        oCmd.CommandText = Sstr

                        Try
                            rcdno = oCmd.ExecuteScalar()
                        Catch humm As Exception

                        End Try

                        ' Orders with no BOM lines are skipped with a message, one message for
                        ' each such ticked order.
                        If rcdno > 0 Then

                            Dim mystr As String = "SELECT * FROM s3ORDERBOM WHERE ORDERID=" & GVbatchOrders.GetRowCellValue(I, "Order No").ToString
                            Dim oRs As New ADODB.Recordset
                            ' As in btRemove_Click, the BOM lines are read for the stock return
                            ' before they are deleted.
                            oRs.Open(mystr, myDad.myConnection, 1, -1)

                            ' loop thru each order stock item to place back in stock
                            If oRs.RecordCount <= 0 Then GoTo ordercont

                            oRs.MoveFirst()
                            While Not oRs.EOF
                                Try
                                    RemoveStock(oRs.Fields("QTY").Value, oRs.Fields("QTY").Value, oRs.Fields("PARTID").Value, oRs.Fields("COLORID").Value)
                                Catch [eRROR] As Exception
                                    s3GBCode.cMsgBoxOK("Ok", "Error on Remove Stock for Order.", "Error", False, False)
                                End Try
                                oRs.MoveNext()
                            End While

' The jump target is inside the same If block, so an order with an empty recordset still closes it
' and runs the deletes and updates.
ordercont:
                            oRs.Close()

                            ' now delete the components to stock
                            Sstr = "DELETE FROM s3ORDERBOM where ORDERID=" & GVbatchOrders.GetRowCellValue(I, "Order No").ToString
                            oCmd.CommandText = Sstr
                            Try
                                oCmd.ExecuteScalar()
                            Catch [eRROR] As Exception

                            End Try

                            Sstr = "DELETE FROM s3ORDERBATCH where ORDERID=" & GVbatchOrders.GetRowCellValue(I, "Order No").ToString
                            oCmd.CommandText = Sstr
                            Try
                                oCmd.ExecuteScalar()
                            Catch [eRROR] As Exception

                            End Try
                            ' now set it to error progress level
                            Sstr = "UPDATE s3ORDERS set ORDPROGRESS =" & s3GBCode.cnstAMENDOVER & " where SYSID=" & GVbatchOrders.GetRowCellValue(I, "Order No").ToString
                            oCmd.CommandText = Sstr
                            Try
                                oCmd.ExecuteScalar()
                            Catch [eRROR] As Exception
                            End Try
                            Sstr = "UPDATE s3ORDERS set ORDCUT ='False' where SYSID=" & GVbatchOrders.GetRowCellValue(I, "Order No").ToString
                            oCmd.CommandText = Sstr
                            Try
                                oCmd.ExecuteScalar()
                            Catch [eRROR] As Exception
                            End Try
                            ' Clearing tbremove here does not stop the loop, because the loop
                            ' does not depend on it.
                            tbremove.Text = ""
                        Else
                            tbremove.Text = ""
                            s3GBCode.cMsgBoxOK("OK", "Order is not in the current batch list or has already been sent to the saw", "Remove order from batch", True, True)
                        End If

                    End If


                Next
            End If
        End If
        'If loadin =1 then updates will occur when they are all selected not within the load
        If loadin = False Then
            RefreshList()
            RefreshCutList()
        End If


    End Sub

    Private Sub PanelControl1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub


    ''' <summary>
    ''' Deletes the BOM rows for the colour and part pair of every row in GVcutlist, whether or not
    ''' the row is selected. Unlike order removal, it puts nothing back into stock.
    ''' </summary>
    Private Sub btchkedtobin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btchkedtobin.Click

        If s3GBCode.cMsgBox("Yes", "No", "Are you sure this is a distructive change", "Bin selected list", True, False) <> DialogResult.OK Then Exit Sub
        Dim oCmd As New OleDbCommand
        oCmd.Connection = myDad.myOleConnection

        Dim ostr As String
        Dim I As Long = 0
        For I = 0 To GVcutlist.RowCount - 1
            ' COLORID and PARTID are read from each row. A row missing either value makes ToString
            ' fail outside the Try, which stops the loop.
            ostr = "DELETE FROM s3ORDERBOM WHERE COLORID=" & GVcutlist.GetRowCellValue(I, "COLORID").ToString & " AND PARTID=" & GVcutlist.GetRowCellValue(I, "PARTID").ToString
            oCmd.CommandText = ostr
            Try
                oCmd.ExecuteScalar()
            Catch [eRROR] As Exception
            End Try
        Next

        ' Unlike the removal paths, this refresh runs whatever the value of loadin.
        RefreshList()
        RefreshCutList()


    End Sub

    Private Sub frmMachineProcessList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub LabelControl8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Shows help for the control under the mouse, using its caption as the help text.
    ''' </summary>
    Private Sub DoHelp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim MouseOverText As String

        Try
            ' sender is late bound. A control without a readable Text property falls back to
            ' "Help", as does an empty caption.
            MouseOverText = sender.text
        Catch humbug As Exception
            MouseOverText = "Help"
        End Try
        If MouseOverText = "" Then MouseOverText = "Help"
        s3GBCode.ShowHelp(Me.Name, sender.Name, myDad, MouseOverText, Nothing)

    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first: each child's own children are handled first, then the
    ''' child itself gets the hover handler, so controls at every depth are covered.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As Control)

        For Each x As Control In ParentCont.Controls
            If x.Controls.Count > 0 Then ItterateControls(x)
            Try
                ' AddHandler does not check for an existing subscription, so each extra call on
                ' the same controls adds another DoHelp call per hover.
                AddHandler x.MouseHover, AddressOf DoHelp
            Catch humbug As Exception
            End Try
        Next
    End Sub
    Private Sub frmGen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The walk runs once, when the form loads. Controls created after that get no hover help.
        ItterateControls(Me)
    End Sub

    Private Sub XtraTabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles XtraTabPage1.Paint

    End Sub
End Class
