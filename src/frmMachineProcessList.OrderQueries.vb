' Builds the SQL text behind the machine process list and fills the order-type lists on the form.
' ReturnSQL2 gives one row per order and carcass colour, and its per-product quantity columns come
' from GetOrderProductTotSQL. That helper reads which product types belong to the machines in
' group GlobGroupNumber, so it queries the database every time ReturnSQL2 runs. ReturnSQL only
' assembles text, giving part-level quantities from s3ORDERBOM in a shape chosen by
' globGroupdispType and bAll. GetKBBtypes fills cbkbb and cbkbb2 as parallel lists, and everything
' here goes through myDad.myConnection.
Imports ADODB
Imports DevExpress.XtraEditors

Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns order-level SQL for orders whose actual date is earlier than sDATES, with one
    ''' quantity column for each product type of the current machine group.
    ''' </summary>
    Private Function ReturnSQL2(ByVal sDATES As String) As String

        Dim sSQL As String

        ' TYPE is the level-1 order type description from a correlated subquery. It shows 'ERROR'
        ' when the order has no s3ORDERTYPE row or the level-1 id matches nothing.
        sSQL = "SELECT s3CUSTOMER.NAME AS [Customer Name], s3ORDERS.CUSTID AS [Customer No], s3ORDERS.SYSID AS [Order No], s3ORDERDETAIL_1.sCARCASS AS CARCCODE, s3COLOURS.cNAME AS Colour, s3COLOURS.cCOLOR AS cCOL,  s3ORDERS.LEGACYNO AS [Legacy Order No], " & _
        "s3ORDERINFO.sACTDATE AS [Delivery Date], ISNULL ((SELECT lDESC FROM s3ORDERTYPELEVEL1 WHERE  (SYSID = s3ORDERTYPE.sLEVEL1)), 'ERROR') AS TYPE "

        ' GetOrderProductTotSQL returns either an empty string or text that starts with a comma,
        ' so it can follow the TYPE column directly. With no product types the SELECT simply ends
        ' at TYPE.
        sSQL = sSQL & GetOrderProductTotSQL() & _
            "FROM s3ORDERDETAIL AS s3ORDERDETAIL_1 INNER JOIN " & _
            "s3STOCKDESCRIPTION AS s3STOCKDESCRIPTION_1 ON s3ORDERDETAIL_1.sITEM = s3STOCKDESCRIPTION_1.sSTOCKID RIGHT OUTER JOIN " & _
            "s3ORDERS ON s3ORDERDETAIL_1.sORDERID = s3ORDERS.SYSID LEFT OUTER JOIN " & _
            "s3CUSTOMER ON s3ORDERS.CUSTID = s3CUSTOMER.SYSID LEFT OUTER JOIN " & _
            "s3STOCKTYPES AS s3STOCKTYPES_1 ON s3STOCKDESCRIPTION_1.sSTOCKTYPE = s3STOCKTYPES_1.SYSID INNER JOIN " & _
            "s3ORDERINFO ON s3ORDERINFO.sORDERID = s3ORDERS.SYSID INNER JOIN " & _
            "s3COLOURS ON s3ORDERDETAIL_1.sCARCASS = s3COLOURS.SYSID " & _
            "LEFT OUTER JOIN s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID" & _
            " LEFT OUTER JOIN s3ORDERTYPELEVEL3 ON s3ORDERTYPE.sLEVEL3 = s3ORDERTYPELEVEL3.SYSID    WHERE"


        ' The text appended next starts with "AND" and has no leading space, so whatever SQLtypes
        ' returns must be a complete condition ending in a space.
        sSQL = sSQL & SQLtypes("PRODUCT", True)

        ' The level-3 order type is matched by its description taken from cbtype.Text, not by id.
        ' These filters test columns from s3STOCKDESCRIPTION_1 and s3ORDERTYPELEVEL3, so an order
        ' with no matching detail line or level-3 row drops out even though those tables are
        ' outer-joined.
        sSQL = sSQL & "AND (s3ORDERINFO.sACTDATE < '" & Replace(sDATES, "'", "''") & "') AND ISNULL(s3ORDERS.ORDCUT,'False') ='False' " & _
        " AND  (s3ORDERS.ORDSTATUS = " & cnstLIVEORDER & ") AND (s3ORDERS.ORDPROGRESS >= " & cnstAMENDOVER & ")" & _
        " AND (s3ORDERTYPELEVEL3.lDESC = '" & Replace(cbtype.Text, "'", "''") & "') AND (s3STOCKDESCRIPTION_1.sMADEIN = 'True') " & _
        "GROUP BY s3ORDERS.SYSID, s3CUSTOMER.NAME, s3ORDERS.CUSTID, s3ORDERDETAIL_1.sCARCASS, s3ORDERS.ORDCUT, s3COLOURS.cNAME, cCOLOR ,  s3COLOURS.SYSID,s3ORDERS.LEGACYNO,s3ORDERINFO.sACTDATE,s3ORDERTYPE.sLEVEL1 "

        ReturnSQL2 = sSQL

    End Function

    ''' <summary>
    ''' Builds a list of SELECT columns, one per distinct product type assigned to any machine in
    ''' group GlobGroupNumber. Each column sums that type's order-detail quantity for the current
    ''' order. The subqueries refer to s3ORDERS.SYSID, so the result is only valid inside a query
    ''' that has s3ORDERS in its FROM and groups by s3ORDERS.SYSID, as ReturnSQL2 does.
    ''' </summary>
    Private Function GetOrderProductTotSQL() As String
        Dim sSQL As String
        Dim rs As Recordset

        sSQL = ""

        rs = New Recordset

        'sql statement to open the parts where they are part of the group 
        sSQL = "SELECT DISTINCT agMACHINEPRODUCTTYPES.sPRODUCTID AS Type, s3STOCKTYPES.sTYPEDESC "
        sSQL = sSQL & "FROM agMACHINEPRODUCTTYPES INNER JOIN "
        sSQL = sSQL & "agMACHINES ON agMACHINEPRODUCTTYPES.sMACHINEID = agMACHINES.sSYSMACHINES INNER JOIN "
        sSQL = sSQL & "agMACHINEGROUPS ON agMACHINES.sGROUPID = agMACHINEGROUPS.sSYSMACHINEGROUPS INNER JOIN "
        sSQL = sSQL & "s3STOCKTYPES ON agMACHINEPRODUCTTYPES.sPRODUCTID = s3STOCKTYPES.sTYPECODE "

        'and where the groupname = groupnumber
        sSQL = sSQL & "WHERE agMACHINEGROUPS.sSYSMACHINEGROUPS = " & GlobGroupNumber

        sSQL = sSQL & " ORDER BY Type"

        ' A keyset cursor is opened so that RecordCount below returns a real count instead of -1.
        rs.Open(sSQL, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
        sSQL = ""


        ' With no rows the loop is skipped and the empty string is returned, so ReturnSQL2 adds no
        ' product columns.
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Do While Not rs.EOF
                sSQL = sSQL & ",ISNULL "
                sSQL = sSQL & "((SELECT SUM(s3ORDERDETAIL.sQTY) AS Tot "
                sSQL = sSQL & "FROM s3ORDERDETAIL INNER JOIN "
                sSQL = sSQL & "s3STOCKDESCRIPTION ON s3ORDERDETAIL.sITEM = s3STOCKDESCRIPTION.sSTOCKID INNER JOIN "
                sSQL = sSQL & "s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID "

                ' This is a worked example. A type with code A and description Base produces
                ' ",ISNULL ((SELECT SUM...WHERE (s3STOCKTYPES.sTYPECODE = 'A')...),0) AS [ Base]
                ' ". Each alias therefore starts with a space, and anything reading the columns by
                ' name must allow for it. Doubling ']' keeps descriptions containing brackets
                ' valid, exploded detail lines are left out, and an order with none of that type
                ' shows 0.
                sSQL = sSQL + "WHERE (s3STOCKTYPES.sTYPECODE = '" + Replace(rs.Fields("Type").Value.ToString, "'", "''") + "') AND (s3ORDERDETAIL.sORDERID = s3ORDERS.SYSID) AND (ISNULL(s3ORDERDETAIL.sEXPLODED,'False')='False') ),0) AS [ " + Replace(rs.Fields("sTYPEDESC").Value.ToString, "]", "]]") + "] "

                rs.MoveNext()
            Loop
        End If
        ' Close is not reached if Open or the loop throws, because this method has no error
        ' handling.
        rs.Close()

        GetOrderProductTotSQL = sSQL
    End Function

    ''' <summary>
    ''' Loads level-1 order types into two combos in matching order: cbkbb holds the descriptions
    ''' and cbkbb2 the ids. The same index in each list refers to the same s3ORDERTYPELEVEL1 row.
    ''' </summary>
    Private Sub GetKBBtypes()
        Dim sSQL As String
        Dim rs As Recordset
        sSQL = "SELECT * FROM s3ORDERTYPELEVEL1 order by sysid"

        'open recordset
        'set connection to s3ORDERTYPELEVEL1 table
        rs = New Recordset

        ' Both lists are cleared before the query, so if loading fails they stay empty rather than
        ' keeping stale entries.
        cbkbb.Properties.Items.Clear()
        cbkbb2.Properties.Items.Clear()
        Try
            rs.Open(sSQL, myDad.myConnection, CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified)

            ' On an empty table MoveFirst raises an ADO error. The Catch swallows it and both
            ' lists stay empty.
            rs.MoveFirst()
            While Not rs.EOF
                cbkbb.Properties.Items.Add(rs.Fields("lDESC").Value.ToString)

                cbkbb2.Properties.Items.Add(rs.Fields("SYSID").Value.ToString)
                rs.MoveNext()
            End While
        Catch ex As Exception

        End Try
        ' Close sits in its own Try because it throws when Open has already failed.
        Try
            rs.Close()
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Returns part-level BOM quantity SQL, or an empty string when globGroupdispType is neither
    ''' "Colour" nor "Range". sCOLORS and sMaterial are raw SQL conditions placed in HAVING, so they
    ''' may only refer to grouped columns. sTYPE and sORDTYPE are inserted without quotes and must
    ''' be numeric text.
    ''' </summary>
    Private Function ReturnSQL(ByVal sDATES As String, ByVal sCOLORS As String, ByVal sMaterial As String, ByVal sTYPE As String, ByVal sORDTYPE As String, ByVal bAll As Boolean) As String
        Dim sSQL As String

        sSQL = ""

        ' When bAll is False, the result is limited to the level-3 order type sORDTYPE and to the
        ' colours in sCOLORS.
        If bAll = False Then ' ONLY WANT ONE GROUP
            If globGroupdispType = "Colour" Then
                sSQL = ""
                ' cCOL, COLORID, PARTID and MATID are returned alongside the display columns for
                ' use by the caller. QTY is summed over every BOM line that falls into a group.
                sSQL = sSQL & " SELECT     s3COLOURS.cCOLOR AS cCOL, s3COLOURS.SYSID AS COLORID, s3COLOURS.cNAME AS 'Colour',  s3STOCKDESCRIPTION.sOURCODE AS 'Part', "
                sSQL = sSQL & " s3MATERIALTYPE.sDESCRIPTION AS 'Material', SUM(s3ORDERBOM.QTY) AS 'QTY', s3STOCKDESCRIPTION.sSTOCKID AS PARTID, s3STOCKSTRUCTURE.sX AS 'X', "
                sSQL = sSQL & " s3STOCKSTRUCTURE.sY AS 'Y', s3STOCKSTRUCTURE.sZ AS 'Z', s3MATERIALTYPE.SYSID AS MATID"
                sSQL = sSQL & " FROM         s3ORDERBOM LEFT OUTER JOIN "
                sSQL = sSQL & " s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & " s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sSQL = sSQL & " s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & " s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & " s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sSQL = sSQL & " s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID INNER JOIN"
                sSQL = sSQL & "      s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID"

                'SQL THE ORDER TYPES 
                sSQL = sSQL & " WHERE " & SQLtypes("PART", False) & " AND "


                'BETWEEN THE DATES
                sSQL = sSQL & " (((s3ORDERINFO.sACTDATE)<'" & Replace(sDATES, "'", "''") & "')" & _
                      " AND (s3ORDERS.ORDPROGRESS>=" & cnstAMENDOVER & ")" & _
                      " AND (s3ORDERS.ORDSTATUS=" & cnstLIVEORDER & ")" & _
                      "  AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ")" & _
                      " AND (s3ORDERTYPE.sLEVEL3=" & sORDTYPE & ")) "

                ' Grouping by part and by its X, Y and Z gives one row per colour, part, size and
                ' material.
                sSQL = sSQL & " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sSQL = sSQL & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID  "

                'ALL COLOURS OR LIST OF COLOURS
                sSQL = sSQL & "  "
                sSQL = sSQL & " HAVING "

                sSQL = sSQL & " "

                ' The HAVING clause becomes "(sCOLORS AND sMaterial)". Both fragments must be
                ' non-empty valid conditions, or the statement will not parse.
                sSQL = sSQL & "(" & sCOLORS & " AND "


                sSQL = sSQL & sMaterial & ")"

                ' Rows are sorted by colour, then with the largest X, Y and Z first.
                sSQL = sSQL & " ORDER BY COLORID, X DESC, Y DESC, Z DESC "

            ElseIf globGroupdispType = "Range" Then

                ''''''''''''''''''''''''''
                ' IF BY RANGE
                ''''''''''''''''''''''''''
                sSQL = ""

                ' The Range layout adds the range name, range id and order id. Those columns are
                ' grouped, so quantities are split per order and per range rather than only per
                ' colour and part.
                sSQL = sSQL & "SELECT   s3COLOURS.cCOLOR AS cCOL, s3COLOURS.SYSID AS COLORID, s3COLOURS.cNAME AS 'Colour', s3STOCKDESCRIPTION.sOURCODE AS 'Part', SUM(s3ORDERBOM.QTY) "
                sSQL = sSQL & "AS QTY, s3STOCKDESCRIPTION.sSTOCKID AS PARTID, "
                sSQL = sSQL & "s3STOCKSTRUCTURE.sX AS X, s3STOCKSTRUCTURE.sY AS Y, s3STOCKSTRUCTURE.sZ AS Z, s3MATERIALTYPE.sDESCRIPTION AS 'Material', "
                sSQL = sSQL & "s3MATERIALTYPE.SYSID AS MATID, s3RANGES.rRANGENAME, s3ORDERINFO.sORDERID, s3RANGES.SYSID AS RANGEID "

                sSQL = sSQL & "FROM s3ORDERBOM LEFT OUTER JOIN "
                sSQL = sSQL & "s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & "s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sSQL = sSQL & "s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & "s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & "s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & "s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sSQL = sSQL & "s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID INNER JOIN "
                sSQL = sSQL & "s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & "s3RANGES ON s3ORDERBOM.RANGEID = s3RANGES.SYSID "

                'SQL THE ORDER TYPES 
                sSQL = sSQL & "WHERE " & SQLtypes("PART", False) & " AND "

                'BETWEEN THE DATES
                sSQL = sSQL & " (((s3ORDERINFO.sACTDATE)<'" & Replace(sDATES, "'", "''") & "')" & _
                      " AND (s3ORDERS.ORDPROGRESS>=" & cnstAMENDOVER & ")" & _
                      " AND (s3ORDERS.ORDSTATUS=" & cnstLIVEORDER & ")" & _
                      "  AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ")" & _
                      " AND (s3ORDERTYPE.sLEVEL3=" & sORDTYPE & ") "

                ' The date block in this branch closes one parenthesis fewer than in the Colour
                ' branch. This line closes the outer "(((" group.
                sSQL = sSQL & ")"

                ' s3ORDERINFO.sORDERID is grouped because it is selected.
                sSQL = sSQL & "     GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sSQL = sSQL & "      s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID, "
                sSQL = sSQL & "      s3RANGES.rRANGENAME, s3RANGES.SYSID, s3ORDERINFO.sORDERID "

                'ALL COLOURS OR LIST OF COLOURS
                sSQL = sSQL & "      HAVING "
                sSQL = sSQL & " "
                sSQL = sSQL & "(" & sCOLORS & " AND "

                sSQL = sSQL & sMaterial & ")"

                sSQL = sSQL & " ORDER BY COLORID, X DESC, Y DESC, Z DESC "

            End If

        Else
            ' When bAll is True there is no level-3 filter and no colour filter. Every row is
            ' labelled COLORID -1 and 'MIXED COLOURS', and no cCOL column is returned.
            If globGroupdispType = "Colour" Then
                sSQL = ""
                sSQL = sSQL & " SELECT    "
                sSQL = sSQL & " -1 AS COLORID, "
                sSQL = sSQL & " 'MIXED COLOURS' AS 'Colour', s3STOCKDESCRIPTION.sOURCODE AS 'Part', "
                sSQL = sSQL & " s3MATERIALTYPE.sDESCRIPTION AS 'Material', SUM(s3ORDERBOM.QTY) AS 'QTY', s3STOCKDESCRIPTION.sSTOCKID AS PARTID, s3STOCKSTRUCTURE.sX AS 'X', "
                sSQL = sSQL & " s3STOCKSTRUCTURE.sY AS 'Y', s3STOCKSTRUCTURE.sZ AS 'Z', s3MATERIALTYPE.SYSID AS MATID "
                sSQL = sSQL & " FROM         s3ORDERBOM LEFT OUTER JOIN "
                sSQL = sSQL & " s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & " s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sSQL = sSQL & " s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & " s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & " s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sSQL = sSQL & " s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID INNER JOIN"
                sSQL = sSQL & "      s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID"

                'SQL THE ORDER TYPES 
                sSQL = sSQL & " WHERE " & SQLtypes("PART", False) & " AND "

                'BETWEEN THE DATES
                sSQL = sSQL & "(((s3ORDERINFO.sACTDATE)<'" & Replace(sDATES, "'", "''") & "')" & _
                      " AND (s3ORDERS.ORDPROGRESS>=" & cnstAMENDOVER & ")" & _
                      " AND (s3ORDERS.ORDSTATUS=" & cnstLIVEORDER & ")" & _
                      "  AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ")) "


                ' s3COLOURS.SYSID is still in GROUP BY, so parts of different colours remain
                ' separate rows with identical labels.
                sSQL = sSQL & " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3COLOURS.cCOLOR, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sSQL = sSQL & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID"

                ' Only sMaterial restricts the groups here; sCOLORS is ignored when bAll is True.
                sSQL = sSQL & " HAVING "

                sSQL = sSQL & " "
                sSQL = sSQL & "( "
                sSQL = sSQL & sMaterial & ")"


                ' COLORID is the constant -1 here, so the sort works only on X, Y and Z
                ' descending.
                sSQL = sSQL & " ORDER BY COLORID, X DESC, Y DESC, Z DESC "


            ElseIf globGroupdispType = "Range" Then

                ''''''''''''''''''''''''''
                ' IF BY RANGE
                ''''''''''''''''''''''''''
                sSQL = ""

                ' This matches the single-group Range query except for the fixed colour label and
                ' the missing level-3 filter.
                sSQL = "  SELECT    -1 AS COLORID, 'MIXED COLOURS' AS 'Colour', s3STOCKDESCRIPTION.sOURCODE AS 'Part', SUM(s3ORDERBOM.QTY) "
                sSQL = sSQL & "AS QTY, s3STOCKDESCRIPTION.sSTOCKID AS PARTID, "
                sSQL = sSQL & "s3STOCKSTRUCTURE.sX AS X, s3STOCKSTRUCTURE.sY AS Y, s3STOCKSTRUCTURE.sZ AS Z, s3MATERIALTYPE.sDESCRIPTION AS 'Material', "
                sSQL = sSQL & "s3MATERIALTYPE.SYSID AS MATID, s3RANGES.rRANGENAME, s3ORDERINFO.sORDERID, s3RANGES.SYSID AS RANGEID "

                sSQL = sSQL & "FROM s3ORDERBOM LEFT OUTER JOIN "
                sSQL = sSQL & "s3COLOURS ON s3ORDERBOM.COLORID = s3COLOURS.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & "s3ORDERS ON s3ORDERS.SYSID = s3ORDERBOM.ORDERID LEFT OUTER JOIN "
                sSQL = sSQL & "s3STOCKDESCRIPTION ON s3ORDERBOM.PARTID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & "s3STOCKSTRUCTURE ON s3ORDERBOM.PARTID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN "
                sSQL = sSQL & "s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & "s3ORDERTYPE ON s3ORDERS.SYSID = s3ORDERTYPE.sORDID INNER JOIN "
                sSQL = sSQL & "s3ORDERINFO ON s3ORDERBOM.ORDERID = s3ORDERINFO.sORDERID INNER JOIN "
                sSQL = sSQL & "s3STOCKTYPES ON s3STOCKDESCRIPTION.sSTOCKTYPE = s3STOCKTYPES.SYSID LEFT OUTER JOIN "
                sSQL = sSQL & "s3RANGES ON s3ORDERBOM.RANGEID = s3RANGES.SYSID "

                'SQL THE ORDER TYPES 
                sSQL = sSQL & " WHERE " & SQLtypes("PART", False) & " AND "


                ' The date, progress, status and level-1 conditions close the outer parenthesis
                ' themselves here, so no separate ")" follows.
                sSQL = sSQL & " (((s3ORDERINFO.sACTDATE)<'" & Replace(sDATES, "'", "''") & "')" & _
                      " AND (s3ORDERS.ORDPROGRESS>=" & cnstAMENDOVER & ")" & _
                      " AND (s3ORDERS.ORDSTATUS=" & cnstLIVEORDER & ")" & _
                      "  AND (s3ORDERTYPE.sLEVEL1=" & sTYPE & ")) "
                ' cCOLOR is not grouped because this layout does not select it.
                sSQL = sSQL & " GROUP BY s3COLOURS.SYSID, s3COLOURS.cNAME, s3STOCKDESCRIPTION.sOURCODE, s3STOCKDESCRIPTION.sSTOCKID, s3STOCKSTRUCTURE.sX, "
                sSQL = sSQL & " s3STOCKSTRUCTURE.sY, s3STOCKSTRUCTURE.sZ, s3MATERIALTYPE.sDESCRIPTION, s3MATERIALTYPE.SYSID, "

                sSQL = sSQL & " s3RANGES.rRANGENAME,s3RANGES.SYSID, s3ORDERINFO.sORDERID "

                sSQL = sSQL & " HAVING "

                sSQL = sSQL & " "
                sSQL = sSQL & "( "
                sSQL = sSQL & sMaterial & ")"

                sSQL = sSQL & " ORDER BY COLORID, X DESC, Y DESC, Z DESC "


            End If
        End If


        ' If neither branch matched, sSQL is still the empty string set above.
        ReturnSQL = sSQL

    End Function
End Class
