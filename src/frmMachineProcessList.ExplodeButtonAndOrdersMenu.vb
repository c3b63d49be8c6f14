' Form handlers that explode the orders selected in the orders grid, delete ticked missing-parts
' rows, and run a right-click menu over the orders grid. Exploding calls ExplodeOrder and
' CheckMultiOrder for each selected row, then runs two parameterized updates on s3ORDERS that mark
' the order in batch and cut. Timer1 and the explode button stay off for the run and are switched
' back on at its end. Deleting asks for confirmation first and then reloads the missing list.
' Before the popup menu opens, it decides whether the focused column can be totalled across the
' selected rows.
Imports System.Data.OleDb
Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnExplodeOrders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExplodeOrders.Click
        Dim strSQL As String
        Dim tmpMyComm As OleDbCommand
        ' The timer stays off for the whole run and is switched back on after the loop (or at once
        ' when there are no orders), so it cannot fire while orders are being exploded.
        Timer1.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        btnExplodeOrders.Enabled = False
        Dim tmpchecknum As String = ""
        tmpMyComm = New OleDbCommand
        pb1.EditValue = 0
        ' The maximum is the selected count and the bar steps once per selected row, so three
        ' selected rows fill it after the third.
        pb1.Properties.Maximum = GVorders.SelectedRowsCount
        tmpMyComm.Connection = myDad.myOleConnection

        ' This tests all rows, not selected ones, so with rows but no selection the loop does
        ' nothing and "Complete" is still shown.
        If GVorders.RowCount = 0 Then
            s3GBCode.cMsgBoxOK("OK", "No orders to explode", "Explode", False, True)
            Cursor.Current = Cursors.Default
            Timer1.Enabled = True
            btnExplodeOrders.Enabled = True
            Exit Sub
        End If


        Dim lp As Long = 0
        For lp = 0 To GVorders.RowCount - 1
            If GVorders.IsRowSelected(lp) Then
                ' ExplodeOrder and CheckMultiOrder get the row handle and the order number, and
                ' they run before the status updates. Nothing here catches their errors.
                Call ExplodeOrder(lp)
                'call order checking
                CheckMultiOrder(GVorders.GetRowCellValue(lp, "Order No").ToString)
                Try
                    ' Any failure to step the bar is swallowed, so the progress display can never
                    ' stop the run.
                    pb1.EditValue = pb1.EditValue + 1
                Catch ex As Exception

                End Try

                'set to inbatch
                strSQL = "UPDATE s3ORDERS SET ORDPROGRESS=" & s3GBCode.cnstBATCH & " WHERE SYSID=?"
                ' The progress value is joined into the text from a constant, while the order
                ' number goes in as a positional OleDb parameter; the parameter name plays no part
                ' in matching.
                tmpMyComm.CommandText = strSQL
                ' One command object serves both updates for every row, so clearing stops
                ' parameters from piling up behind the single placeholder.
                tmpMyComm.Parameters.Clear()
                tmpMyComm.Parameters.AddWithValue("@SYSID", GVorders.GetRowCellValue(lp, "Order No"))
                Try
                    ' A failed update shows a message and the row still goes on to the cut-flag
                    ' update, so an order can be flagged cut without its progress changed.
                    tmpMyComm.ExecuteScalar()
                Catch ex As Exception
                    s3GBCode.cMsgBoxOK("Ok", "Error setting Progress of Order SO" & GVorders.GetRowCellValue(lp, "Order No").ToString & " to 'IN BATCH'. Please check.", "Error", False, False)
                End Try
                'set flag of order to .proccut
                strSQL = "UPDATE s3ORDERS SET ORDCUT='True' WHERE SYSID=?"
                tmpMyComm.CommandText = strSQL
                tmpMyComm.Parameters.Clear()
                tmpMyComm.Parameters.AddWithValue("@SYSID", GVorders.GetRowCellValue(lp, "Order No"))
                Try
                    tmpMyComm.ExecuteScalar()
                Catch ex As Exception
                    s3GBCode.cMsgBoxOK("Ok", "Error setting Order Flag to CUT for " & GVorders.GetRowCellValue(lp, "Order No").ToString & ". Please check.", "Error", False, False)
                End Try
            Else

            End If
        Next

        Cursor.Current = Cursors.Default
        Timer1.Enabled = True
        btnExplodeOrders.Enabled = True

        s3GBCode.cMsgBoxOK("OK", "Complete", "Explode", False, True)
        ' The customer list is reloaded only when cbhold is unticked, while btrefresh is clicked
        ' either way.
        If cbhold.Checked = False Then Call RefreshCustList()

        btrefresh.PerformClick()

    End Sub

    Private Sub btnDelMiss_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelMiss.Click
        Dim chckflg As Boolean = False
        Dim x As Int16
        For x = 0 To GVmissing.RowCount - 1
            ' This first pass only checks whether anything is ticked, and it stops at the first
            ' ticked row, so confirmation is asked only when there is something to delete.
            If GVmissing.GetRowCellValue(x, "CHECK") = True Then
                chckflg = True
                Exit For
            End If
        Next
        If chckflg = True Then
            Dim ans As Long = s3GBCode.cMsgBox("Yes", "No", "Warning: This operation cannot be un-done. Are you sure you want to Delete the Ticked Missing Parts?", "Please Confirm", False, False)
            ' A return of 1 is taken as confirmation, and anything else leaves without deleting.
            If ans = 1 Then
                Dim myComm As New OleDbCommand
                myComm.Connection = myDad.myOleConnection
                Dim strSql As String = ""
                Dim lp As Long = 0
                For lp = 0 To GVmissing.RowCount - 1
                    If GVmissing.GetRowCellValue(lp, "CHECK") = True Then
                        ' The delete removes every s3ORDERMISSING row with that COLORID and PARTID
                        ' pair, and a failure on one pair reports and moves on to the next ticked
                        ' row.
                        strSql = "DELETE FROM s3ORDERMISSING WHERE COLORID=? AND PARTID=?"
                        myComm.CommandText = strSql
                        myComm.Parameters.Clear()
                        myComm.Parameters.AddWithValue("@COLORID", GVmissing.GetRowCellValue(lp, "COLORID"))
                        myComm.Parameters.AddWithValue("@PARTID", GVmissing.GetRowCellValue(lp, "PARTID"))
                        Try
                            myComm.ExecuteScalar()
                        Catch ex As Exception
                            s3GBCode.cMsgBoxOK("Ok", "Error Deleting the Ticked Items.", "Error", False, False)
                        End Try
                    End If
                Next
                ' The list is reloaded once, after all deletes, so the grid matches the table
                ' again.
                RefreshMissingList()
            Else
                Exit Sub
            End If
        Else
            s3GBCode.cMsgBoxOK("Ok", "There are no Items Ticked for Deletion.", "No Items Ticked", False, False)
        End If
    End Sub

    Private Sub GCorders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCorders.Click

    End Sub

    Private Sub GCorders_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GCorders.MouseClick
        ' The menu opens only when a row is focused (handle 0 or more), placed at the screen
        ' position of the mouse.
        If GVorders.FocusedRowHandle >= 0 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim mPt As New Point
                With Cursor.Position
                    mPt.X = .X
                    mPt.Y = .Y
                End With
                PopupMenu1.ShowPopup(BarManager1, mPt)
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        GVorders.SelectAll()
    End Sub

    Private Sub BarButtonItem2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        GVorders.ClearSelection()
    End Sub

    Private Sub BarButtonItem3_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem3.ItemClick
        Dim lp As Int16 = 0
        ' Each row's selection is flipped, so selected rows become unselected and the rest become
        ' selected.
        For lp = 0 To GVorders.RowCount - 1
            If GVorders.IsRowSelected(lp) Then
                GVorders.UnselectRow(lp)
            Else
                GVorders.SelectRow(lp)
            End If
        Next
    End Sub

    Private Sub BarButtonItem4_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem4.ItemClick
        Dim dimAcc As Integer = 0
        Dim lp As Long = 0
        Try
            For lp = 0 To GVorders.RowCount - 1
                If GVorders.IsRowSelected(lp) Then
                    ' The focused column's caption is used as the field name. With selected cells
                    ' of 2 and 3, the message reads "Total <caption> = 5". A non-numeric value
                    ' makes the whole total silently not appear.
                    dimAcc = dimAcc + GVorders.GetRowCellValue(lp, GVorders.FocusedColumn.Caption)
                Else

                End If
            Next
            s3GBCode.cMsgBoxOK("OK", "Total " & GVorders.FocusedColumn.Caption & " = " & dimAcc.ToString, "Information", False, False)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PopupMenu1_BeforePopup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenu1.BeforePopup
        Try
            If GVorders.RowCount <> 0 Then
                ' Only a column whose caption starts with a space can be totalled. A caption of "
                ' Qty" enables the item as "Count Selected  Qty". With no rows, the item keeps its
                ' earlier state.
                If Mid(GVorders.FocusedColumn.Caption, 1, 1) = " " Then
                    BarButtonItem4.Enabled = True
                    BarButtonItem4.Caption = "Count Selected " & GVorders.FocusedColumn.Caption
                Else
                    BarButtonItem4.Enabled = False
                    BarButtonItem4.Caption = "Not Available"
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Groupcombo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Groupcombo2.SelectedIndexChanged

    End Sub
End Class
