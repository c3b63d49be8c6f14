' Builds and previews barcode labels for the label designer form. Barcode formulas are stored as
' comma-separated tokens. getBarCode turns each token into either a quoted column name or a
' literal parameter, runs one large join for a saw-list row and stock code, joins the returned
' values together and encodes them with the IDAutomation Barcode control. The designer handlers
' edit the same formulas. loadLB lists the selectable columns, btnAddToBC adds space-separated
' tokens, btnSaveBC turns spaces into commas and saves, and lbBarCodes_Click loads a formula back
' into update mode. Printing and painting both resolve the label from cbLabels and hand a Graphics
' to generatePreview.
Imports System.Drawing.Printing
Imports IDAutomation.Windows.Forms.LinearBarCode

Partial Public Class frmDesignLabel
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a text of work-type route names for the stock item whose SOURCODE is pCode. After
    ''' each name it appends details from a second query that selects selFields for that route. The
    ''' details are either side/position codes, when selFields names all ten coordinate columns, or
    ''' every column as name=value pairs.
    ''' </summary>
    Function getWorkString(ByVal pCode As String, ByRef selFields As String) As String
        Dim sSQL As String = ""
        Dim myReader As OleDb.OleDbDataReader
        Dim workString As String = ""
        Dim useCSWs As Boolean
        ' Quotes are doubled so the code can sit inside the string literal. A Nothing pCode is
        ' looked up as an empty string.
        Dim sStockID As Integer = s3GBCode.GetID("SSTOCKID", "S3STOCKDESCRIPTION", "SOURCODE = '" & If(pCode, "").Replace("'", "''") & "'", myDAD)
        useCSWs = False
        sSQL = "SELECT ROUTENAME AS [Work Type Name]"
        sSQL = sSQL & "  FROM         agSTOCKSTRUCTURE INNER JOIN"
        sSQL = sSQL & "  agROUTETYPETYPES ON agSTOCKSTRUCTURE.RouteCode = agROUTETYPETYPES.SYSROUTETYPETYPES INNER JOIN"
        sSQL = sSQL & "  s3STOCKSTRUCTURE ON agSTOCKSTRUCTURE.sStockID = s3STOCKSTRUCTURE.sSTOCKID LEFT OUTER JOIN"
        sSQL = sSQL & "  s3ROUTESTAGES ON agSTOCKSTRUCTURE.sysRouteID = s3ROUTESTAGES.SYSID LEFT OUTER JOIN"
        sSQL = sSQL & "  agSTOCKWORKSUBSTYPE ON agSTOCKSTRUCTURE.subType = agSTOCKWORKSUBSTYPE.sysSTOCKWORKSUBSTYPE"
        ' GROUP BY ROUTENAME gives one outer row per distinct route name, and each of those rows
        ' triggers its own detail query.
        sSQL = sSQL & "  WHERE agSTOCKSTRUCTURE.sSTOCKID = " & sStockID & " GROUP BY ROUTENAME"
        Dim myWTCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, myDAD.myOleConnection)
        myReader = myWTCmd.ExecuteReader
        While myReader.Read
            ' The first name gets a ": " suffix and later names start on a new line without one.
            ' Routes Cut and Drill give "Cut: <details>" then a newline, then "Drill <details>".
            If workString = "" Then
                workString = myReader.Item("Work Type Name") & ": "
            Else
                ' Contains is a substring test against everything built so far, including earlier
                ' details. A name already present is not added again, but its detail query below
                ' still runs and appends.
                If workString.Contains(myReader.Item("Work Type Name")) = False Then
                    workString = workString & System.Environment.NewLine & myReader.Item("Work Type Name")
                End If
            End If
            ' The test depends only on selFields, so it gives the same answer for every route.
            ' Contains matches substrings, so a longer column name that embeds one of these names
            ' also counts.
            If selFields.Contains("startX") And selFields.Contains("endX") _
            And selFields.Contains("startY") And selFields.Contains("endY") _
            And selFields.Contains("startZ") And selFields.Contains("endZ") _
            And selFields.Contains("sX") And selFields.Contains("sY") And selFields.Contains("sZ") And selFields.Contains("sCode") Then
                useCSWs = True
            End If
            sSQL = "SELECT " & selFields
            sSQL = sSQL & " FROM         agSTOCKSTRUCTURE INNER JOIN"
            sSQL = sSQL & " agROUTETYPETYPES ON agSTOCKSTRUCTURE.RouteCode = agROUTETYPETYPES.SYSROUTETYPETYPES LEFT OUTER JOIN"
            sSQL = sSQL & " s3ROUTESTAGES ON agSTOCKSTRUCTURE.sysRouteID = s3ROUTESTAGES.SYSID LEFT OUTER JOIN"
            sSQL = sSQL & " agSTOCKWORKSUBSTYPE ON agSTOCKSTRUCTURE.subType = agSTOCKWORKSUBSTYPE.sysSTOCKWORKSUBSTYPE"
            ' The stock id is an Integer and is embedded directly. The route name goes in through
            ' the single positional ? parameter.
            sSQL = sSQL & "  WHERE sSTOCKID = " & sStockID & " AND Routename = ?"
            Dim myCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, myDAD.myOleConnection)
            myCmd.Parameters.AddWithValue("@Routename", myReader.Item("Work Type Name").ToString)
            Dim myCSWReader As OleDb.OleDbDataReader = myCmd.ExecuteReader
            While myCSWReader.Read
                If useCSWs = True Then
                    ' Each row is classified by its start and end coordinates against the piece
                    ' size sX by sY, and the first matching branch wins. Full width at y=0 is Top,
                    ' full width at y=sY is Bottom, full height at x=0 is Left, and full height at
                    ' x=sX is Right. A horizontal line at an interior y gives T, and a vertical
                    ' line at an interior x gives L. Rows matching no branch add nothing.
                    If myCSWReader.Item("startX") = 0 And _
                        myCSWReader.Item("endX") = myCSWReader.Item("sX") And _
                        myCSWReader.Item("startY") = 0 And _
                        myCSWReader.Item("endY") = 0 Then
                        workString = workString & " Top:" & myCSWReader.Item("sCode")
                    ElseIf myCSWReader.Item("startX") = 0 And _
                         myCSWReader.Item("endX") = myCSWReader.Item("sX") And _
                         myCSWReader.Item("startY") = myCSWReader.Item("sY") And _
                         myCSWReader.Item("endY") = myCSWReader.Item("sY") Then
                        workString = workString & " Bottom:" & myCSWReader.Item("sCode")
                    ElseIf myCSWReader.Item("startX") = 0 And _
                        myCSWReader.Item("endX") = 0 And _
                        myCSWReader.Item("startY") = 0 And _
                        myCSWReader.Item("endY") = myCSWReader.Item("sY") Then
                        workString = workString & " Left:" & myCSWReader.Item("sCode")
                    ElseIf myCSWReader.Item("startX") = myCSWReader.Item("sX") And _
                         myCSWReader.Item("endX") = myCSWReader.Item("sX") And _
                         myCSWReader.Item("startY") = 0 And _
                         myCSWReader.Item("endY") = myCSWReader.Item("sY") Then
                        workString = workString & " Right:" & myCSWReader.Item("sCode")
                    ElseIf myCSWReader.Item("startX") = 0 And _
                         myCSWReader.Item("endX") = myCSWReader.Item("sX") And _
                         myCSWReader.Item("startY") > 0 And _
                         myCSWReader.Item("startY") < myCSWReader.Item("sY") And _
                         myCSWReader.Item("endY") = myCSWReader.Item("startY") Then
                        ' Example: with sX=600, sY=400, startX=0, endX=600, startY=endY=150 and
                        ' sCode A, the first four tests fail and this branch appends " T:150:A".
                        workString = workString & " T:" & myCSWReader.Item("startY") & ":" & myCSWReader.Item("sCode")
                    ElseIf myCSWReader.Item("startX") > 0 And _
                         myCSWReader.Item("startX") < myCSWReader.Item("sX") And _
                         myCSWReader.Item("endX") = myCSWReader.Item("startX") And _
                         myCSWReader.Item("startY") = 0 And _
                         myCSWReader.Item("endY") = myCSWReader.Item("sY") Then
                        workString = workString & " L:" & myCSWReader.Item("startX") & ":" & myCSWReader.Item("sCode")
                    End If
                Else
                    ' Without the coordinate columns, every selected column is dumped as ",
                    ' name=value" in reader order.
                    For fCount As Integer = 0 To myCSWReader.FieldCount - 1
                        workString = workString & ", " & myCSWReader.GetName(fCount).ToString & "=" & myCSWReader.Item(fCount).ToString
                    Next
                End If
            End While
            ' The detail reader is closed before the outer reader advances, and the same command
            ' pattern is rebuilt for each route.
            myCSWReader.Close()
        End While
        myReader.Close()
        Return workString
    End Function

    ''' <summary>
    ''' Returns the barcode image for label field fieldID. It uses the formula rows linked through
    ''' sBCFormulaID whose bBarCode is 'TRUE', filled with data from saw-list row sawListID and
    ''' stock code sStockCode. Nothing is returned when no formula row matches.
    ''' </summary>
    Public Function getBarCode(ByVal fieldID As Integer, ByVal sawListID As Integer, ByVal sStockCode As String) As Image
        Dim bcPicture As System.Drawing.Imaging.Metafile = Nothing
        Dim myBarC As New Barcode
        Dim sSQL As String = "SELECT     agSTOCKLABELBARCODE.*"
        sSQL = sSQL & " FROM         agSTOCKLABEL INNER JOIN"
        sSQL = sSQL & " agSTOCKLABELBARCODE ON agSTOCKLABEL.sBCFormulaID = agSTOCKLABELBARCODE.sysStockLabelBarCode WHERE SYSSTOCKLABEL = " & fieldID & " AND bBarCode='TRUE'"
        Dim myCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, myDAD.myOleConnection)
        Dim myDAR As OleDb.OleDbDataReader = myCmd.ExecuteReader
        While myDAR.Read
            Dim fieldString As String = ""
            Dim fields As String = myDAR.Item("SBCFORMULA").ToString
            Dim fieldParts As String()
            Dim literalValues As New System.Collections.Generic.List(Of String)
            ' Formulas are comma-separated as btnSaveBC stores them. Tokens starting with S3 or AG
            ' (any case) are treated as Table.Column references. Anything else becomes a ?
            ' placeholder, so its text comes back as a constant column. Example:
            ' "s3SAWLIST.SYSID,-,agSTOCKSTRUCTURE.RouteCode" becomes
            ' "[s3SAWLIST].[SYSID],?,[agSTOCKSTRUCTURE].[RouteCode]" with one parameter "-".
            fieldParts = fields.Split(",")
            For r As Integer = 0 To fieldParts.Length - 1
                Dim bFn As String = fieldParts(r).ToString
                If fieldParts(r).ToString.ToUpper.StartsWith("S3") Or fieldParts(r).ToString.ToUpper.StartsWith("AG") Then

                    fieldString = fieldString & QuoteIdentifier(fieldParts(r).ToString) & ","
                Else
                    fieldString = fieldString & "?,"
                    literalValues.Add(fieldParts(r).ToString)
                End If
            Next
            ' Removes the trailing comma left by the loop. An empty formula still splits into one
            ' empty token, which becomes a literal, so there is always at least one column.
            fieldString = fieldString.Substring(0, fieldString.Length - 1)
            ' This comparison is case-sensitive. Only an upper-case AGSTOCKSTRUCTURE in the
            ' formula returns every joined row. Tokens in the mixed case that loadLB lists get
            ' TOP(1) instead.
            If fields.Contains("AGSTOCKSTRUCTURE") Then
                sSQL = "SELECT " & fieldString
            Else
                sSQL = "SELECT top(1)" & fieldString
            End If
            sSQL = sSQL & " FROM         s3STOCKSTRUCTURE INNER JOIN"
            sSQL = sSQL & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID INNER JOIN"
            sSQL = sSQL & " s3ORDERHANDING ON s3STOCKSTRUCTURE.sHANDING = s3ORDERHANDING.SYSID RIGHT OUTER JOIN"
            sSQL = sSQL & " agSTOCKSTRUCTURE LEFT OUTER JOIN"
            sSQL = sSQL & " s3STOCKLEVELS INNER JOIN"
            sSQL = sSQL & " s3STOCKDESCRIPTION ON s3STOCKLEVELS.sSTOCKID = s3STOCKDESCRIPTION.sSTOCKID INNER JOIN"
            sSQL = sSQL & " s3COLOURS INNER JOIN"
            sSQL = sSQL & " s3SAWLIST ON s3COLOURS.SYSID = s3SAWLIST.COLOUR INNER JOIN"
            sSQL = sSQL & " s3STOCKCOLOURS ON s3SAWLIST.COLOUR = s3STOCKCOLOURS.sCOLOURID ON s3STOCKLEVELS.sCOLOURID = s3STOCKCOLOURS.SYSID ON "
            sSQL = sSQL & " agSTOCKSTRUCTURE.sStockID = s3SAWLIST.PART AND agSTOCKSTRUCTURE.sStockID = s3STOCKDESCRIPTION.sSTOCKID LEFT OUTER JOIN"
            sSQL = sSQL & " agROUTETYPETYPES ON agSTOCKSTRUCTURE.RouteCode = agROUTETYPETYPES.SYSROUTETYPETYPES ON "
            sSQL = sSQL & " s3STOCKSTRUCTURE.sSTOCKID = agSTOCKSTRUCTURE.sStockID LEFT OUTER JOIN"
            sSQL = sSQL & " s3ROUTESTAGES ON agSTOCKSTRUCTURE.sysRouteID = s3ROUTESTAGES.SYSID LEFT OUTER JOIN"
            sSQL = sSQL & " agSTOCKWORKSUBSTYPE ON agSTOCKSTRUCTURE.subType = agSTOCKWORKSUBSTYPE.sysSTOCKWORKSUBSTYPE"
            ' OleDb parameters are positional. The literal values must be added first, in
            ' select-list order, and then SOURCODE for the final ?. The saw-list id is an Integer
            ' embedded in the text.
            sSQL = sSQL & " WHERE SOURCODE = ? AND S3SAWLIST.SYSID = " & sawListID
            Dim myFlCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, myDAD.myOleConnection)
            For v As Integer = 0 To literalValues.Count - 1
                myFlCmd.Parameters.AddWithValue("@FIELD" & v, literalValues(v))
            Next
            myFlCmd.Parameters.AddWithValue("@SOURCODE", If(sStockCode, ""))
            Dim myDARFL As OleDb.OleDbDataReader = myFlCmd.ExecuteReader
            Dim sBString As String = ""
            ' Every column of every row is concatenated with no separator. Values 1234, "-" and
            ' "CUT" give "1234-CUT".
            While myDARFL.Read
                For g As Integer = 0 To myDARFL.FieldCount - 1
                    sBString = sBString & myDARFL.Item(g)
                Next
            End While
            myDARFL.Close()
            ' Each formula row overwrites DataToEncode and the picture, so with several matching
            ' rows the image of the last one is returned.
            myBarC.DataToEncode = sBString
            bcPicture = myBarC.Picture
        End While
        myDAR.Close()
        Return bcPicture
    End Function

    ''' <summary>
    ''' Brackets each dot-separated part and doubles any closing bracket inside it, so
    ''' "s3SAWLIST.SYSID" becomes "[s3SAWLIST].[SYSID]".
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Dim parts As String() = name.Split("."c)
        For p As Integer = 0 To parts.Length - 1
            parts(p) = "[" & parts(p).Replace("]", "]]") & "]"
        Next
        Return String.Join(".", parts)
    End Function

    Private Sub myPrintButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myPrintD As New PrintDocument
        myPrintD.DocumentName = "Printing a Barcode"
        ' PaperSize takes its sizes in hundredths of an inch. CInt throws if either text box is
        ' not numeric.
        Dim stockSize As New PaperSize("custom size", CInt(txtLabelWidth.Text), CInt(txtLabelHeight.Text))
        myPrintD.DefaultPageSettings.PaperSize = stockSize
        AddHandler myPrintD.PrintPage, AddressOf PrintDocumentOnPrintPageFromDLL
        myPrintD.Print()
    End Sub

    Private Sub PrintDocumentOnPrintPageFromDLL(ByVal sender As Object, ByVal ppea As PrintPageEventArgs)
        Dim graphicsobject As Graphics = ppea.Graphics
        ' Millimetres at scale 1 are set on the printer Graphics before it is passed to the shared
        ' drawing routine.
        graphicsobject.PageUnit = GraphicsUnit.Millimeter
        graphicsobject.PageScale = 1
        ' The label is resolved from the combo box text on every printed page, with quotes doubled
        ' for the literal.
        Dim labelID As Integer = s3GBCode.GetID("SYSLABELTABLES", "AGLABELTABLES", "SLABELNAME = '" & cbLabels.Text.Replace("'", "''") & "'", myDAD)
        generatePreview(graphicsobject, labelID)
    End Sub
    Private Sub myCloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        myPublicImageView.Close()
    End Sub

    Public Function getFieldInfo(ByVal fieldName As String, ByVal labelID As Integer) As String()
        ' Holds column values 0 to 13 of the matched AGSTOCKLABEL row. Entries stay Nothing when
        ' no row matches.
        Dim fInfo(13) As String
        ' The name is wrapped in % for a partial match, and only the label's first matching row is
        ' used. A % or _ inside fieldName also acts as a wildcard.
        Dim sSQL As String = "SELECT TOP(1)* FROM AGSTOCKLABEL WHERE SFIELDNAME LIKE ? AND SYSLABELTABLES = ?"
        Dim myFlCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, myDAD.myOleConnection)
        myFlCmd.Parameters.AddWithValue("@SFIELDNAME", "%" & fieldName & "%")
        myFlCmd.Parameters.AddWithValue("@SYSLABELTABLES", labelID)
        Dim myFDReader As OleDb.OleDbDataReader = myFlCmd.ExecuteReader
        While myFDReader.Read
            For fCount As Integer = 0 To myFDReader.FieldCount - 1
                fInfo(fCount) = myFDReader.Item(fCount).ToString
                Dim bah As String = fInfo(fCount)
            Next
        End While
        myFDReader.Close()
        Return fInfo

    End Function

    Private Sub myImageView_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim labelID As Integer = s3GBCode.GetID("SYSLABELTABLES", "AGLABELTABLES", "SLABELNAME = '" & cbLabels.Text.Replace("'", "''") & "'", myDAD)
        ' A new Graphics is created from the sender and disposed once generatePreview has drawn on
        ' it.
        Dim myGraphics As Graphics = sender.CreateGraphics()
        generatePreview(myGraphics, labelID)
        myGraphics.Dispose()
    End Sub

    Private Sub rdGrpBCAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdGrpBCAdd.SelectedIndexChanged
        ' Index 0 enables free text entry, 1 enables only the field checklist, and 2 shows and
        ' enables both the field list and the saved barcode list.
        Select Case rdGrpBCAdd.SelectedIndex
            Case 0
                txtBarCodeText.Visible = True
                txtBarCodeText.Enabled = True
                chFields.Enabled = False
                lbBarCodes.Enabled = False
            Case 1
                txtBarCodeText.Enabled = False
                chFields.Enabled = True
                lbBarCodes.Enabled = False
                splCLists.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
            Case 2
                lbBarCodes.Enabled = True
                chFields.Enabled = True
                splCLists.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
        End Select
    End Sub

    Public Sub loadLB()
        ' Lists the columns of the tables that getBarCode joins. Each becomes a "Table.Column"
        ' item, the same token form getBarCode quotes.
        Dim sSQL As String = "SELECT Table_Name, Column_Name, Data_Type from    information_schema.columns where table_name in ('s3STOCKSTRUCTURE','s3MATERIALTYPE','s3ORDERHANDING',"
        sSQL = sSQL & "'agSTOCKSTRUCTURE','s3STOCKLEVELS','s3COLOURS', 's3SAWLIST','s3STOCKCOLOURS','s3STOCKDESCRIPTION','agROUTETYPETYPES','s3ROUTESTAGES','agSTOCKWORKSUBSTYPE' )"
        Dim myl As OleDb.OleDbCommand = New OleDb.OleDbCommand(sSQL, myDAD.myOleConnection)
        Dim myR As OleDb.OleDbDataReader = myl.ExecuteReader
        chFields.Items.Clear()
        While myR.Read
            chFields.Items.Add(myR.Item(0) & "." & myR.Item(1), CheckState.Unchecked)
        End While
        sSQL = "SELECT * FROM AGSTOCKLABELBARCODE ORDER BY SBCNAME"
        myl.CommandText = sSQL
        myR.Close()
        ' The same command object is reused for the saved barcode list once the first reader is
        ' closed.
        myR = myl.ExecuteReader
        lbBarCodes.Items.Clear()
        While myR.Read
            ' Shows the second column of each saved barcode row, in SBCNAME order. Clearing the
            ' selection afterwards means a save after reloading runs as an insert.
            lbBarCodes.Items.Add(myR.Item(1))
        End While
        lbBarCodes.SelectedIndex = -1
        myR.Close()
    End Sub
    Private Sub btnAddToBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToBC.Click
        Select Case rdGrpBCAdd.SelectedIndex
            Case 0
                ' Spaces are refused because the formula box uses spaces to separate tokens, and
                ' btnSaveBC turns them into commas.
                If txtBarCodeText.Text.Contains(" ") Then
                    s3GBCode.cMsgBoxOK("OK", "Please remove any spaces you have in the text.", "No Spaces Allowed", True, True)
                ElseIf txtBarCodeText.Text <> "" Then
                    txtBCFormula.Visible = True
                    btnSaveBC.Enabled = True
                    txtBCFormula.Text = txtBCFormula.Text & " " & s3GBCode.CheckString(txtBarCodeText.Text)
                End If
            ' The case value is 1 And a Boolean. True counts as -1, so 1 And -1 = 1 and this case
            ' matches index 1 only when a field is selected. With nothing selected it evaluates to
            ' 0, which Case 0 has already claimed.
            Case 1 And chFields.SelectedItems.Count > 0
                txtBCFormula.Visible = True
                btnSaveBC.Enabled = True
                ' Only the first selected field is appended, after a space separator.
                txtBCFormula.Text = txtBCFormula.Text & " " & s3GBCode.CheckString(CStr(chFields.SelectedItems(0)))
            Case 2
        End Select
    End Sub

    Private Sub btnClrBarCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrBarCode.Click
        txtBCFormula.Text = ""
        btnSaveBC.Enabled = False
    End Sub
    Private Sub btnSaveBC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveBC.Click
        'Check name of barcode
        Dim bComps() As String
        Dim bString As String = ""
        Dim i As Integer = 0
        Dim myBCCmd As New System.Data.OleDb.OleDbCommand
        myBCCmd.Connection = myDAD.myOleConnection
        If txtBCName.Text <> "" Then
            ' Splits on spaces, drops the empty tokens left by the leading separators, and joins
            ' with commas. " s3SAWLIST.SYSID -" becomes "s3SAWLIST.SYSID,-".
            bComps = txtBCFormula.Text.Split(" ")
            For i = 0 To bComps.Length - 1
                If bComps(i).Length <> 0 Then
                    bString = bString & bComps(i) & ","
                End If
            Next
            If bString.Length > 0 Then bString = bString.Substring(0, bString.Length - 1)
            If bString <> "" Then
                ' Update mode is chosen from the button caption, which lbBarCodes_Click sets, while a
                ' barcode is selected in the list. The row to update is found by the selected name.
                If btnSaveBC.Text = "Update Bar Code" And lbBarCodes.SelectedIndex > -1 Then
                    myBCCmd.CommandText = "UPDATE AGSTOCKLABELBARCODE SET SBCNAME = ?, SBCFORMULA = ? WHERE SBCNAME = ?"
                    myBCCmd.Parameters.AddWithValue("@SBCNAME", txtBCName.Text)
                    myBCCmd.Parameters.AddWithValue("@SBCFORMULA", bString)
                    myBCCmd.Parameters.AddWithValue("@OLDSBCNAME", Convert.ToString(lbBarCodes.SelectedItem))
                Else
                    ' Inserts use a new seed id and CheckString-escaped literals rather than
                    ' parameters.
                    myBCCmd.CommandText = "INSERT INTO AGSTOCKLABELBARCODE(SYSSTOCKLABELBARCODE, SBCNAME, SBCFORMULA) VALUES (" & s3GBCode.GetNewSeed(myDAD) & ",'" _
                        & s3GBCode.CheckString(txtBCName.Text) & "','" _
                        & s3GBCode.CheckString(bString) & "')"
                End If
                'Save Bar Code
                Try
                    myBCCmd.ExecuteScalar()
                    ' After a successful save the lists are reloaded, which also clears the
                    ' barcode selection.
                    loadLB()
                Catch tEx As Exception
                    s3GBCode.cMsgBoxOK("OK", tEx.ToString, "Error Saving Bar Code", True, True)
                End Try
            End If
        Else
            s3GBCode.cMsgBoxOK("OK", "You haven't entered a name for the barcode.", "Bar Code Name Needed", True, True)
        End If
    End Sub

    Private Sub cbBarCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBarCode.CheckedChanged
        If cbBarCode.Checked = True Then
            spCLabel.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
        Else
            spCLabel.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If
        ' The parameter splitter shows only its first panel whichever way the box is checked.
        spCParam.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
    End Sub

    Private Sub lbBarCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbBarCodes.Click
        If lbBarCodes.ItemCount > 0 And lbBarCodes.SelectedIndex > -1 Then
            btnSaveBC.Enabled = True
            Dim myBCCmd As New System.Data.OleDb.OleDbCommand
            Dim bComps() As String
            Dim bString As String = ""
            Dim i As Integer = 0
            Dim bCommand As String = "SELECT TOP(1)* FROM AGSTOCKLABELBARCODE WHERE SBCNAME = ?"
            Dim myBCDR As OleDb.OleDbDataReader
            Dim myBCodeCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(bCommand, myDAD.myOleConnection)
            ' The saved row is found by the list's SelectedValue text.
            myBCodeCmd.Parameters.AddWithValue("@SBCNAME", Convert.ToString(lbBarCodes.SelectedValue))
            myBCDR = myBCodeCmd.ExecuteReader
            While myBCDR.Read
                txtBCName.Text = myBCDR.Item("sBCName")
                bString = s3GBCode.FixNull(myBCDR.Item(2))
                ' Reverses btnSaveBC by turning commas back into spaces and removing the final
                ' added space. An empty formula ends up as an empty box.
                bComps = bString.Split(",")
                bString = ""
                For i = 0 To bComps.Length - 1
                    bString = bString & bComps(i) & " "
                Next
                bString = bString.Substring(0, bString.Length - 1)
                txtBCFormula.Text = s3GBCode.CheckString(bString)
                txtBCFormula.Visible = True
                ' This caption puts btnSaveBC into update mode for the selected name.
                btnSaveBC.Text = "Update Bar Code"
            End While
            myBCDR.Close()
        End If
    End Sub
End Class
