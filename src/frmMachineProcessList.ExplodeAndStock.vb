' Turns order lines into their made-in parts, works out how much of each part is short against
' stock, records each shortage in s3ORDERBOM and adds to the on-order and allocated counters in
' s3STOCKLEVELS. ExplodeOrder drives this: it fills the shared lvTemp list, then calls CheckAvail
' and UpdateStock for each entry, and those call the other stock helpers. Stock rows are found by
' stock ID plus the SYSID of the matching s3STOCKCOLOURS row, not by the raw colour ID. The
' remaining handlers change the GVorders selection, refresh the lists on a timer, and move ticked
' missing items from s3ORDERMISSING into s3SAWLIST.
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm
    ''RETURNS HOW MUCH OF A STOCK IS AVAILABLE
    Private Function CheckAvail(ByVal mySTOCKID As Long, ByVal myCOLORID As Long) As Short
        Dim rsTemp As New ADODB.Recordset
        Dim sSql As String
        Dim myAnswer As Short = 0
        Dim mySource As String = ""
        ' s3STOCKLEVELS.sCOLOURID holds an s3STOCKCOLOURS SYSID, so the join turns the caller's
        ' colour ID into the stock-colour row before matching the stock ID.
        sSql = "SELECT TOP 1 * FROM s3STOCKLEVELS INNER JOIN s3STOCKCOLOURS ON s3STOCKLEVELS.sCOLOURID=s3STOCKCOLOURS.SYSID where s3STOCKCOLOURS.sCOLOURID=" & myCOLORID.ToString & " AND s3STOCKLEVELS.sStockID=" & mySTOCKID.ToString
        ' Cursor type 1 is a keyset cursor, and lock type -1 leaves locking unspecified; this read
        ' only needs the fields of the first row.
        rsTemp.Open(sSql, myDad.myConnection, 1, -1)
        Try
            ' When no row matches, MoveFirst throws, so the Catch shows the message and the
            ' function returns 0. A value too large for Short also throws here and ends the same
            ' way.
            rsTemp.MoveFirst()
            ' Stock with a maximum level of 1 or less counts as nothing available. Otherwise free
            ' stock plus stock on order counts, e.g. current 10, allocated 4, on order 3 gives
            ' (10-4)+3 = 9.
            If rsTemp.Fields("sMAXLEVEL").Value > 1 Then
                myAnswer = (rsTemp.Fields("sCURRENT").Value - rsTemp.Fields("sallocated").Value) + rsTemp.Fields("sONORDER").Value
            Else
                myAnswer = 0
            End If
        Catch ex As Exception
            Try
                ' The stock's own code is looked up only to name the item in the error message; if
                ' that lookup fails too, the message goes out without it.
                mySource = GetText("sOURCODE", "s3STOCKDESCRIPTION", "sSTOCKID=" & mySTOCKID.ToString, myDad)
            Catch ex2 As Exception
            End Try
            MsgBox("Error in CheckAvail Procedure. " & mySource)
        End Try
        rsTemp.Close()
        Return myAnswer
    End Function
    ''RETURNS HOW MUCH OF A STOCK IS ON ORDER
    Private Function CheckOnOrder(ByVal mySTOCKID As Long, ByVal myCOLORID As Long) As Short
        Dim rsTemp As New ADODB.Recordset
        Dim sSql As String
        Dim myAnswer As Short = 0
        Dim mySource As String = ""
        sSql = "SELECT TOP 1 * FROM s3STOCKLEVELS INNER JOIN s3STOCKCOLOURS ON s3STOCKLEVELS.sCOLOURID=s3STOCKCOLOURS.SYSID where s3STOCKCOLOURS.sCOLOURID=" & myCOLORID.ToString & " AND s3STOCKLEVELS.sStockID=" & mySTOCKID.ToString
        rsTemp.Open(sSql, myDad.myConnection, 1, -1)
        Try
            rsTemp.MoveFirst()
            ' Returns the on-order count of the first matching stock-colour row, or 0 after a
            ' message when there is none.
            myAnswer = rsTemp.Fields("sONORDER").Value
        Catch ex As Exception
            Try
                mySource = GetText("sOURCODE", "s3STOCKDESCRIPTION", "sSTOCKID=" & mySTOCKID.ToString, myDad)
            Catch ex2 As Exception
            End Try
            MsgBox("Error in CheckOnOrderProcedure. " & mySource)
        End Try
        rsTemp.Close()
        Return myAnswer
    End Function
    ''WORKOUT IF ITS THE PRODUCT HAS BEEN ADDED MORE THAN ONCE
    Private Sub CheckMultiOrder(ByVal sOrder As String)
        Dim i As Short
        ' Every row with the same order number that the user has not selected is exploded as well.
        ' Each call clears lvTemp and writes its own shortages before the next row runs.
        For i = 0 To GVorders.RowCount - 1
            If GVorders.IsRowSelected(i) = False Then
                If GVorders.GetRowCellValue(i, "Order No") = sOrder Then
                    ExplodeOrder(i)
                End If
            End If
        Next
    End Sub
    ''WORK OUT THE BILL OF MATERIALS
    Private Sub ExplodeOrder(ByVal rowNo As Short)
        Dim orderNo As String = ""
        Dim tempList As New ListBox
        Dim i As Short = 0
        Dim rsBOM As ADODB.Recordset
        Dim cmBOM As New OleDb.OleDbCommand
        cmBOM.Connection = myDad.myOleConnection
        ' lvTemp is form-level scratch space; the second loop below reads back exactly what this
        ' call adds, so it must start empty.
        lvTemp.Items.Clear()
        orderNo = GVorders.GetRowCellValue(rowNo, "Order No").ToString
        rsBOM = New ADODB.Recordset
        Dim rsChild As New ADODB.Recordset
        Dim sSQL As String = ""
        sSQL = "SELECT s3ORDERDETAIL.sCARCASS AS COLOR, s3ORDERDETAIL.sQTY, s3ORDERDETAIL.sORDERID, s3ORDERDETAIL.sRANGE, s3ORDERDETAIL.sITEM, ISNULL(s3ORDERDETAIL.sDECOREND,0) AS DECEND, ISNULL(s3ORDERDETAIL.sDECORHAND,0) AS DECHAND FROM s3STOCKTYPES RIGHT OUTER JOIN s3STOCKDESCRIPTION ON s3STOCKTYPES.SYSID = s3STOCKDESCRIPTION.sSTOCKTYPE RIGHT OUTER JOIN s3ORDERDETAIL ON s3STOCKDESCRIPTION.sSTOCKID = s3ORDERDETAIL.sITEM WHERE ( "
        sSQL = sSQL & SQLtypes1("PRODUCT", False)
        ' Restricts the order lines to this order and to the carcass colour on the chosen grid
        ' row. CLng throws if either grid value is not numeric.
        sSQL = sSQL & "AND sORDERID=" & CLng(orderNo).ToString & ") AND (s3ORDERDETAIL.sCARCASS = " & CLng(GVorders.GetRowCellValue(rowNo, "CARCCODE").ToString).ToString & ") "
        ' The keyset cursor gives a real RecordCount, which the check below and the part check at
        ' the bSWAPTYPE step rely on.
        rsBOM.Open(sSQL, myDad.myConnection, 1, -1)
        If rsBOM.RecordCount > 0 Then
            rsBOM.MoveFirst()
            Dim rsPartCheck As ADODB.Recordset
            rsPartCheck = New ADODB.Recordset
            While Not rsBOM.EOF
                ' Each item in the returned list is used as a child stock ID in the part query
                ' below.
                tempList = GetMyParts(rsBOM.Fields("sITEM").Value, myDad)
                For i = 0 To tempList.Items.Count - 1
                    Dim bMade As Boolean
                    sSQL = "SELECT s3STOCKDESCRIPTION.sSTOCKID, s3STOCKTYPES.sTYPECODE, s3STOCKTYPES.sTYPEDESC FROM s3STOCKDESCRIPTION LEFT OUTER JOIN s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID WHERE "
                    sSQL = sSQL & SQLtypes1("PART", False)
                    ' Only children of a part type that have sMADEIN=1 go on to the list; other
                    ' components are skipped.
                    sSQL = sSQL & " AND (s3STOCKDESCRIPTION.sSTOCKID =" & tempList.Items.Item(i).ToString & ") " & "AND s3STOCKDESCRIPTION.sMADEIN=1"
                    rsPartCheck.Open(sSQL, myDad.myConnection, 1, -1)
                    ' rsPartCheck is reopened for every child, so it is closed at the end of each
                    ' pass before the next Open.
                    bMade = (rsPartCheck.RecordCount > 0)
                    If bMade Then
                        'GET MATERIALS FOR EACH PART
                        Dim aSTR As String = tempList.Items.Item(i).ToString
                        Dim SwapID As Long = 0
                        Dim HandingID As Long = 0
                        Dim HandingCODE As String = ""
                        Dim DecorHandings As String = ""
                        Try
                            ' Swap logic runs only when the order line has a decor end whose type
                            ' allows swapping and the bill-of-materials row for this parent and
                            ' child is marked as a swap item.
                            If rsBOM.Fields("DECEND").Value <> 0 Then
                                If GetBool("bSWAPTYPE", "s3ORDERDECOREND", "SYSID=" & rsBOM.Fields("DECEND").Value.ToString, myDad) = True Then
                                    ' From here bMade only gates the swap steps; the part is added
                                    ' to lvTemp whether or not a swap happens.
                                    bMade = GetBool("bSWAPITEM", "s3BILLOFMATERIALS", "bSTOCKID=" & rsBOM.Fields("sITEM").Value.ToString & " AND bCHILD=" & tempList.Items.Item(i).ToString, myDad)
                                    If bMade = True Then
                                        SwapID = GetID("bSWAPSTOCKID", "s3BILLOFMATERIALS", "bSTOCKID=" & rsBOM.Fields("sITEM").Value.ToString & " AND bCHILD=" & tempList.Items.Item(i).ToString, myDad)
                                        If SwapID <> 0 Then
                                            HandingID = GetID("bHANDING", "s3BILLOFMATERIALS", "bSTOCKID=" & rsBOM.Fields("sITEM").Value.ToString & " AND bCHILD=" & tempList.Items.Item(i).ToString, myDad)
                                            HandingCODE = GetText("hCODE", "s3ORDERHANDING", "SYSID=" & HandingID.ToString, myDad)
                                            DecorHandings = GetText("dCODE", "s3ORDERDECORENDHAND", "SYSID=" & rsBOM.Fields("DECHAND").Value.ToString, myDad)
                                            ' When the BOM handing code equals the decor-end
                                            ' handing code, the swap stock replaces the part. When
                                            ' they differ, it does so only if that decor-end
                                            ' handing has bADDALL set. A swap ID of 0 keeps the
                                            ' original part.
                                            If HandingCODE = DecorHandings Then
                                                aSTR = SwapID.ToString
                                            Else
                                                bMade = GetBool("bADDALL", "s3ORDERDECORENDHAND", "dCODE='" & DecorHandings.Replace("'", "''") & "'", myDad)
                                                If bMade = True Then
                                                    aSTR = SwapID.ToString
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            ' On any lookup error the part keeps its original ID and is still
                            ' listed.
                            cMsgBoxOK("Ok", "Error checking for swappable item.", "Error", False, False)
                        End Try
                        ' Sub-item order is part, quantity, colour, order, range; the loop below
                        ' reads them back by these positions.
                        Dim myItem As New ListViewItem(aSTR)
                        myItem.SubItems.Add(FixNullInt(rsBOM.Fields("sQTY").Value))
                        myItem.SubItems.Add(rsBOM.Fields("COLOR").Value)
                        myItem.SubItems.Add(rsBOM.Fields("sORDERID").Value)
                        myItem.SubItems.Add(rsBOM.Fields("sRANGE").Value)
                        lvTemp.Items.AddRange(New ListViewItem() {myItem})
                    End If
                    rsPartCheck.Close()
                Next
                rsBOM.MoveNext()
            End While
        End If
        Dim i2 As Short
        Dim AvailNow As Short = 0
        Dim Shortage As Short = 0
        Dim sSQL2 As String
        Dim PartID As String
        Dim ColorID As String
        Dim OrderID As String
        Dim Qty As Integer
        Dim rangeID As String
        ' Each listed part is priced against stock on its own, and UpdateStock changes the
        ' counters between entries. A part listed twice therefore sees less availability the
        ' second time, because the first entry's quantity has been added to allocated.
        For i2 = 0 To lvTemp.Items.Count - 1
            AvailNow = 0
            Shortage = 0
            PartID = lvTemp.Items(i2).SubItems(0).Text
            Qty = CInt(lvTemp.Items(i2).SubItems(1).Text)
            ColorID = lvTemp.Items(i2).SubItems(2).Text
            OrderID = lvTemp.Items(i2).SubItems(3).Text
            rangeID = lvTemp.Items(i2).SubItems(4).Text
            ' PartID and ColorID are strings here and are converted to Long when they are passed
            ' to CheckAvail.
            AvailNow = CheckAvail(PartID, ColorID)
            'CHECK AVAILABILITY AND SHORTAGE
            Shortage = Qty - AvailNow
            If Shortage > 0 Then
                ' OleDb binds the ? markers by position, so the AddWithValue calls must stay in
                ' the column order of the INSERT; the parameter names are not used for matching.
                sSQL2 = "INSERT INTO s3ORDERBOM (COLORID,PARTID,QTY,ORDERID,RANGEID) VALUES (?,?,?,?,?)"
                cmBOM.CommandText = sSQL2
                cmBOM.Parameters.Clear()
                cmBOM.Parameters.AddWithValue("@COLORID", ColorID)
                cmBOM.Parameters.AddWithValue("@PARTID", PartID)
                cmBOM.Parameters.AddWithValue("@QTY", Shortage)
                cmBOM.Parameters.AddWithValue("@ORDERID", OrderID)
                cmBOM.Parameters.AddWithValue("@RANGEID", rangeID)
                cmBOM.ExecuteScalar()
            End If
            ' Called for every entry. The shortage is added to on order only when it is above 0,
            ' and the full quantity is always added to allocated. In the first example, on order
            ' rises by 2 and allocated by 5.
            UpdateStock(Shortage, Qty, PartID, ColorID)
        Next
        ' The main recordset is closed here even when the order returned no lines.
        rsBOM.Close()
    End Sub

