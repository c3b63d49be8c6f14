' Lets a user drag, resize and delete the boxes placed on the label design panel, and draws a
' preview of a saved label. The mouse handlers turn the screen pointer position into pnlLabel
' coordinates by subtracting the widths and offsets of the surrounding frame, and the Shift state
' kept in resizeKey chooses between resizing and moving. btnPreview_Click opens a frmImageView
' whose Paint and button handlers are wired here, and generatePreview draws onto a supplied
' Graphics in three passes over the AGSTOCKLABEL layout rows: captions and flat fields, then work
' and route details, then barcodes. All queries share myDAD.myOleConnection, so each reader is
' closed before the next one is opened.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Imports System.Drawing.Printing


Partial Public Class frmDesignLabel
    Inherits XtraForm

#Region "Control Events"
    Private Sub myTextBox_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Cursor.Current = Cursors.Arrow
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The new size is measured from the box's own top-left corner. For example, with the
            ' pointer at screen X 900, nbcMain 200 wide, the splitter at 150, pnlLabel at X 10 and
            ' the box at left 40, the width becomes 900 - (200 + 150 + 10 + 40) = 500. Because
            ' sender is typed as Object, width and location are resolved by late binding at run
            ' time.
            sender.width = MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition + pnlLabel.Location.X + sender.location.x)
            sender.height = MousePosition.Y - (myDAD.ribsMain.Height + myDAD.PanelControl1.Location.Y + pnlLabel.Location.Y + sender.location.y)
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' The same offsets without the box's own position place the box's top-left corner
            ' under the pointer.
            sender.top = MousePosition.Y - myDAD.ribsMain.Height - myDAD.PanelControl1.Location.Y - pnlLabel.Location.Y
            sender.left = MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition + pnlLabel.Location.X)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub myTextBox_MouseMove2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Cursor.Current = Cursors.Arrow
        ' resizeKey is set while Shift is held (see myTextBox_KeyDown), so a left drag with Shift
        ' held resizes the box and a left drag without Shift moves it.
        If resizeKey = True And e.Button = Windows.Forms.MouseButtons.Left Then
            sender.width = MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition + pnlLabel.Location.X + sender.location.x)
            sender.height = MousePosition.Y - (myDAD.ribsMain.Height + myDAD.PanelControl1.Location.Y + pnlLabel.Location.Y + sender.location.y)
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            sender.top = MousePosition.Y - myDAD.ribsMain.Height - myDAD.PanelControl1.Location.Y - pnlLabel.Location.Y
            sender.left = MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition + pnlLabel.Location.X)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub myTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Releasing any key clears the resize mode, not only Shift.
        resizeKey = False

    End Sub

    Private Sub myTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Delete removes the focused box from the design panel, and Shift turns on resize mode for
        ' the mouse-move handler.
        If e.KeyCode = Keys.Delete Then
            pnlLabel.Controls.Remove(sender)
        ElseIf e.KeyCode = Keys.ShiftKey Then
            resizeKey = True
        End If
    End Sub

    Private Sub myBarCodeBox_DoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A double-click removes the barcode box from the design panel.
        pnlLabel.Controls.Remove(sender)
    End Sub

    ' The DoubleClick handlers loadLabel attaches: they hand the double-click to the bodies above.
    Private Sub myChild(ByVal sender As Object, ByVal e As System.EventArgs)
        myTextBox_DoubleClick(sender, If(TryCast(e, MouseEventArgs), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
    End Sub

    Private Sub myParent(ByVal sender As Object, ByVal e As System.EventArgs)
        myBarCodeBox_DoubleClick(sender, If(TryCast(e, MouseEventArgs), New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' An empty design panel produces a message instead of a preview window.
        If pnlLabel.Controls.Count > 0 Then


            Dim myImageView As New frmImageView
            Dim myImagePanel As New Panel
            Dim myCloseButton As New SimpleButton
            Dim myPrintButton As New SimpleButton

            myCloseButton.Text = "Close Preview"
            myPrintButton.Text = "Print Label"

            ' The designer-created contents of the preview form are cleared, leaving only the two
            ' buttons. Both buttons dock at the bottom. Since Print is brought to the front last,
            ' Close sits at the very bottom and Print sits just above it.
            myImageView.Controls.Clear()
            myImageView.Controls.Add(myCloseButton)
            myImageView.Controls.Add(myPrintButton)

            myImagePanel.Dock = DockStyle.Fill
            myCloseButton.Dock = DockStyle.Bottom
            myPrintButton.Dock = DockStyle.Bottom
            myCloseButton.BringToFront()
            myPrintButton.BringToFront()

            ' The new window is kept in myPublicImageView so the Paint and button handlers wired
            ' below can reach it.
            myPublicImageView = myImageView

            AddHandler myImageView.Paint, AddressOf myImageView_Paint
            AddHandler myCloseButton.Click, AddressOf myCloseButton_Click
            AddHandler myPrintButton.Click, AddressOf myPrintButton_Click


            myPublicImageView.Show()

        Else
            s3GBCode.cMsgBoxOK("OK", "This label has no information on it and won't be displayed.", "Error", True, True)
        End If

    End Sub

    ''' <summary>
    ''' Draws a preview of label labelID onto grfx. Static captions and stored field values come
    ''' first, then route and work details, then barcodes. The flat-field data query only runs when
    ''' at least one stored field is defined.
    ''' </summary>
    Public Sub generatePreview(ByVal grfx As Graphics, ByRef labelID As Integer)
        Dim fieldArray() As String
        Dim sqlCommand As String
        ' Every flat-field query and barcode lookup below is filtered by these fixed stock record
        ' and source code values.
        Dim stockSysID As Integer = 78920994
        Dim sourceCode As String = "K120"
        Dim fromArray() As String
        Dim myStockLabelCmd As OleDbCommand = New OleDbCommand
        ' This second command object runs only the work and route query. The other three queries
        ' reuse myStockLabelCommand.
        myStockLabelCmd.Connection = myDAD.myOleConnection

        ' The first pass takes non-barcode rows for this label and leaves out the four tables
        ' handled by the work and route pass.
        sqlCommand = "SELECT * FROM AGSTOCKLABEL WHERE BBARCODE <> 'TRUE' AND SYSLABELTABLES = " & labelID & " AND "
        sqlCommand = sqlCommand & " STABNAME NOT IN ('agStockStructure','agROUTETYPETYPES','s3ROUTESTAGES','agSTOCKWORKSUBSTYPE')"

        Dim strFields As String = ""

        ReDim fieldArray(8)

        Dim myStockLabelReader As OleDbDataReader

        Dim myStockLabelCommand As New OleDbCommand(sqlCommand, myDAD.myOleConnection)
        myStockLabelReader = myStockLabelCommand.ExecuteReader()

        Dim myStockLabelFont As Font

        ' The derived bold font is a separate object, so the base font can be disposed at once.
        ' The derived font is disposed at the end of the method.
        Dim myBaseFont As New Font("Tahoma", 15.75, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        myStockLabelFont = New Font(myBaseFont, FontStyle.Bold)
        myBaseFont.Dispose()

        While myStockLabelReader.Read()

            ' Rows flagged bLabel are static captions: the stored sTabName text is drawn at
            ' (iXPos, iYPos). All other rows add a "table.field," entry to the column list for the
            ' flat-field query.
            If s3GBCode.FixNullBool(myStockLabelReader("bLabel")) = False Then
                strFields = strFields & myStockLabelReader("sTabName") & "." & myStockLabelReader("sFieldName") & ","
            Else
                grfx.DrawString(myStockLabelReader("sTabName").ToString, myStockLabelFont, Brushes.Black, CInt(myStockLabelReader("iXPos")), CInt(myStockLabelReader("iYPos")))
            End If


        End While

        myStockLabelReader.Close()


        If strFields <> "" Then
            ' Drops the trailing comma. For example, "s3COLOURS.x,s3SAWLIST.y," becomes
            ' "s3COLOURS.x,s3SAWLIST.y".
            strFields = strFields.Substring(0, strFields.Length - 1)

            sqlCommand = "SELECT " & strFields
            sqlCommand = sqlCommand & " FROM         s3STOCKSTRUCTURE INNER JOIN"
            sqlCommand = sqlCommand & " s3MATERIALTYPE ON s3STOCKSTRUCTURE.sMATERIALTYPE = s3MATERIALTYPE.SYSID INNER JOIN"
            sqlCommand = sqlCommand & " s3ORDERHANDING ON s3STOCKSTRUCTURE.sHANDING = s3ORDERHANDING.SYSID INNER JOIN"
            sqlCommand = sqlCommand & " s3STOCKLEVELS INNER JOIN"
            sqlCommand = sqlCommand & " s3STOCKDESCRIPTION ON s3STOCKLEVELS.sSTOCKID = s3STOCKDESCRIPTION.sSTOCKID INNER JOIN"
            sqlCommand = sqlCommand & " s3COLOURS INNER JOIN"
            sqlCommand = sqlCommand & " s3SAWLIST ON s3COLOURS.SYSID = s3SAWLIST.COLOUR INNER JOIN"
            sqlCommand = sqlCommand & " s3STOCKCOLOURS ON s3SAWLIST.COLOUR = s3STOCKCOLOURS.sCOLOURID ON s3STOCKLEVELS.sCOLOURID = s3STOCKCOLOURS.SYSID ON "
            sqlCommand = sqlCommand & " s3STOCKSTRUCTURE.sSTOCKID = s3STOCKDESCRIPTION.sSTOCKID"
            ' The assembled column list is spliced straight into the SELECT over the stock, colour
            ' and saw-list joins, limited by source code and saw-list SYSID.
            sqlCommand = sqlCommand & " WHERE SOURCODE = '" & sourceCode & "' AND S3SAWLIST.SYSID = " & stockSysID

            myStockLabelCommand.CommandText = sqlCommand
            myStockLabelReader = myStockLabelCommand.ExecuteReader()


            Dim idx As Integer

            While myStockLabelReader.Read()
                For idx = 0 To myStockLabelReader.FieldCount - 1

                    ' getFieldInfo is looked up by the result column's name. Its element 6 is used
                    ' as the X position and element 5 as the Y position when the value is drawn.
                    fieldArray = getFieldInfo(myStockLabelReader.GetName(idx), labelID)
                    Dim myLabel As New Label
                    myLabel.BackColor = Color.Transparent
                    fromArray = fieldArray(1).ToString.Split("."c)

                    myLabel.Text = myStockLabelReader(idx).ToString

                    ' Each column of every returned row is drawn at its stored position, so
                    ' several rows draw over each other at the same spots.
                    grfx.DrawString(myLabel.Text, myStockLabelFont, Brushes.Black, CInt(fieldArray(6)), CInt(fieldArray(5)))
                    myLabel.Width = myLabel.Text.Length * 3

                Next


            End While

            myStockLabelReader.Close()
        End If

            ' The second pass takes the non-barcode rows for the four route and work tables.
            sqlCommand = "SELECT * FROM AGSTOCKLABEL WHERE BBARCODE <> 'TRUE' AND SYSLABELTABLES = " & labelID & " AND "
            sqlCommand = sqlCommand & " STABNAME IN ('agStockStructure','agROUTETYPETYPES','agSTOCKWORKSUBSTYPE','s3ROUTESTAGES')"
            myStockLabelCmd.CommandText = sqlCommand
            myStockLabelReader = myStockLabelCmd.ExecuteReader()

            Dim routeFields As String = ""
            Dim procFields As String = ""
            Dim workX As Integer = 0, workY As Integer = 0, routeX As Integer = 0, routeY As Integer = 0

            While myStockLabelReader.Read()
                If s3GBCode.FixNullBool(myStockLabelReader("bLabel")) = False Then
                    ' Rows whose table name is not exactly "S3ROUTESTAGES" are collected as work
                    ' fields, and the rest as process fields. Within each group the position is
                    ' overwritten on every row, so the last row read sets where the combined
                    ' string is drawn.
                    If s3GBCode.FixNull(myStockLabelReader("sTabName")) <> "S3ROUTESTAGES" Then
                        routeFields = routeFields & myStockLabelReader("sFieldName") & ","
                        workX = CInt(myStockLabelReader("iXPos"))
                        workY = CInt(myStockLabelReader("iYPos"))
                    Else
                        procFields = procFields & myStockLabelReader("sFieldName") & ","
                        routeX = CInt(myStockLabelReader("iXPos"))
                        routeY = CInt(myStockLabelReader("iYPos"))
                    End If
                End If


            End While

            myStockLabelReader.Close()


            If routeFields <> "" Then
                routeFields = routeFields.Substring(0, routeFields.Length - 1)
                Dim workString As String

                ' All collected work fields are passed together, and their values come back as one
                ' string drawn at a single spot.
                workString = getWorkString(sourceCode, routeFields)

                ' Drawn at the position saved for the work fields.
                grfx.DrawString(workString, myStockLabelFont, Brushes.Black, workX, workY)

            End If

            If procFields <> "" Then
                procFields = procFields.Substring(0, procFields.Length - 1)

                ' The process field names become the SELECT list in getRoutingString, and the
                ' joined stage values are drawn as one line.
                Dim routingString As String = getRoutingString(sourceCode, procFields)

                grfx.DrawString(routingString, myStockLabelFont, Brushes.Black, routeX, routeY)

            End If

        ' The final pass draws one barcode image for each barcode row. Its position comes from
        ' getFieldInfo, in the same element order as the flat fields.
        sqlCommand = "SELECT * FROM AGSTOCKLABEL WHERE BBARCODE = 'TRUE' AND SYSLABELTABLES = " & labelID
        myStockLabelCommand.CommandText = sqlCommand
        myStockLabelReader = myStockLabelCommand.ExecuteReader
        While myStockLabelReader.Read()

            fieldArray = getFieldInfo(myStockLabelReader("sFieldName"), labelID)

            ' getBarCode receives the row's sysStockLabel key together with the same stock and
            ' source values. Its result is cast to a Metafile before drawing.
            Dim barCodeImage As System.Drawing.Imaging.Metafile = CType(getBarCode(myStockLabelReader("sysStockLabel"), stockSysID, sourceCode), System.Drawing.Imaging.Metafile)
            grfx.DrawImage(barCodeImage, CInt(fieldArray(6)), CInt(fieldArray(5)))

        End While

        myStockLabelReader.Close()
        myStockLabelFont.Dispose()

    End Sub

    Public Function getRoutingString(ByVal pCode As String, ByRef selFields As String) As String

        Dim i As Integer

        Dim myStockRouteReader As OleDbDataReader

        Dim sqlCommand As String = ""
        Dim myReturn As String = ""


        Dim stockID As Integer

        ' Single quotes in the source code are doubled before it is placed in the GetID filter
        ' that looks up SSTOCKID.
        stockID = s3GBCode.GetID("SSTOCKID", "S3STOCKDESCRIPTION", "SOURCODE = '" & Replace(pCode, "'", "''") & "'", myDAD)

        ' selFields is inserted as given, so it must be a comma-separated list of columns from the
        ' two joined routing tables.
        sqlCommand = "SELECT " & selFields & " FROM s3ROUTESTAGES, s3STOCKROUTING WHERE s3ROUTESTAGES.SYSID = s3STOCKROUTING.SSTAGE AND s3STOCKROUTING.SSTOCKID = " & stockID
        Dim myStockRouteCommand As New OleDbCommand(sqlCommand, myDAD.myOleConnection)
        myStockRouteReader = myStockRouteCommand.ExecuteReader()

        While myStockRouteReader.Read()
            For i = 0 To myStockRouteReader.FieldCount - 1

                ' Values from every row and every column are joined into one flat string, each
                ' followed by ", ".
                myReturn = myReturn & myStockRouteReader(i).ToString & ", "
            Next


        End While

        myStockRouteReader.Close()

        If myReturn <> "" Then
            ' Removes the final ", ". For example, stages "Cut" and "Weld" give "Cut, Weld". If no
            ' rows match, an empty string is returned.
            myReturn = myReturn.Substring(0, myReturn.Length - 2)
        End If

        Return myReturn

    End Function

#End Region


End Class
