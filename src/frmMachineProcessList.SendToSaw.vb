Imports ADODB

Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the cut-list query as one SQL string. bAll and globGroupdispType choose among four
    ''' variants, and the empty string is returned when globGroupdispType is neither "Colour" nor
    ''' "Range". sDATES goes inside quotes as a date literal, while sTYPE and sORDTYPE go in
    ''' unquoted, so they must be numeric text. sCOLORS and sMaterial are pasted into the HAVING
    ''' clause as whole boolean expressions, so they may refer only to grouped columns.
    ''' </summary>
    Private Function ReturnSQLold(ByVal sDATES As String, ByVal sCOLORS As String, ByVal sMaterial As String, ByVal sTYPE As String, ByVal sORDTYPE As String, ByVal bAll As Boolean) As String
        'Bury this in a function to right it like a book
        'sql statement is for pulling
        Dim sql As String = ""
        ' With bAll False, each row keeps its own colour and is filtered on both order-type levels
        ' and on sCOLORS. With bAll True, colour becomes the constant -1 'MIXED COLOURS', the
        ' sLEVEL3 and sCOLORS filters are dropped, and only sMaterial remains in HAVING.
        If bAll = False Then


            ' Grouping on colour, part, the part's X/Y/Z sizes and material makes QTY the total of
            ' that part in that colour across all qualifying orders. For example, BOM rows of 2
            ' and 3 of one part in one colour from two orders give a single row with QTY 5.
            If globGroupdispType = "Colour" Then

                sql = ""
                sql = sql & " SELECT     s3COLOURS.SYSID AS COLORID, s3COLOURS.cNAME AS 'Colour', s3COLOURS.cCOLOR AS 'cCOL', s3STOCKDESCRIPTION.sOURCODE AS 'Part', "
                sql = sql & " s3MATERIALTYPE.sDESCRIPTION AS 'Material', SUM(s3ORDERBOM.QTY) AS 'QTY', s3STOCKDESCRIPTION.sSTOCKID AS PARTID, s3STOCKSTRUCTURE.sX AS 'X', "
                sql = sql & " s3STOCKSTRUCTURE.sY AS 'Y', s3STOCKSTRUCTURE.sZ AS 'Z', s3MATERIALTYPE.SYSID AS MATID"
                sql = sql & " FROM         s3ORDERBOM LEFT OUTER JOIN "
                sql = sql & " s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sql = sql & " s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                ' The joins up to here are outer, but the INNER JOIN to s3ORDERINFO drops any BOM
                ' row whose order has no s3ORDERINFO row. Because the WHERE also tests s3ORDERTYPE
                ' columns, a BOM row with no matching order type compares against NULL and is
                ' filtered out too.
                sql = sql & " s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sql = sql & " s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID "

                ' Keeps orders whose sACTDATE is before sDATES, whose progress is at least
                ' cnstAMENDOVER (50) and whose status is cnstLIVEORDER (1). sLEVEL1 must equal
                ' sTYPE and sLEVEL3 must equal sORDTYPE.
                sql = sql & " WHERE (((s3ORDERINFO.sACTDATE)<'" & sDATES & "') AND (s3ORDERS.ORDPROGRESS>=" & s3GBCode.cnstAMENDOVER & ") AND (s3ORDERS.ORDSTATUS=" & s3GBCode.cnstLIVEORDER & ") " & _
                     " AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ") AND (s3ORDERTYPE.sLEVEL3=" & sORDTYPE & ")) "

                sql = sql & " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sql = sql & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID " & _
                            " "
                sql = sql & " " & _
                            " "
                ' The caller's colour and material conditions are applied after grouping, joined
                ' by AND inside one pair of brackets.
                sql = sql & " HAVING "
                sql = sql & " "
                sql = sql & "(" & sCOLORS & " AND "
                sql = sql & sMaterial & ")"
                sql = sql & " ORDER BY COLORID, 'X' DESC, 'Y' DESC, 'Z' DESC "

            ElseIf globGroupdispType = "Range" Then

                sql = ""
                ' Same as the Colour query plus the order's range id and range name. Both are
                ' grouped on, so one part in one colour gives a separate row for each range.
                sql = sql & " SELECT  s3COLOURS.SYSID AS COLORID, s3COLOURS.cNAME AS 'Colour', s3COLOURS.cCOLOR AS 'cCOL', s3STOCKDESCRIPTION.sOURCODE AS 'Part', "
                sql = sql & " s3MATERIALTYPE.sDESCRIPTION AS 'Material', SUM(s3ORDERBOM.QTY) AS 'QTY', s3STOCKDESCRIPTION.sSTOCKID AS PARTID, s3STOCKSTRUCTURE.sX AS 'X', "
                sql = sql & " s3STOCKSTRUCTURE.sY AS 'Y', s3STOCKSTRUCTURE.sZ AS 'Z', s3MATERIALTYPE.SYSID AS MATID, s3ORDERDETAIL.sRANGE, s3RANGES.rRANGENAME as [Range]"
                sql = sql & " FROM         s3ORDERBOM LEFT OUTER JOIN "
                sql = sql & " s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sql = sql & " s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                ' These INNER JOINs to s3ORDERDETAIL and s3RANGES leave out orders that have no
                ' detail row, or whose sRANGE has no s3RANGES row.
                sql = sql & " s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID INNER JOIN "
                sql = sql & " s3ORDERDETAIL ON s3ORDERINFO.sORDERID = s3ORDERDETAIL.sORDERID INNER JOIN "
                sql = sql & " s3RANGES ON s3ORDERDETAIL.sRANGE = s3RANGES.SYSID "

                sql = sql & " WHERE (((s3ORDERINFO.sACTDATE)<'" & sDATES & "') AND (s3ORDERS.ORDPROGRESS>=" & s3GBCode.cnstAMENDOVER & ") AND (s3ORDERS.ORDSTATUS=" & s3GBCode.cnstLIVEORDER & ") " & _
                " AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ") AND (s3ORDERTYPE.sLEVEL3=" & sORDTYPE & ")) "

                sql = sql & " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sql = sql & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID, s3ORDERDETAIL.sRANGE, "
                sql = sql & " s3RANGES.rRANGENAME "
                sql = sql & " HAVING "
                sql = sql & " "
                sql = sql & "(" & sCOLORS & " AND "
                sql = sql & sMaterial & ")"
                sql = sql & " ORDER BY COLORID, 'X' DESC, 'Y' DESC, 'Z' DESC "

            End If
        Else
            If globGroupdispType = "Colour" Then

                sql = ""
                sql = sql & " SELECT "
                ' Colour is replaced by the constant -1 and the text MIXED COLOURS, and the GROUP
                ' BY omits the colour columns, so the quantities of one part are summed over every
                ' colour.
                sql = sql & " -1 AS COLORID, "
                sql = sql & " 'MIXED COLOURS' AS 'Colour', s3STOCKDESCRIPTION.sOURCODE AS 'Part', "
                sql = sql & " s3MATERIALTYPE.sDESCRIPTION AS 'Material', SUM(s3ORDERBOM.QTY) AS 'QTY', s3STOCKDESCRIPTION.sSTOCKID AS PARTID, s3STOCKSTRUCTURE.sX AS 'X', "
                sql = sql & " s3STOCKSTRUCTURE.sY AS 'Y', s3STOCKSTRUCTURE.sZ AS 'Z', s3MATERIALTYPE.SYSID AS MATID "
                sql = sql & " FROM         s3ORDERBOM LEFT OUTER JOIN "
                sql = sql & " s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sql = sql & " s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sql = sql & " s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID  "

                ' There is no sLEVEL3 condition here, so orders of every level-3 type are counted;
                ' sORDTYPE is not used in this branch.
                sql = sql & " WHERE (((s3ORDERINFO.sACTDATE)<'" & sDATES & "') AND (s3ORDERS.ORDPROGRESS>=" & s3GBCode.cnstAMENDOVER & ") AND (s3ORDERS.ORDSTATUS=" & s3GBCode.cnstLIVEORDER & ") " & _
                    " AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ")) "

                sql = sql & " GROUP BY s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sql = sql & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID"
                sql = sql & " HAVING "
                sql = sql & " "
                ' Only the material condition is applied; sCOLORS is not used when bAll is True.
                sql = sql & "( "
                sql = sql & sMaterial & ")"
                sql = sql & " ORDER BY COLORID, 'X' DESC, 'Y' DESC, 'Z' DESC "
            ElseIf globGroupdispType = "Range" Then
                sql = ""

                sql = sql & " SELECT "
                sql = sql & " -1 AS COLORID, "
                sql = sql & " 'MIXED COLOURS' AS 'Colour', s3STOCKDESCRIPTION.sOURCODE AS 'Part', "

                sql = sql & " s3MATERIALTYPE.sDESCRIPTION AS 'Material', SUM(s3ORDERBOM.QTY) AS 'QTY', s3STOCKDESCRIPTION.sSTOCKID AS PARTID, s3STOCKSTRUCTURE.sX AS 'X', "
                sql = sql & " s3STOCKSTRUCTURE.sY AS 'Y', s3STOCKSTRUCTURE.sZ AS 'Z', s3MATERIALTYPE.SYSID AS MATID, s3ORDERDETAIL.sRANGE, s3RANGES.rRANGENAME as [Range]"

                sql = sql & " FROM         s3ORDERBOM LEFT OUTER JOIN "
                sql = sql & " s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sql = sql & " s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sql = sql & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sql = sql & " s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sql = sql & " s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID INNER JOIN "
                sql = sql & " s3ORDERDETAIL ON s3ORDERINFO.sORDERID = s3ORDERDETAIL.sORDERID INNER JOIN "
                sql = sql & " s3RANGES ON s3ORDERDETAIL.sRANGE = s3RANGES.SYSID "

                sql = sql & " WHERE (((s3ORDERINFO.sACTDATE)<'" & sDATES & "') AND (s3ORDERS.ORDPROGRESS>=" & s3GBCode.cnstAMENDOVER & ") AND (s3ORDERS.ORDSTATUS=" & s3GBCode.cnstLIVEORDER & ") " & _
                    " AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ")) "

                ' Unlike the Colour variant with bAll, this GROUP BY still lists the colour
                ' columns. A part therefore yields one row per colour and range, each labelled -1
                ' and MIXED COLOURS.
                sql = sql & " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sql = sql & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID, s3ORDERDETAIL.sRANGE, "
                sql = sql & " s3RANGES.rRANGENAME "

                sql = sql & " HAVING "
                sql = sql & " "
                sql = sql & "( "
                sql = sql & sMaterial & ")"
                sql = sql & " ORDER BY COLORID, 'X' DESC, 'Y' DESC, 'Z' DESC "
            End If
        End If
        Return sql
    End Function

    ''' <summary>
    ''' Refreshes the cut list when any of the six cbi check boxes changes. While loadin is True the
    ''' change is ignored, so controls set under that flag do not each trigger a refresh.
    ''' </summary>
    Private Sub cbI1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbi1.CheckedChanged, cbi2.CheckedChanged, _
    cbi3.CheckedChanged, cbi4.CheckedChanged, cbi6.CheckedChanged, cbi5.CheckedChanged
        If loadin = False Then
            RefreshCutList()
        End If
    End Sub

    ''' <summary>
    ''' Same loadin guard as the check boxes, applied to the weeks and type selections.
    ''' </summary>
    Private Sub cbWeeks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbweeks.SelectedIndexChanged, cbtype.SelectedIndexChanged
        If loadin = False Then
            RefreshCutList()
        End If
    End Sub

    Private Sub cbKBB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkbb.SelectedIndexChanged
        ' Only copies the index to cbkbb2. The refresh then comes from cbkbb2's own handler rather
        ' than from here, which keeps the two lists in step.
        cbkbb2.SelectedIndex = cbkbb.SelectedIndex
    End Sub

    Private Sub cbKBB2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkbb2.SelectedIndexChanged
        If loadin = False Then
            RefreshCutList()
        End If
    End Sub

    ''' <summary>
    ''' Runs on tbweek's Click, whatever its name says. GetThisWeek is called before the two
    ''' refreshes.
    ''' </summary>
    Private Sub tbWeek_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbweek.Click
        If loadin = False Then
            GetThisWeek()
            RefreshList()
            RefreshCutList()
        End If
    End Sub

    ''' <summary>
    ''' Sends the cut list to the saw whose id is in hiddenSawToSendList. If the saw has no current
    ''' downtime, each grid row is inserted into s3SAWLIST. For each row that went in, the
    ''' qualifying orders are recorded in s3ORDERBATCH under one new batch number and their matching
    ''' s3ORDERBOM rows are deleted. Both lists are then reloaded, and the button stays disabled
    ''' until the Finally block re-enables it.
    ''' </summary>
    Private Sub tbSendToSaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbsendtosaw.Click
        'takes the value from the sqawToSend dropdown and adds the values from the selected order to saw list
        tbsendtosaw.Enabled = False

        Cursor.Current = Cursors.WaitCursor

        Dim batchseed As Long
        ' One batch number covers the whole send. Every s3SAWLIST row below stores it in BATCHNO
        ' and every s3ORDERBATCH row stores it too, which ties the saw entries to the batched
        ' orders.
        batchseed = s3GBCode.GetNewBatchSeed(myDad)

        Dim seq As Long
        ' Drawn from the same NEXTBATCH counter, so it is the number after batchseed when no other
        ' call intervenes (e.g. 500 and 501); it is written to BATCHSEQ. Both numbers are used up
        ' even if the saw turns out to be down.
        seq = s3GBCode.GetNewBatchSeed(myDad)

        Dim a, t As String
        Dim s As String

        Dim i As Long
        Dim toBoardCAD As String

        Dim rs As Recordset

        Dim CMD As New OleDb.OleDbCommand
        Dim CMD2 As New OleDb.OleDbCommand

        ' CMD runs every statement below on the main form's shared OleDb connection, which must
        ' already be open for ExecuteScalar to work.
        CMD.Connection = myDad.myOleConnection
        CMD2.Connection = myDad.myOleConnection

        Dim sql As String

        sql = ""
        Try
            sql = "Select s3sawlist.sysid , nexstage as [Next], part as [part id] from "

            sql = sql & "s3sawlist"

        Catch ex As Exception

        End Try


        'this is to check if the saw is oparational with no downtimes entered.
        sql = ""
        rs = New Recordset

        ' Looks for a DOWN downtime row for the chosen saw whose start is before now and whose end
        ' is after now; any hit means the saw is down at this moment. The machine-groups join also
        ' requires the saw to belong to a group.
        sql = sql & " SELECT  TOP 1 sSYSMACHINES, sMNAME , sSTARTDATE , sENDDATE , sREASON ,sTYPE  FROM"
        sql = sql & " agMACHINES "
        sql = sql & " INNER JOIN  agMACHINEGROUPS ON agMACHINES.sGROUPID = agMACHINEGROUPS.sSYSMACHINEGROUPS"
        sql = sql & " INNER JOIN  agMACHINEDOWNTIME ON agMACHINES.sSYSMACHINES = agMACHINEDOWNTIME.sMACHINEID"


        sql = sql & " WHERE ('" & Format(Now(), "MM/dd/yyyy HH:mm:ss") & "' > sSTARTDATE) AND  ('" & Format(Now(), "MM/dd/yyyy HH:mm:ss") & "' < sENDDATE ) AND (sTYPE = 'DOWN') AND (sSYSMACHINES = '" & hiddenSawToSendList.Text.ToString & "')"
        ' A keyset cursor is used because ADO reports RecordCount for it. A forward-only cursor
        ' gives -1, and the zero test below would then never pass.
        rs.Open(sql, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
        ' Holds the grid row indexes whose saw-list insert threw. The second loop skips them, so
        ' orders are not batched and BOM rows are not deleted for parts that never reached the saw
        ' list.
        Dim failedRows As New System.Collections.Generic.List(Of Long)
        ' The Finally closes the recordset, restores the cursor and re-enables the button whether
        ' the send completes or throws.
        Try


        ' No downtime row was found, so the saw is available and the rows are sent.
        If rs.RecordCount = 0 Then
            ' Every row index from 0 to RowCount - 1 is sent, not just the selected rows.
            For i = 0 To GVcutlist.RowCount - 1 'to do all the selected rows
                'add the selected items to the saw list.
                If cbtype.Text = "Service" Then
                    ' Written to the MISSING column. Only a cbtype text equal to "Service" gives
                    ' TRUE; any other type gives FALSE.
                    toBoardCAD = "TRUE"


                Else
                    toBoardCAD = "FALSE"

                End If

                If globGroupdispType = "Colour" Then

                    ' Values follow the column list: new SYSID, saw, the row's COLORID, PARTID,
                    ' MATID and QTY, CUTSTATUS 1, date, time, user, batch, seq and the MISSING
                    ' flag. For example, a row with COLORID 4, PARTID 120, MATID 2 and QTY 6 gives
                    ' (seed, saw, 4, 120, 2, 6, 1, 'date', 'time', user, batchseed, seq, 'FALSE').
                    a = "INSERT INTO s3SAWLIST (SYSID,SAW,COLOUR,PART,MATERIAL,QTY,CUTSTATUS,DATEADDED,TIMEADDED,USERADDED,BATCHNO,BATCHSEQ,MISSING) VALUES"
                    ' Each row takes its own key from s3SEEDS, which is incremented before it is
                    ' read; a key is used up even when the insert then fails.
                    a = a & "(" & s3GBCode.GetNewSeed(myDad).ToString
                    a = a & "," & hiddenSawToSendList.Text.ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "COLORID").ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "PARTID").ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "MATID").ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "QTY").ToString & ",1,'"
                    ' The date and time of adding are stored as two separate text values, with the
                    ' month first.
                    a = a & Format(Now(), "MM/dd/yyyy") & "','"
                    a = a & Format(Now(), "HH:mm:ss") & "',"
                    a = a & myDad.UserId.ToString & "," & batchseed.ToString & "," & seq.ToString & ",'" & toBoardCAD & "')"


                    CMD.CommandText = a

                    Try
                        ' ExecuteScalar is used only to run the INSERT; its return value is
                        ' ignored.
                        CMD.ExecuteScalar()

                    Catch ex As Exception
                        ' The index is recorded before the lookups, so the row is still skipped in
                        ' the second loop even if building the message fails.
                        failedRows.Add(i)
                        Try
                            ' The part code and colour name are looked up only for the message. A
                            ' lookup failure is swallowed and the message is then not shown.
                            t = s3GBCode.GetText("sOURCODE", "s3STOCKDESCRIPTION", "sSTOCKID=" & GVcutlist.GetRowCellValue(i, "PARTID").ToString, myDad)
                            s = s3GBCode.GetText("cNAME", "s3COLOURS", "SYSID=" & GVcutlist.GetRowCellValue(i, "COLORID").ToString, myDad)
                            ' The saw is named here by SawToSendDropDown's text, while the id
                            ' written to SAW comes from hiddenSawToSendList.
                            s3GBCode.cMsgBoxOK("Ok", "The part " & t & " in colour " & s & " was not sent to " & SawToSendDropDown.Text & " as there was an error.", "Error", False, False)
                        Catch ex0 As Exception

                        End Try

                    End Try
                ElseIf globGroupdispType = "Range" Then

                    ' Same insert as the Colour case, with RANGEID added.
                    a = "INSERT INTO s3SAWLIST (SYSID,SAW,COLOUR,PART,MATERIAL,QTY,CUTSTATUS,DATEADDED,TIMEADDED,USERADDED,BATCHNO,BATCHSEQ,MISSING, RANGEID) VALUES"
                    a = a & "(" & s3GBCode.GetNewSeed(myDad).ToString
                    a = a & "," & hiddenSawToSendList.Text.ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "COLORID").ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "PARTID").ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "MATID").ToString
                    a = a & "," & GVcutlist.GetRowCellValue(i, "QTY").ToString & ",1,'"
                    a = a & Format(Now(), "MM/dd/yyyy") & "','"
                    a = a & Format(Now(), "HH:mm:ss") & "',"
                    ' A null or empty sRANGE becomes 0 through FixNullInt and is written as quoted
                    ' text.
                    a = a & myDad.UserId.ToString & "," & batchseed.ToString & "," & seq.ToString & ",'" & toBoardCAD & "', '" & s3GBCode.FixNullInt(GVcutlist.GetRowCellValue(i, "sRANGE")).ToString & "')"


                    CMD.CommandText = a

                    Try
                        CMD.ExecuteScalar()

                    Catch ex As Exception
                        failedRows.Add(i)
                        Try
                            t = s3GBCode.GetText("sOURCODE", "s3STOCKDESCRIPTION", "sSTOCKID=" & GVcutlist.GetRowCellValue(i, "PARTID").ToString, myDad)
                            s = s3GBCode.GetText("cNAME", "s3COLOURS", "SYSID=" & GVcutlist.GetRowCellValue(i, "COLORID").ToString, myDad)
                            s3GBCode.cMsgBoxOK("Ok", "The part " & t & " in colour " & s & " was not sent to " & SawToSendDropDown.Text & " as there was an error.", "Error", False, False)
                        Catch ex0 As Exception

                        End Try

                    End Try

                End If



            Next
            ' Only the orders that the cut list was read from (due within the weeks pulled, live,
            ' of the chosen kind and, unless batching all, of the chosen type) are batched and
            ' lose their parts.
            Dim sOrders As String = " AND ORDERID IN (SELECT s3ORDERS.SYSID FROM s3ORDERS INNER JOIN s3ORDERINFO ON s3ORDERINFO.sORDERID = s3ORDERS.SYSID" & _
                " INNER JOIN s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID WHERE s3ORDERINFO.sACTDATE < '" & Format(MyDate.AddDays((ReturnWeeks() + 1) * 7), "MM/dd/yyyy") & "'" & _
                " AND s3ORDERS.ORDPROGRESS >= " & cnstAMENDOVER & " AND s3ORDERS.ORDSTATUS = " & cnstLIVEORDER & " AND s3ORDERTYPE.sLEVEL1 = " & getKBBType() & _
                If(cbbatchall.Checked, "", " AND s3ORDERTYPE.sLEVEL3 = " & If(UCase(cbtype.Text) = "SERVICE", cnstSERVICE, If(UCase(cbtype.Text) = "INTERNAL", cnstINTERNAL, cnstNORMAL))) & ")"
            ' The cutoff in sOrders is MyDate plus (ReturnWeeks() + 1) * 7 days; for example, a
            ' ReturnWeeks() of 2 puts it 21 days after MyDate. The level-3 type maps Service to
            ' cnstSERVICE (2), Internal to cnstINTERNAL (3) and anything else to cnstNORMAL (1).
            For i = 0 To GVcutlist.RowCount - 1 'to do all the selected rows
                ' Rows that failed to reach the saw list keep their BOM rows and get no batch
                ' entry.
                If failedRows.Contains(i) Then Continue For

                'adjust the quantities in the order bom removing the value sent this needs to go to the FIRST stage or more improvement needed.
                'first get the right colorid then work out if you can remove the quantity or need to remove the row
                Dim colorid, origColor As String


                'process is now:
                'add to sawlist
                'add thease colors to the s3Orderbatch with its own batch.
                'when complete remove actual parts from orderbom. seems like hacky way of doing it but the OrderBom vs sawlist is pretty clunky anyway


                colorid = GVcutlist.GetRowCellValue(i, "COLORID").ToString
                origColor = GVcutlist.GetRowCellValue(i, "COLORID").ToString



                'put groupid in
                If cbbatchall.Checked = True Then
                    colorid = "-1"
                End If
                'first insert into batches.
                a = "INSERT INTO s3ORDERBATCH SELECT DISTINCT ORDERID," & batchseed.ToString & "," & GVcutlist.GetRowCellValue(i, "QTY").ToString & ",0 FROM s3ORDERBOM WHERE " & If(cbbatchall.Checked, "", "COLORID=" & colorid & " AND ") & "PARTID=" & GVcutlist.GetRowCellValue(i, "PARTID").ToString & sOrders


                ' The INSERT has no column list, so its four values (order id, batchseed, the grid
                ' row's QTY and 0) fill s3ORDERBATCH's columns in table order. DISTINCT gives one
                ' row per qualifying order holding this part (in this colour, unless batching
                ' all), and each such order gets the row's summed QTY.
                CMD.CommandText = a
                Try
                    CMD.ExecuteScalar()
                Catch ex As Exception
                    ' A failure here only shows a message; the loop still goes on to delete the
                    ' BOM rows for this grid row.
                    s3GBCode.cMsgBoxOK("Ok", "Error Inserting ORDER BATCH data.", "Error", False, False)
                End Try


                sql = ""




                sql = sql & " SELECT s3SAWLIST.SYSID , NEXTSTAGE, PART, SAW FROM "
                sql = sql & " s3SAWLIST "
                sql += " INNER JOIN agMACHINES ON s3SAWLIST.SAW = agMACHINES.sSYSMACHINES "
                sql += " INNER JOIN agMACHINEGROUPS ON agMACHINES.sGROUPID = agMACHINEGROUPS.sSYSMACHINEGROUPS "
                sql += " INNER JOIN s3ROUTESTAGES ON agMACHINEGROUPS.sSYSMACHINEGROUPS = s3ROUTESTAGES.rGROUPID "
                sql += " INNER JOIN s3STOCKROUTING ON s3ROUTESTAGES.SYSID = sSTAGE "


                sql = sql & " WHERE ((PART = '" & GVcutlist.GetRowCellValue(i, "PARTID").ToString & "') AND"
                sql = sql & " ((SAW = '" & hiddenSawToSendList.Text.ToString & "') AND"
                sql = sql & " ((MATERIAL = '" & GVcutlist.GetRowCellValue(i, "MATID").ToString & "') AND"
                sql = sql & " ((BATCHNO = '" & batchseed.ToString & "') AND"
                sql = sql & " ((COLOUR = '" & GVcutlist.GetRowCellValue(i, "COLORID").ToString & "') AND"
                sql += " sROUTESTAGE = -1 "


                CMD.CommandText = sql

                ' The delete must follow the batch insert, because that INSERT ... SELECT finds
                ' its orders in these same s3ORDERBOM rows; deleting first would leave nothing to
                ' batch.
                If cbbatchall.Checked = False Then
                    ' Removes whole BOM rows of this part in this colour within the qualifying
                    ' orders, whatever their quantities.
                    a = "DELETE FROM s3ORDERBOM WHERE COLORID=" & colorid & " AND PARTID=" & GVcutlist.GetRowCellValue(i, "PARTID").ToString & sOrders
                    CMD.CommandText = a
                    Try
                        CMD.ExecuteScalar()
                    Catch ex As Exception
                        s3GBCode.cMsgBoxOK("Ok", "Error Removing ORDER BOM data.", "Error", False, False)

                    End Try
                Else
                    ' Batching all removes the part in every colour from the qualifying orders,
                    ' matching the grid's -1 mixed-colour row.
                    a = "DELETE FROM s3ORDERBOM WHERE PARTID=" & GVcutlist.GetRowCellValue(i, "PARTID").ToString & sOrders
                    CMD.CommandText = a
                    Try
                        CMD.ExecuteScalar()
                    Catch ex As Exception
                        s3GBCode.cMsgBoxOK("Ok", "Error Removing ORDER BOM data.", "Error", False, False)

                    End Try
                End If

            Next
        Else
            ' Nothing is written when the saw is down, though the two batch numbers above have
            ' already been used.
            s3GBCode.cMsgBoxOK("Ok", "The machine is not active in the desired time frame, please send to another", "Machine Downtime", False, False)
        End If
        Finally
            rs.Close()
            Cursor.Current = Cursors.Default
            tbsendtosaw.Enabled = True
        End Try
        ' Runs after the Finally, so both lists reload once the BOM deletions are done. If an
        ' exception escaped the Try, these refreshes are skipped.
        RefreshList()


        RefreshCutList()


    End Sub

End Class