#Region " RESERVED STOCK POOL FUNCTIONS "
    ''CHECK ALLOCATED STOCK
    Private Function CheckAllocated(ByVal mySTOCKID As Long, ByVal myCOLORID As Long) As Short
        Dim rsTemp As New ADODB.Recordset
        Dim sSql As String
        Dim myAnswer As Short = 0
        Dim mySource As String = ""
        sSql = "SELECT TOP 1 * FROM s3STOCKLEVELS INNER JOIN s3STOCKCOLOURS ON s3STOCKLEVELS.sCOLOURID=s3STOCKCOLOURS.SYSID where s3STOCKCOLOURS.sCOLOURID=" & myCOLORID.ToString & " AND s3STOCKLEVELS.sStockID=" & mySTOCKID.ToString
        rsTemp.Open(sSql, myDad.myConnection, 1, -1)
        Try
            rsTemp.MoveFirst()
            ' Returns the allocated count of the first matching stock-colour row, or 0 after a
            ' message when none exists.
            myAnswer = rsTemp.Fields("sAllocated").Value
        Catch ex As Exception
            Try
                mySource = GetText("sOURCODE", "s3STOCKDESCRIPTION", "sSTOCKID=" & mySTOCKID.ToString, myDad)
            Catch ex2 As Exception
            End Try
            MsgBox("Error in CheckAllocatedProcedure. " & mySource)
        End Try
        rsTemp.Close()
        Return myAnswer
    End Function
    ''GET STOCKCOLOURID
    Private Function GetStockCOLOURID(ByVal mySTOCKID As Long, ByVal myCOLORID As Long) As Long
        Dim rsTemp As New ADODB.Recordset
        Dim sSql As String
        Dim myAnswer As Long = 0
        Dim mySource As String = ""
        ' Gives the s3STOCKCOLOURS SYSID that s3STOCKLEVELS stores in its sCOLOURID column. It
        ' returns 0 after a message when the pair has no row.
        sSql = "SELECT SYSID FROM s3STOCKCOLOURS where sCOLOURID=" & myCOLORID.ToString & " AND sStockID=" & mySTOCKID.ToString
        rsTemp.Open(sSql, myDad.myConnection, 1, -1)
        Try
            rsTemp.MoveFirst()
            myAnswer = rsTemp.Fields("SYSID").Value
        Catch ex As Exception
            Try
                mySource = GetText("sOURCODE", "s3STOCKDESCRIPTION", "sSTOCKID=" & mySTOCKID.ToString, myDad)
            Catch ex2 As Exception
            End Try
            MsgBox("Error in GETSTOCKCOLOURID. " & mySource)
        End Try
        rsTemp.Close()
        Return myAnswer
    End Function
    ''' <summary>
    ''' Read-modify-write: each counter is read, the amount is added in code and the total is
    ''' written back. A counter changes only when its amount is above 0, and a failed UPDATE is
    ''' ignored silently. Results are held in Short, so totals must stay within its range.
    ''' </summary>
    Private Sub UpdateStock(ByVal onorder As Short, ByVal allocated As Short, ByVal StockID As Long, ByVal colourID As Long)
        Dim newONorder As Short
        Dim newAllocated As Short
        If onorder > 0 Then
            Dim cmUpdate As New OleDb.OleDbCommand
            Dim currentOn As Integer
            currentOn = CheckOnOrder(StockID, colourID)
            ' Example: 7 on order plus a shortage of 2 writes 9.
            newONorder = currentOn + onorder
            Dim sSQL As String
            sSQL = "UPDATE s3STOCKLEVELS SET sONORDER=" & newONorder.ToString & " where sCOLOURID=" & GetStockCOLOURID(StockID, colourID).ToString & " AND sStockID=" & StockID.ToString
            cmUpdate.Connection = myDad.myOleConnection
            cmUpdate.CommandText = sSQL
            Try
                cmUpdate.ExecuteScalar()
            Catch exra As Exception
            End Try
        End If
        If allocated > 0 Then
            Dim cmUpdate2 As New OleDb.OleDbCommand
            Dim currentalloc As Integer
            currentalloc = CheckAllocated(StockID, colourID)
            newAllocated = currentalloc + allocated
            Dim sSQL As String
            sSQL = "UPDATE s3STOCKLEVELS SET sALLOCATED=" & newAllocated.ToString & " where sCOLOURID=" & GetStockCOLOURID(StockID, colourID).ToString & " AND sStockID=" & StockID.ToString
            cmUpdate2.Connection = myDad.myOleConnection
            cmUpdate2.CommandText = sSQL
            Try
                cmUpdate2.ExecuteScalar()
            Catch exra2 As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Mirrors UpdateStock but subtracts the given amounts from on order and allocated. Zero or
    ''' negative amounts leave a counter unchanged, and UPDATE errors are ignored.
    ''' </summary>
    Private Sub RemoveStock(ByVal onorder As Short, ByVal allocated As Short, ByVal StockID As Long, ByVal colourID As Long)
        Dim newONorder As Short
        Dim newAllocated As Short
        If onorder > 0 Then
            Dim cmUpdate As New OleDb.OleDbCommand
            Dim currentOn As Integer
            currentOn = CheckOnOrder(StockID, colourID)
            ' Example: 9 on order less 2 writes 7. Nothing stops the result from going below 0.
            newONorder = currentOn - onorder
            Dim sSQL As String
            sSQL = "UPDATE s3STOCKLEVELS SET sONORDER=" & newONorder.ToString & " where sCOLOURID=" & GetStockCOLOURID(StockID, colourID).ToString & " AND sStockID=" & StockID.ToString
            cmUpdate.Connection = myDad.myOleConnection
            cmUpdate.CommandText = sSQL
            Try
                cmUpdate.ExecuteScalar()
            Catch exra As Exception
            End Try
        End If
        If allocated > 0 Then
            Dim cmUpdate2 As New OleDb.OleDbCommand
            Dim currentalloc As Integer
            currentalloc = CheckAllocated(StockID, colourID)
            newAllocated = currentalloc - allocated
            Dim sSQL As String
            sSQL = "UPDATE s3STOCKLEVELS SET sALLOCATED=" & newAllocated.ToString & " where sCOLOURID=" & GetStockCOLOURID(StockID, colourID).ToString & " AND sStockID=" & StockID.ToString
            cmUpdate2.Connection = myDad.myOleConnection
            cmUpdate2.CommandText = sSQL
            Try
                cmUpdate2.ExecuteScalar()
            Catch exra2 As Exception
            End Try
        End If
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAllToolStripMenuItem.Click
        GVorders.SelectAll()

    End Sub

    Private Sub DeselectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeselectAllToolStripMenuItem.Click
        GVorders.ClearSelection()

    End Sub

    Private Sub InvertSelectionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InvertSelectionToolStripMenuItem.Click
        Dim i As Short = 0
        ' Each row's selection state is flipped, so selected rows become unselected and the rest
        ' become selected.
        For i = 0 To GVorders.RowCount - 1
            If GVorders.IsRowSelected(i) = True Then
                GVorders.UnselectRow(i)
            Else
                GVorders.SelectRow(i)
            End If
        Next
    End Sub

#End Region

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' While the hold box is ticked, the timer leaves all three lists as they are.
        If cbhold.Checked = False Then
            RefreshList()
            RefreshCutList()
            RefreshMissingList()
        End If

    End Sub

    Private Sub btSendMissing_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btsendmissing.Click
        Dim bSEND As Boolean = False
        Dim i As Short
        ' The first pass only checks whether anything is ticked, so an empty send gives a message
        ' instead of using new batch numbers.
        For i = 0 To GVmissing.RowCount - 1
            If GVmissing.GetRowCellValue(i, "CHECK") = True Then
                bSEND = True
                Exit For
            End If
        Next
        If bSEND = True Then
            ' The button stays disabled until both passes and the refresh have finished, which
            ' blocks a second click during the send.
            btsendmissing.Enabled = False
            ''ASSUMING AT LEAST 1 ITEM TOSEND
            Dim cmSend As New OleDb.OleDbCommand
            ' Both batch values come from the same seed function. Every row in this send shares
            ' them, while each row gets its own SYSID from GetNewSeed.
            Dim NewBatchSEED As Long = GetNewBatchSeed(myDad)
            Dim NewBatchSeqSEED As Long = GetNewBatchSeed(myDad)
            Dim sSQL As String
            cmSend.Connection = myDad.myOleConnection
            Dim c As Long = 0
            Dim failedRows As New List(Of Long)
            For c = 0 To GVmissing.RowCount - 1
                If GVmissing.GetRowCellValue(c, "CHECK") = True Then
                    sSQL = "INSERT INTO s3SAWLIST (SYSID,SAW,COLOUR,PART,MATERIAL,QTY,CUTSTATUS,DATEADDED,TIMEADDED,USERADDED,BATCHNO,BATCHSEQ,MISSING) VALUES"
                    ' Rows are added with cut status 1, the current date and time, the current
                    ' user and MISSING set to TRUE; the saw comes from the hidden text box.
                    sSQL = sSQL & "(" & GetNewSeed(myDad).ToString & ",?,?,?,?,?,1,'" & Format(Now, "MM/dd/yyyy") & "','" & Format(Now, "HH:mm:ss") & "'," & myDad.UserId.ToString & "," & NewBatchSEED.ToString & "," & NewBatchSeqSEED.ToString & ",'TRUE')"
                    cmSend.CommandText = sSQL
                    cmSend.Parameters.Clear()
                    cmSend.Parameters.AddWithValue("@SAW", hiddenSawToSendList.Text.ToString)
                    cmSend.Parameters.AddWithValue("@COLOUR", GVmissing.GetRowCellValue(c, "COLORID").ToString)
                    cmSend.Parameters.AddWithValue("@PART", GVmissing.GetRowCellValue(c, "PARTID").ToString)
                    cmSend.Parameters.AddWithValue("@MATERIAL", GVmissing.GetRowCellValue(c, "MATID").ToString)
                    cmSend.Parameters.AddWithValue("@QTY", GVmissing.GetRowCellValue(c, "QTY").ToString)
                    Try
                        cmSend.ExecuteScalar()
                    Catch ex As Exception
                        ' Failed inserts are remembered by grid row index so that the delete pass
                        ' can skip them and keep those items in the missing list.
                        failedRows.Add(c)
                    End Try
                End If
            Next
            ' Row indices stay valid because the grid is refreshed only after this pass. A ticked
            ' row that was inserted is removed from s3ORDERMISSING by colour and part, and a
            ' delete error leaves the row in place.
            For c = 0 To GVmissing.RowCount - 1
                If GVmissing.GetRowCellValue(c, "CHECK") = True AndAlso Not failedRows.Contains(c) Then
                    Dim ss As String = "DELETE FROM s3ORDERMISSING WHERE COLORID=? AND PARTID=?"
                    cmSend.CommandText = ss
                    cmSend.Parameters.Clear()
                    cmSend.Parameters.AddWithValue("@COLORID", GVmissing.GetRowCellValue(c, "COLORID").ToString)
                    cmSend.Parameters.AddWithValue("@PARTID", GVmissing.GetRowCellValue(c, "PARTID").ToString)
                    Try
                        cmSend.ExecuteScalar()
                    Catch ex As Exception
                    End Try
                End If
            Next
            RefreshList()
            RefreshCutList()
            RefreshMissingList()
            btsendmissing.Enabled = True
            If failedRows.Count > 0 Then
                cMsgBoxOK("Ok", "Some Missing Items could not be sent and were kept.", "Send Ticked Missing", False, False)
            End If
        Else
            cMsgBoxOK("Ok", "There are no Missing Items Ticked to Send.", "Send Ticked Missing", False, False)
        End If
    End Sub

    Private Sub btRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btrefresh.Click
        ' In a single-line If, both statements after the colon depend on the condition, so nothing
        ' refreshes while loadin is True; the missing list is not refreshed here.
        If loadin = False Then RefreshList() : RefreshCutList()
    End Sub
End Class
