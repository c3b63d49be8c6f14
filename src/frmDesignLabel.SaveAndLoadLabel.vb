' Lets the user lay out a stock label on pnlLabel and store it in the database. Text boxes and
' barcode picture boxes are placed on the panel and moved with the mouse: each handler turns the
' screen cursor position into panel coordinates by subtracting the offsets of the surrounding
' ribbon, navigation bar, splitter and panel. saveLabelObjects turns each text box and barcode box
' into one AGSTOCKLABEL row and sends a single batch that replaces the label's rows and updates
' its AGLABELTABLES size and name. loadLabel reverses this, rebuilding the panel from those rows.
' getLabels fills the label list. All queries use myDAD.myOleConnection, which must already be
' open.
Imports System.Net.Mail
Imports System.Data.OleDb

Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports System.Reflection.Assembly
Partial Public Class frmDesignLabel
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Drags barcode picture boxes added by btnBarCode_Click while the left button is held.
    ''' Example: cursor X 700, nbcMain width 200, splitter 250 and panel X 10 give Left = 700 - 450
    ''' - 10 = 240. The Y value is worked out the same way from the ribbon height and the two panel
    ''' offsets.
    ''' </summary>
    Private Sub myTextBox_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
            ' sender is typed as Object, so Top and Left are set through late binding on whatever
            ' control raised the event.
            sender.top = Windows.Forms.Control.MousePosition.Y - myDAD.ribsMain.Height - myDAD.PanelControl1.Location.Y - pnlLabel.Location.Y
            sender.left = Windows.Forms.Control.MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition) - pnlLabel.Location.X
            ' Shows the raw screen cursor position, not the converted panel position, in the
            ' form's TextBox1 as a readout.
            TextBox1.Text = "M X: " & Windows.Forms.Control.MousePosition.X & " - M Y: " & Windows.Forms.Control.MousePosition.Y
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' A left click re-registers the box's handlers and appends it to pnlLabel below the last
    ''' control. A right click shows its Tag.
    ''' </summary>
    Private Sub myTextBox_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim TextBox1 As New TextBox
            ' The local TextBox1 hides the form's field of the same name and from here refers to
            ' the clicked box.
            TextBox1 = sender

            TextBox1.Multiline = True
            ' Each handler is removed before it is added again, so repeated clicks never attach it
            ' twice.
            RemoveHandler TextBox1.KeyDown, AddressOf myTextBox_KeyDown
            RemoveHandler TextBox1.KeyUp, AddressOf myTextBox_KeyUp
            RemoveHandler TextBox1.MouseMove, AddressOf myTextBox_MouseMove2
            RemoveHandler TextBox1.MouseDown, AddressOf myTextBox_MouseDown
            AddHandler TextBox1.KeyDown, AddressOf myTextBox_KeyDown
            AddHandler TextBox1.KeyUp, AddressOf myTextBox_KeyUp
            AddHandler TextBox1.MouseMove, AddressOf myTextBox_MouseMove2
            AddHandler TextBox1.MouseDown, AddressOf myTextBox_MouseDown
            If pnlLabel.Controls.Count > 0 Then
                ' The box goes 15 px under the last control in the collection, at the same X. A
                ' last control at (20, 100) with height 30 places it at (20, 145).
                Dim myLastBox As Object = pnlLabel.Controls(pnlLabel.Controls.Count - 1)
                Dim iX As Integer = myLastBox.location.x
                Dim iY As Integer = myLastBox.location.y + myLastBox.height + 15
                pnlLabel.Controls.Add(TextBox1)
                TextBox1.Location = New Point(iX, iY)
            Else
                ' On an empty canvas the box starts 5 px in from the panel's top-left corner.
                Dim iX As Integer = 5
                Dim iY As Integer = 5
                pnlLabel.Controls.Add(TextBox1)
                TextBox1.Location = New Point(iX, iY)
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' Boxes built by loadLabel carry the Tag "Label" or "TextBox".
            MsgBox("Data Type: " & sender.tag)
        End If

    End Sub

    ''' <summary>
    ''' Builds a barcode image from txtBCFormula.Text and adds it at X 0, 30 px below the lowest
    ''' control top. Only the top edges count, so controls at Y 10 and Y 80 put the barcode at Y
    ''' 110.
    ''' </summary>
    Private Sub btnBarCode_Click(sender As System.Object, e As System.EventArgs) Handles btnBarCode.Click
        Dim PictureBox1 As New PictureBox
        AddHandler PictureBox1.MouseMove, AddressOf myTextBox_MouseMove
        ' These two settings change before the confirmation prompt, so they stay changed even if
        ' the user cancels.
        cbBarCode.Checked = True
        rdGrpBCAdd.SelectedIndex = 2
        If s3GBCode.cMsgBox("OK", "Cancel", "Please confirm that you wish to add the bar code " & lbBarCodes.SelectedItem & " to the label?", "Confirm Bar Code", False, False) = System.Windows.Forms.DialogResult.OK Then
            ' Without a selected barcode name, nothing is added, because the Tag below needs it.
            If lbBarCodes.SelectedIndex > -1 And lbBarCodes.ItemCount > 0 Then
                Dim BarCodeBox As New IDAutomation.Windows.Forms.LinearBarCode.Barcode()
                BarCodeBox.DataToEncode = txtBCFormula.Text
                Dim BarCodeImage As Imaging.Metafile = BarCodeBox.Picture

                Dim iY As Integer = 0

                For cnt As Integer = 0 To pnlLabel.Controls.Count - 1
                    If pnlLabel.Controls(cnt).Location.Y > iY Then
                        iY = pnlLabel.Controls(cnt).Location.Y
                    End If
                Next
                PictureBox1.Location = New Point(0, iY + 30)
                ' saveLabelObjects looks the barcode's formula ID up by this name.
                PictureBox1.Tag = lbBarCodes.SelectedItem
                PictureBox1.BackColor = Color.White
                PictureBox1.SizeMode = PictureBoxSizeMode.Zoom

                PictureBox1.Image = BarCodeImage
                PictureBox1.Width = 400
                pnlLabel.Controls.Add(PictureBox1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes every text box and picture box on pnlLabel back to the database for labelID in one
    ''' command: a DELETE of the label's rows, one INSERT per control, then an UPDATE of the label's
    ''' size and name. A labelID of 0 or less skips all database work.
    ''' </summary>
    Public Sub saveLabelObjects(ByVal labelID As Integer)
        Dim Sql As New OleDb.OleDbCommand
        Sql.Connection = myDAD.myOleConnection
        Dim myJustRun As Object

        Dim existingObj As String = "DELETE FROM AGSTOCKLABEL WHERE SYSLABELTABLES = " & labelID & ";"
        Dim strSplit(2) As String
        Dim fullObj As String = ""
        Dim altObj As String = ""
        Dim isBarCode As Boolean = False
        Dim isLabel As Boolean = False
        Dim bcFormulaID As Integer = 0

        If labelID > 0 Then
            For cnt As Integer = 0 To pnlLabel.Controls.Count - 1
                myJustRun = pnlLabel.Controls(cnt)

                bcFormulaID = 0
                Dim mytest As String = myJustRun.GetType().ToString
                Dim mytestType As String = myJustRun.GetType().ToString
                If mytestType = "System.Windows.Forms.TextBox" Then
                    ' A "Label" box stores its free text in both name columns. Any other text box
                    ' must hold "Table.Field": "STOCK.DESCRIPTION" becomes STABNAME "STOCK" and
                    ' SFIELDNAME "DESCRIPTION". Text with no dot makes strSplit(1) raise an
                    ' exception that is not caught here.
                    If myJustRun.tag.ToString() = "Label" Then
                        fullObj = myJustRun.text.ToString()
                        altObj = fullObj
                        isLabel = True
                        isBarCode = False
                    Else
                        fullObj = myJustRun.text.ToString()
                        strSplit = fullObj.Split(".")
                        fullObj = strSplit(1)
                        altObj = strSplit(0)
                        isBarCode = False
                        isLabel = False
                    End If
                ElseIf mytestType = "System.Windows.Forms.PictureBox" Then
                    ' The barcode name in Tag goes into both columns, and loadLabel later uses
                    ' STABNAME as both the data to encode and the Tag.
                    bcFormulaID = s3GBCode.FixNullInt(s3GBCode.GetID("SYSSTOCKLABELBARCODE", "AGSTOCKLABELBARCODE", "SBCNAME = '" & Replace(CStr(myJustRun.TAG), "'", "''") & "'", myDAD))
                    fullObj = myJustRun.tag
                    strSplit = fullObj.Split(".")
                    fullObj = fullObj
                    altObj = fullObj
                    isBarCode = True
                    isLabel = False
                End If

                existingObj = existingObj & "INSERT INTO AGSTOCKLABEL(SYSSTOCKLABEL, STABNAME, SFIELDNAME, IWIDTH, IHEIGHT, IYPOS, IXPOS, BBARCODE,bLabel, sBCFormulaID, SYSLABELTABLES) VALUES "
                ' Each row gets a fresh key from GetNewSeed. The two Boolean flags become the
                ' strings 'True' or 'False' through concatenation.
                existingObj = existingObj & " (" & s3GBCode.GetNewSeed(myDAD) & ",'" & Replace(altObj, "'", "''") & "','" & Replace(fullObj, "'", "''") & "'," & myJustRun.WIDTH & "," & myJustRun.HEIGHT & "," & myJustRun.location.y & "," & myJustRun.location.x & ",'" & isBarCode & "','" & isLabel & "','" & bcFormulaID & "'," & labelID & ");"

            Next

            ' existingObj always starts with the DELETE, so this branch always runs. An empty
            ' panel therefore clears the label's rows and still updates its size.
            If existingObj <> "" Then
                existingObj = existingObj & "UPDATE AGLABELTABLES SET ILABELWIDTH = " & pnlLabel.Width & ", ILABELHEIGHT = " & pnlLabel.Height & ", SLABELNAME = '" & Replace(txtLabName.Text, "'", "''") & "' WHERE SYSLABELTABLES = " & labelID
                Sql.CommandText = existingObj
                Try
                    ' The whole batch runs as one command, and its return value is not used.
                    Sql.ExecuteScalar()

                    ' The combo text is kept across formStart so the same label name is selected
                    ' again before getLabelTables runs.
                    Dim cbTxt As String = cbLabels.Text
                    formStart()
                    cbLabels.Text = cbTxt
                    getLabelTables()
                Catch ex As Exception
                    s3GBCode.cMsgBoxOK("OK", ex.ToString, "Error Saving Label", True, True)
                End Try
            End If
        End If
        ' The command is disposed on both the success path and the error path.
        Sql.Dispose()

    End Sub

    ''' <summary>
    ''' The ID comes from the name in cbLabels, while the saved name comes from txtLabName.
    ''' Selecting a label and editing txtLabName therefore renames it.
    ''' </summary>
    Private Sub btnSaveLabel_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveLabel.Click
        Dim labelID As Integer = s3GBCode.GetID("SYSLABELTABLES", "AGLABELTABLES", "SLABELNAME = '" + Replace(cbLabels.Text, "'", "''") + "'", myDAD)
        saveLabelObjects(labelID)
    End Sub
    ''' <summary>
    ''' Lists every label name after a blank first entry, so index 0 means no label is selected.
    ''' </summary>
    Public Sub getLabels()
        Dim sqlQuery As String = "SELECT SLABELNAME from AGLABELTABLES"
        Dim dbComm As New OleDbCommand(sqlQuery, myDAD.myOleConnection)
        Dim dbReader As OleDbDataReader = dbComm.ExecuteReader()

        cbLabels.Properties.Items.Clear()
        cbLabels.Properties.Items.Add("")
        Do While dbReader.Read()
            cbLabels.Properties.Items.Add(dbReader("SLABELNAME"))
        Loop
        dbReader.Close()
        dbComm.Dispose()
        cbLabels.Text = ""
        cbLabels.SelectedIndex = 0
        getLabelTables()

    End Sub
    ''' <summary>
    ''' Clears pnlLabel and rebuilds it from the label's AGSTOCKLABEL rows. Text rows become
    ''' multiline boxes, and barcode rows become zoomed picture boxes with their own drag and
    ''' double-click handlers. The panel size then comes from the AGLABELTABLES row.
    ''' </summary>
    Public Sub loadLabel(ByVal sLabelName As String)
        Dim labelID As Integer = s3GBCode.GetID("SYSLABELTABLES", "AGLABELTABLES", "SLABELNAME = '" + Replace(sLabelName, "'", "''") + "'", myDAD)
        Dim sqlQuery As String = "SELECT * from agSTOCKLABEL WHERE SYSLABELTABLES = '" & labelID & "'"
        Dim dbComm As New OleDbCommand(sqlQuery, myDAD.myOleConnection)
        Dim dbReader As OleDbDataReader = dbComm.ExecuteReader()

        pnlLabel.Controls.Clear()
        Do While dbReader.Read()
            If Not s3GBCode.FixNullBool(dbReader("bBarCode")) Then
                Dim myTextBox As New TextBox

                myTextBox.Multiline = True


                If Not s3GBCode.FixNullBool(dbReader("bLabel")) Then
                    ' Field boxes are rebuilt as "Table.Field", the format saveLabelObjects splits
                    ' on. They are read-only so the user cannot edit the reference.
                    myTextBox.Text = dbReader("sTabName") & "." & dbReader("sFieldName")
                    myTextBox.Tag = "TextBox"
                    myTextBox.ReadOnly = True
                Else
                    myTextBox.Text = dbReader("sFieldName")
                    myTextBox.Tag = "Label"
                    myTextBox.BackColor = Color.LightGray
                    myTextBox.ReadOnly = False
                End If

                myTextBox.Location = New Point(s3GBCode.FixNullInt(dbReader("iXPos")), s3GBCode.FixNullInt(dbReader("iYPos")))
                myTextBox.Size = New Size(s3GBCode.FixNullInt(dbReader("iWidth")), s3GBCode.FixNullInt(dbReader("iHeight")))
                pnlLabel.Controls.Add(myTextBox)
                AddHandler myTextBox.MouseMove, AddressOf myTextBox_MouseMove2
                AddHandler myTextBox.KeyDown, AddressOf myTextBox_KeyDown
                AddHandler myTextBox.KeyUp, AddressOf myTextBox_KeyUp
                AddHandler myTextBox.DoubleClick, AddressOf myChild
            Else
                If s3GBCode.FixNullBool(dbReader("bBarCode")) Then
                    Dim BarCodeBox As New PictureBox()
                    Dim BarCode As New IDAutomation.Windows.Forms.LinearBarCode.Barcode()
                    BarCode.DataToEncode = dbReader("sTabName")
                    BarCodeBox.Tag = dbReader("sTabName")
                    Dim BarCodeImage As Imaging.Metafile = BarCode.Picture

                    BarCodeBox.BackColor = Color.White
                    BarCodeBox.SizeMode = PictureBoxSizeMode.Zoom

                    BarCodeBox.Image = BarCodeImage
                    BarCodeBox.Width = s3GBCode.FixNullInt(dbReader("iWidth"))
                    BarCodeBox.Height = s3GBCode.FixNullInt(dbReader("iHeight"))

                    BarCodeBox.Location = New Point(s3GBCode.FixNullInt(dbReader("iXPos")), s3GBCode.FixNullInt(dbReader("iYPos")))

                    pnlLabel.Controls.Add(BarCodeBox)
                    AddHandler BarCodeBox.MouseMove, AddressOf myBarCodeBox_MouseMove
                    AddHandler BarCodeBox.DoubleClick, AddressOf myParent
                End If
            End If
        Loop
        dbReader.Close()
        ' The first reader is closed before the same command is reused for a second reader.
        sqlQuery = "SELECT * FROM AGLABELTABLES WHERE SYSLABELTABLES = " & labelID
        dbComm.CommandText = sqlQuery
        dbReader = dbComm.ExecuteReader()
        Do While dbReader.Read()
            ' The size text boxes mirror the loaded panel size.
            pnlLabel.Width = dbReader("iLabelWidth")
            pnlLabel.Height = dbReader("iLabelHeight")
            txtLabName.Text = dbReader("sLabelName")
            txtLabelHeight.Text = pnlLabel.Height
            txtLabelWidth.Text = pnlLabel.Width
        Loop
        dbReader.Close()
    End Sub
    ''' <summary>
    ''' A left drag moves the barcode box, and a right drag resizes it. Height and width are set to
    ''' the cursor's position measured from the panel origin, not from the box's own corner. A box
    ''' at Y 100 with the cursor at panel Y 160 gets height 160.
    ''' </summary>
    Private Sub myBarCodeBox_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
            sender.top = Windows.Forms.Control.MousePosition.Y - myDAD.ribsMain.Height - myDAD.PanelControl1.Location.Y - pnlLabel.Location.Y
            sender.left = Windows.Forms.Control.MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition) - pnlLabel.Location.X
            System.Windows.Forms.Cursor.Current = Cursors.Default
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            sender.height = Windows.Forms.Control.MousePosition.Y - myDAD.ribsMain.Height - myDAD.PanelControl1.Location.Y - pnlLabel.Location.Y
            sender.width = Windows.Forms.Control.MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition) - pnlLabel.Location.X
        End If

    End Sub

    ''' <summary>
    ''' Resizes the label canvas so its bottom-right corner follows the cursor. Docking is turned
    ''' off first so the new size sticks. Example: a cursor at panel position (300, 120) sets width
    ''' 300 and height 120, and those values are copied to txtLabelWidth and txtLabelHeight.
    ''' </summary>
    Private Sub pnlLabel_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlLabel.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
            pnlLabel.Dock = DockStyle.None

            sender.height = Windows.Forms.Control.MousePosition.Y - myDAD.ribsMain.Height - myDAD.PanelControl1.Location.Y - pnlLabel.Location.Y
            sender.width = Windows.Forms.Control.MousePosition.X - (myDAD.nbcMain.Width + splCLabel.SplitterPosition) - pnlLabel.Location.X
            txtLabelHeight.Text = sender.height
            txtLabelWidth.Text = sender.width
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub
End Class
