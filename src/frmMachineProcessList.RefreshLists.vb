' Loads the machine form's grids (cut list, customer orders, material summary, batch orders,
' missing parts) from the database and totals quantities and areas per monitored colour.
' RefreshCutList starts a chain that runs RefreshCustList (unless hold is ticked), then
' RefreshMATList2, then RefreshMissingList, and loads that run also call RefreshCount. The shared
' loadin flag lets only one load run at a time: each method reloads only when the flag is clear,
' sets it while loading and clears it before the next method in the chain runs. Query failures are
' caught and swallowed, so a failed load leaves the grid's previous contents bound.
Imports System.Data.Odbc
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors


Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills six colour slots, each keyed by the Tag of tbmon1 to tbmon6, with a part count and an
    ''' area total. The counts go into tbGT1..6, the areas into tbcv1..6, and the count total into
    ''' tbTotalListSize. It adds the rows now in the cut list grid to the saw-list rows for the
    ''' current plan.
    ''' </summary>
    Private Sub RefreshCount()
        Dim col1 As Long = 0
        Dim col2 As Long
        Dim col3 As Long = 0
        Dim col4 As Long = 0
        Dim col5 As Long = 0
        Dim col6 As Long = 0

        Dim ar1 As Long = 0
        Dim ar2 As Long
        Dim ar3 As Long = 0
        Dim ar4 As Long = 0
        Dim ar5 As Long = 0
        Dim ar6 As Long = 0
        Dim otherCol As Long

        Dim corectcol As String = tbmon1.Tag
        Dim corectcol2 As String = tbmon2.Tag
        Dim corectcol3 As String = tbmon3.Tag
        Dim corectcol4 As String = tbmon4.Tag
        Dim corectcol5 As String = tbmon5.Tag
        Dim corectcol6 As String = tbmon6.Tag

        ' A row whose COLORID matches none of the six tags is skipped. If two tags hold the same
        ' colour, only the first matching Case gets the row.
        For i As Long = 0 To GVcutlist.RowCount - 1
            Dim sColour As String = GVcutlist.GetRowCellValue(i, "COLORID").ToString
            Select Case sColour
                Case corectcol
                    col1 += CInt(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                    ' Area is X times Y times QTY. For example, X=2000, Y=1000, QTY=3 adds
                    ' 6,000,000, which shows as 6.00 after the scaling below.
                    ar1 += CLng(GVcutlist.GetRowCellValue(i, "X").ToString) * CLng(GVcutlist.GetRowCellValue(i, "Y").ToString) * CLng(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                Case corectcol2
                    col2 += CInt(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                    ar2 += CLng(GVcutlist.GetRowCellValue(i, "X").ToString) * CLng(GVcutlist.GetRowCellValue(i, "Y").ToString) * CLng(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                Case corectcol3
                    col3 += CInt(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                    ar3 += CLng(GVcutlist.GetRowCellValue(i, "X").ToString) * CLng(GVcutlist.GetRowCellValue(i, "Y").ToString) * CLng(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                Case corectcol4
                    col4 += CInt(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                    ar4 += CLng(GVcutlist.GetRowCellValue(i, "X").ToString) * CLng(GVcutlist.GetRowCellValue(i, "Y").ToString) * CLng(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                Case corectcol5
                    col5 += CInt(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                    ar5 += CLng(GVcutlist.GetRowCellValue(i, "X").ToString) * CLng(GVcutlist.GetRowCellValue(i, "Y").ToString) * CLng(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                Case corectcol6
                    col6 += CInt(GVcutlist.GetRowCellValue(i, "QTY").ToString)
                    ar6 += CLng(GVcutlist.GetRowCellValue(i, "X").ToString) * CLng(GVcutlist.GetRowCellValue(i, "Y").ToString) * CLng(GVcutlist.GetRowCellValue(i, "QTY").ToString)
            End Select
        Next

        ' Adds the parts on the plan's saw list with CUTSTATUS below 3, grouped by colour. Val
        ' turns non-numeric plan text into 0, and the invariant culture keeps the number in a form
        ' the SQL can read. Multiplying by 1.0 makes the area sum a non-integer value.
        Dim sSQL As String = "SELECT SUM (QTY) as QTY, SUM ((sx*sy*QTY)* 1.0) as AREA, Colour FROM s3SAWLIST l INNER JOIN s3STOCKSTRUCTURE " & _
                                 "s ON l.PART=s.sSTOCKID WHERE (SAW = " & Val(HiddenPlanForSawList.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " And CUTSTATUS < 3) GROUP BY COLOUR"

        Dim Rec As New ADODB.Recordset
        Rec.ActiveConnection = myDad.myConnection
        Dim unknownCol As Long = 0
        Try
            Rec.Open(sSQL)
            ' On an empty result MoveFirst throws and the catch ends the loop, so the totals then
            ' hold grid rows only. A failure partway through keeps whatever was already added.
            Rec.MoveFirst()
            Do While (Not Rec.EOF)
                Select Case Rec.Fields("COLOUR").Value
                    Case corectcol
                        col1 += Rec.Fields("QTY").Value
                        ar1 += Rec.Fields("AREA").Value
                    Case corectcol2
                        col2 += Rec.Fields("QTY").Value
                        ar2 += Rec.Fields("AREA").Value
                    Case corectcol3
                        col3 += Rec.Fields("QTY").Value
                        ar3 += Rec.Fields("AREA").Value
                    Case corectcol4
                        col4 += Rec.Fields("QTY").Value
                        ar4 += Rec.Fields("AREA").Value
                    Case corectcol5
                        col5 += Rec.Fields("QTY").Value
                        ar5 += Rec.Fields("AREA").Value
                    Case corectcol6
                        col6 += Rec.Fields("QTY").Value
                        ar6 += Rec.Fields("AREA").Value
                    ' Saw-list colours outside the six slots are not counted in any total. They
                    ' only turn the total box Wheat instead of MistyRose.
                    Case Else
                        unknownCol += Rec.Fields("QTY").Value
                End Select
                Rec.MoveNext()
            Loop
        Catch ex As Exception

        End Try
        tbGT1.Text = col1.ToString
        tbGT2.Text = col2.ToString
        tbGT3.Text = col3.ToString
        tbGT4.Text = col4.ToString
        tbGT5.Text = col5.ToString
        tbGT6.Text = col6.ToString
        If unknownCol > 0 Then
            tbTotalListSize.BackColor = Color.Wheat
        Else
            tbTotalListSize.BackColor = Color.MistyRose
        End If

        tbTotalListSize.Text = (col1 + col2 + col3 + col4 + col5 + col6 + otherCol).ToString

        ' Areas are divided by a million and shown with two decimals.
        tbcv1.Text = Format((ar1 * 0.000001), "0.00")
        tbcv2.Text = Format((ar2 * 0.000001), "0.00")
        tbcv3.Text = Format((ar3 * 0.000001), "0.00")
        tbcv4.Text = Format((ar4 * 0.000001), "0.00")
        tbcv5.Text = Format((ar5 * 0.000001), "0.00")
        tbcv6.Text = Format((ar6 * 0.000001), "0.00")

    End Sub
    ''' <summary>
    ''' Reloads the cut list for the selected order type and display type, then counts its parts and
    ''' moves on to the customer list. The reload is skipped when another load holds loadin, but the
    ''' part count and the rest of the chain still run.
    ''' </summary>
    Private Sub RefreshCutList()
        Cursor.Current = Cursors.WaitCursor
        Dim fi As Integer
        Dim rowcount, partcount As Integer
        partcount = 0
        rowcount = 0
        rowcount = GVcutlist.RowCount
        If loadin = False Then
            loadin = True
            Dim commd As New OleDb.OleDbCommand
            ' Looks up how the machine group wants its list shown. If the lookup throws, "Colour"
            ' is used.
            Dim ssql As String = "select sDISPTYPE from agmachinegroups where ssysmachinegroups = ?"
            commd.Connection = myDad.myOleConnection
            commd.CommandText = ssql
            commd.Parameters.AddWithValue("@groupid", HiddenGroupIDlist.Text)

            Try
                globGroupdispType = commd.ExecuteScalar
            Catch ex As Exception
                globGroupdispType = "Colour"
            End Try

            Dim rec As New ADODB.Recordset
            Try
                sSQL = ""
                Dim endDate2 As String = ""
                ' End date is MyDate plus one week more than ReturnWeeks gives. For example,
                ' ReturnWeeks = 2 gives MyDate + 21 days.
                endDate2 = Format(MyDate.AddDays((ReturnWeeks() + 1) * 7), "MM/dd/yyyy")

                ' Any order type other than these three leaves sSQL empty. The open below then
                ' throws, and the catch leaves the previous grid in place.
                Select Case UCase(cbtype.Text)
                    Case "SERVICE"
                        sSQL = ReturnSQL(endDate2, getColours, getMaterialType, getKBBType, s3GBCode.cnstSERVICE, cbbatchall.Checked)
                    Case "NORMAL"
                        sSQL = ReturnSQL(endDate2, getColours, getMaterialType, getKBBType, s3GBCode.cnstNORMAL, cbbatchall.Checked)
                    Case "INTERNAL"
                        sSQL = ReturnSQL(endDate2, getColours, getMaterialType, getKBBType, s3GBCode.cnstINTERNAL, cbbatchall.Checked)
                End Select

                ' The same query runs twice: once through ADODB for the record count, and once
                ' through OleDb to fill the table the grid binds to.
                rec.Open(sSQL, myDad.myConnection)
                partcount = rec.RecordCount
                Dim da As System.Data.OleDb.OleDbDataAdapter
                da = New System.Data.OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
                Dim dt As New System.Data.DataTable("cutlist")
                da.Fill(dt)
                GCcutlist.DataSource = dt
                ' Hides the key and colour-code columns the query returns for internal use. With
                ' the Ranges display type, the range columns are hidden too.
                GVcutlist.Columns("cCOL").Visible = False
                GVcutlist.Columns("PARTID").Visible = False
                GVcutlist.Columns("COLORID").Visible = False
                GVcutlist.Columns("MATID").Visible = False
                If globGroupdispType = "Ranges" Then
                    GVcutlist.Columns("Range").Visible = False
                    GVcutlist.Columns("sRANGE").Visible = False
                End If
                partcount = rec.RecordCount
                rowcount = GVcutlist.RowCount

                rec.Close()


            Catch ex As Exception

            End Try
            ' Recounts while loadin is still set, so RefreshCount sees the freshly bound cut list.
            RefreshCount()
            loadin = False
        End If


        Dim itotparts As Integer = 0
        itotparts = 0
        rowcount = GVcutlist.RowCount
        ' Val makes a blank or non-numeric QTY count as 0.
        For fi = 0 To GVcutlist.RowCount - 1
            itotparts += Val(GVcutlist.GetRowCellValue(fi, "QTY").ToString)
        Next

        label24.Text = "Total Parts on List = " & itotparts.ToString

        If cbhold.Checked = False Then RefreshCustList()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the missing-parts list, summed per colour, part, size and material, into GVmissing
    ''' with a tick column. It then recounts colour totals.
    ''' </summary>
    Private Sub RefreshMissingList()
        Cursor.Current = Cursors.WaitCursor
        If loadin = False Then
            loadin = True

            Dim Rec As New ADODB.Recordset
            Try
                Dim sSQL As String = ""
                Dim endDate2 As String = ""
                endDate2 = Format(MyDate.AddDays((ReturnWeeks() + 1) * 7), "MM/dd/yyyy")

                sSQL = "SELECT "
                sSQL &= " s3COLOURS.SYSID AS 'COLORID',  "
                sSQL &= " s3COLOURS.cNAME AS 'Colour', "
                sSQL &= " cCOLOR  as 'cCOL', "
                sSQL &= " s3STOCKDESCRIPTION.sOURCODE AS 'Code', "
                sSQL &= " s3MATERIALTYPE.sDESCRIPTION AS 'Material', "
                sSQL &= " Sum(s3ORDERMISSING.QTY) AS 'QTY', "
                sSQL &= " s3STOCKSTRUCTURE.sX AS 'X', "
                sSQL &= " s3STOCKSTRUCTURE.sY AS 'Y', "
                sSQL &= " s3STOCKSTRUCTURE.sZ AS 'Z', "
                sSQL &= " s3STOCKDESCRIPTION.sSTOCKID AS PARTID, "
                sSQL &= " s3MATERIALTYPE.SYSID AS MATID "
                ' Left joins keep missing rows whose colour, stock or material has no match, with
                ' empty columns for those. Ordering by colour, then X, Y, Z descending, puts each
                ' colour's largest parts first.
                sSQL &= " FROM ((((s3ORDERMISSING LEFT JOIN s3COLOURS ON s3ORDERMISSING.COLORID = s3COLOURS.SYSID) LEFT JOIN s3STOCKDESCRIPTION ON s3ORDERMISSING.PARTID = s3STOCKDESCRIPTION.sSTOCKID) LEFT JOIN s3STOCKSTRUCTURE ON s3ORDERMISSING.PARTID = s3STOCKSTRUCTURE.sSTOCKID) "
                sSQL &= " LEFT JOIN s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID) "
                sSQL &= " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, cCOLOR,  s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID ORDER BY s3COLOURS.SYSID, s3STOCKSTRUCTURE.sX DESC , "
                sSQL &= " s3STOCKSTRUCTURE.sY DESC , s3STOCKSTRUCTURE.sZ DESC; "

                Rec.Open(sSQL, myDad.myConnection)
                Dim da As System.Data.OleDb.OleDbDataAdapter
                da = New System.Data.OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
                Dim dt As New System.Data.DataTable("missing")
                ' The tick column is added before Fill, so it comes first and every loaded row
                ' starts unticked.
                Dim dc As New DataColumn("CHECK")
                dc.DataType = GetType(System.Boolean)
                dc.DefaultValue = False
                dt.Columns.Add(dc)
                da.Fill(dt)
                GCmissing.DataSource = dt
                GVmissing.Columns("COLORID").Visible = False
                GVmissing.Columns("cCOL").Visible = False
                GVmissing.Columns("PARTID").Visible = False
                GVmissing.Columns("MATID").Visible = False
                GVmissing.Columns("CHECK").Width = 15
                Rec.Close()


            Catch ex As Exception

            End Try
            RefreshCount()
            loadin = False
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebinds the customer orders grid from ReturnSQL2 for the same end date, then hands on to the
    ''' material list whether or not this load ran.
    ''' </summary>
    Private Sub RefreshCustList()
        Cursor.Current = Cursors.WaitCursor
        If loadin = False Then
            loadin = True
            Try
            ' Clearing the columns and binding an empty table first drops the previous layout, so
            ' the grid builds its columns from the new table.
            GVorders.Columns.Clear()
            Dim dt As New System.Data.DataTable("Clear")
            GCorders.DataSource = dt


            Dim endDate2 As String = ""

            endDate2 = Format(MyDate.AddDays((ReturnWeeks() + 1) * 7), "MM/dd/yyyy").ToString


            Dim sSQL As String = ""
            sSQL = ReturnSQL2(endDate2)
            Dim da As System.Data.OleDb.OleDbDataAdapter
            da = New System.Data.OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
            Dim dt2 As New System.Data.DataTable("Customer Orders")

                da.Fill(dt2)
                GCorders.DataSource = dt2
                GVorders.Columns("CARCCODE").Visible = False
                GVorders.Columns("cCOL").Visible = False
                GVorders.Columns("Customer Name").Width = 100
                GVorders.Columns("Colour").Width = 100
            Catch ex As Exception

            End Try

            loadin = False
        End If


        RefreshMATList2()

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Builds two views of BOM parts that pass the PRODUCT stock type filter. The material list
    ''' sums parts per colour and material type. The batch list sums parts per order and colour for
    ''' each order that has such parts. It then hands on to the missing list.
    ''' </summary>
    Private Sub RefreshMATList2()
        If loadin = False Then
            loadin = True
            Try

            Dim sSQL As String = ""
            sSQL = ""
            sSQL &= " SELECT s3COLOURS.cNAME AS 'Colour', SUM(s3ORDERBOM.QTY) AS 'Parts', s3MATERIALTYPE.sDESCRIPTION AS 'Material Type',  s3COLOURS.cCOLOR AS cCOL "
            sSQL &= "   "
            sSQL &= " FROM     s3STOCKDESCRIPTION INNER JOIN"
            sSQL &= "              s3STOCKSTRUCTURE ON s3STOCKDESCRIPTION.sSTOCKID = s3STOCKSTRUCTURE.sSTOCKID INNER JOIN"
            sSQL &= "              s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID LEFT OUTER JOIN"
            sSQL &= "              s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID RIGHT OUTER JOIN"
            sSQL &= "              s3ORDERBOM LEFT OUTER JOIN"
            sSQL &= "              s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID ON s3STOCKSTRUCTURE.sSTOCKID = s3ORDERBOM.PARTID"
            ' SQLtypes supplies the stock type condition. The same condition is reused below, so
            ' both grids cover the same set of parts.
            sSQL &= " Where " & SQLtypes("PRODUCT", False)
            sSQL &= " GROUP BY s3MATERIALTYPE.sDESCRIPTION, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKTYPES.sTYPECODE, s3STOCKTYPES.sTYPEDESC"
            sSQL &= " ORDER BY 'Parts' DESC, 'Colour', 'Material Type'"

            Dim da As System.Data.OleDb.OleDbDataAdapter
            da = New System.Data.OleDb.OleDbDataAdapter(sSQL, myDad.myOleConnection)
            Dim dt2 As New System.Data.DataTable("matords")
            da.Fill(dt2)
            GCmatList.DataSource = dt2
            GVmatList.Columns("cCOL").Visible = False

            Dim cti As Integer = 0
            Dim cOrdersv As String = " "
            ' Collects the distinct orders holding matching parts, to use as an OR filter on
            ' s3ORDERBOM.
            Dim Romsql As String = " SELECT  "
            Romsql &= " distinct "
            Romsql &= "      s3ORDERBOM.ORDERID"
            Romsql &= " FROM         s3STOCKDESCRIPTION INNER JOIN"
            Romsql &= "        s3STOCKSTRUCTURE ON s3STOCKDESCRIPTION.sSTOCKID = s3STOCKSTRUCTURE.sSTOCKID INNER JOIN"
            Romsql &= "       s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID LEFT OUTER JOIN"
            Romsql &= "       s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID RIGHT OUTER JOIN"
            Romsql &= "       s3ORDERBOM LEFT OUTER JOIN"
            Romsql &= "      s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID ON s3STOCKSTRUCTURE.sSTOCKID = s3ORDERBOM.PARTID"
            Romsql &= "  Where " & SQLtypes("PRODUCT", False)
            Dim Rec As New ADODB.Recordset
            Try
                Rec.ActiveConnection = myDad.myConnection
                Rec.Open(Romsql, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)

                Rec.MoveFirst()

                Do While (Not Rec.EOF)

                    ' Single quotes in order ids are doubled, so an id with a quote still ends as
                    ' a valid SQL string.
                    cOrdersv &= " ORDERID = '" & Rec.Fields("ORDERID").Value.ToString.Replace("'", "''") & "' "
                    cOrdersv &= " OR "
                    Rec.MoveNext()
                Loop
                Rec.Close()
                ' Each order adds " OR " after it. Cutting the last three characters removes the
                ' trailing OR. For example, one order A gives " ORDERID = 'A'  OR ", which becomes
                ' " ORDERID = 'A'  ".
                cOrdersv = cOrdersv.Remove(cOrdersv.Length - 3, 3)
            Catch ex As Exception
                ' No matching orders, or a failed query, makes this filter match no row. In
                ' that case the batch list shows no orders.
                If (Rec.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then Rec.Close()
                cOrdersv = " 1=0 "
            End Try

            Dim sSQLo As String = ""

            ' Colour name and colour code come from subqueries on COLORID. Rows are grouped per
            ' order and colour, then sorted by colour and by part count, largest first.
            sSQLo = "SELECT ORDERID as 'Order No',(SELECT cNAME from s3COLOURS where SYSID=COlORID) as 'Colour',(SELECT cCOLOR from s3COLOURS where SYSID=COlORID) as cCOL,SUM(QTY) as 'Parts' from s3ORDERBOM "
            sSQLo &= " where  " & cOrdersv
            sSQLo &= " GROUP BY ORDERID,COLORID ORDER By COLORID,PARTS DESC "

            Dim da2 As System.Data.OleDb.OleDbDataAdapter
            da2 = New System.Data.OleDb.OleDbDataAdapter(sSQLo, myDad.myOleConnection)
            Dim dt2x As New System.Data.DataTable("matords2")
            ' As in the missing list, the tick column is added before Fill, so it comes first and
            ' starts False on every row.
            Dim dc As New DataColumn("CHECK")
            dc.DataType = GetType(System.Boolean)
            dc.DefaultValue = False
            dt2x.Columns.Add(dc)
            da2.Fill(dt2x)
            GCbatchOrders.DataSource = dt2x

            GVbatchOrders.Columns("cCOL").Visible = False
            GVbatchOrders.Columns("CHECK").Width = 15
            Finally
            ' Clears the flag even when a step above throws, so later loads are not blocked.
            loadin = False
            End Try
        End If
        ' Runs after loadin is cleared, so the missing list reloads in the same pass.
        RefreshMissingList()
    End Sub
End Class
