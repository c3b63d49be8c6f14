''' <summary>The label designer (frmDesignLabel), opened from the main window's navigation bar.</summary>
Public Class DesignLabelTests

    ''' <summary>No labels or barcodes; stock K120 (stock 7) in colour Red on saw-list row 78920994,
    ''' the keys the preview reads.</summary>
    Private Sub MakeRows()
        ' to_regclass gives NULL when no table named agstocklabel exists. In that case the
        ' database is dropped and EnsureUser runs again before the DELETE loop below touches the
        ' label tables.
        Db.EnsureUser()
        If Db.Scalar("SELECT to_regclass('agstocklabel')::text") Is DBNull.Value Then Db.DropDatabase() : Db.EnsureUser()
        ' Every table the tests read is emptied first, so counts such as COUNT(*) = 0 and the
        ' one-entry label list hold no matter which Fact ran before.
        For Each t As String In {"aglabeltables", "agstocklabel", "agstocklabelbarcode", "s3stockstructure", "s3materialtype", "s3orderhanding", "s3stocklevels", "s3stockdescription", "s3colours", "s3sawlist", "s3stockcolours", "agstockstructure"}
            Db.Exec("DELETE FROM " & t)
        Next
        ' These rows form one chain of keys. Stock 7 points to material 1 and handing 1, and its
        ' stock level names colour id 5. s3stockcolours maps 5 to colour 3 (Red), and saw-list row
        ' 78920994 joins colour 3 to part 7. Changing one id without the matching ones breaks the
        ' chain.
        Db.Exec("INSERT INTO s3stockstructure (sstockid, smaterialtype, shanding) VALUES (7, 1, 1)")
        Db.Exec("INSERT INTO s3materialtype (sysid, sdescription) VALUES (1, 'Oak')")
        Db.Exec("INSERT INTO s3orderhanding (sysid, hcode) VALUES (1, 'L')")
        Db.Exec("INSERT INTO s3stockdescription (sstockid, sourcode) VALUES (7, 'K120')")
        Db.Exec("INSERT INTO s3stocklevels (sstockid, scolourid) VALUES (7, 5)")
        Db.Exec("INSERT INTO s3colours (sysid, cname) VALUES (3, 'Red')")
        Db.Exec("INSERT INTO s3sawlist (sysid, colour, part) VALUES (78920994, 3, 7)")
        Db.Exec("INSERT INTO s3stockcolours (sysid, scolourid) VALUES (5, 3)")
    End Sub

    Private Function Open(ByVal myMain As frmBellerophon) As frmDesignLabel
        ' First throws if no navigation item carries this caption, so a renamed caption fails here
        ' rather than later.
        Dim myItem = myMain.nbcMain.Controls.OfType(Of DevExpress.XtraNavBar.NavBarItem).First(Function(i) i.Caption = "Label Designer")
        ' The item's Tag, not its caption, is what OpenScreen is given to pick the screen.
        myMain.OpenScreen(myItem.Tag)
        ' Pumping lets the screen finish loading before the panel is searched for it.
        UI.Pump()
        ' Single throws when the panel holds no designer or more than one.
        Return myMain.PanelControl1.Controls.OfType(Of frmDesignLabel).Single
    End Function

    ''' <summary>A label row with its tables, as Create Label and Add Table leave it.</summary>
    Private Function MakeLabel(ByVal sName As String, ByVal sTables As String) As Integer
        ' The key is fixed at 9001, so each test makes at most one label this way. Other rows
        ' point at it through syslabeltables. The 400 by 300 size is what the pick test later
        ' expects pnlLabel to take.
        Db.Exec("INSERT INTO aglabeltables (syslabeltables, slabelname, slabeltables, ilabelwidth, ilabelheight) VALUES (9001, @p0, @p1, 400, 300)", sName, sTables)
        Return 9001
    End Function

    <Fact>
    Public Sub CreateLabelAddsItToTheList()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Open(myMain)
        ' With aglabeltables emptied, the combo holds only its empty entry.
        Assert.Equal(New String() {""}, f.cbLabels.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
        f.txtLabName.Text = "Door label"
        ' With the width cleared the label is refused with a message.
        f.txtLabelWidth.Text = ""
        ' Clearing first means the join below holds only the message raised by this click.
        UI.Answered.Clear()
        ' The OK answer is set before the click, because the message box appears while
        ' PerformClick runs.
        UI.AnswerBox("OK")
        f.btnCreateLabel.PerformClick()
        Assert.Equal("Error creating new label.", String.Join("|", UI.Answered))
        ' PostgreSQL's COUNT returns bigint, so the expected value is written as a Long (0L).
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM aglabeltables"))
        f.txtLabelWidth.Text = "320"
        f.txtLabelHeight.Text = "180"
        f.btnCreateLabel.PerformClick()
        ' The row's values joined with ':' give name, width and height in that order.
        Assert.Equal("Door label:320:180", String.Join(":", Db.Rows("SELECT slabelname, ilabelwidth, ilabelheight FROM aglabeltables").Rows(0).ItemArray))
        ' The new label is appended after the empty entry, so the list is now two long.
        Assert.Equal(New String() {"", "Door label"}, f.cbLabels.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>Raises a protected event method of a control, as the user's mouse or keys do.</summary>
    Private Sub Raise(ByVal myControl As Control, ByVal sMethod As String, ByVal e As EventArgs)
        ' The method is looked up by name, non-public instance binding, and a parameter list of
        ' e's runtime type. A MouseEventArgs therefore finds OnMouseDown(MouseEventArgs). If
        ' nothing matches, GetMethod returns Nothing and the Invoke throws.
        GetType(Control).GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(myControl, {e})
    End Sub

    ''' <summary>In the next lookup grid, ticks the rows of these tables and presses OK.</summary>
    Private Sub AnswerLookup(ByVal ParamArray sTables() As String)
        ' This must be called before the click that opens the lookup, because ShowDialog blocks
        ' the caller. WinForms timer ticks still run inside the modal message loop, so the handler
        ' can work the dialog.
        Dim myTimer As New Timer
        myTimer.Interval = 50
        AddHandler myTimer.Tick, Sub()
                                     For Each myForm As Form In Application.OpenForms
                                         Dim myGrid As DataGridView = myForm.Controls.OfType(Of DataGridView).FirstOrDefault
                                         ' Only a modal form with a DataGridView directly among
                                         ' its controls is taken to be the lookup. Until one
                                         ' appears, the timer keeps ticking every 50 ms.
                                         If Not myForm.Modal OrElse myGrid Is Nothing Then Continue For
                                         ' The timer is stopped before answering, so a later tick
                                         ' cannot act on another dialog.
                                         myTimer.Stop()
                                         For Each myRow As DataGridViewRow In myGrid.Rows
                                             ' Every row is set, so a table not named is unticked
                                             ' even if it started ticked. TABLE_NAME must be a
                                             ' column of the grid.
                                             myRow.Cells(0).Value = sTables.Contains(myRow.Cells("TABLE_NAME").Value.ToString)
                                         Next
                                         myForm.Controls.OfType(Of FlowLayoutPanel).Single.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                         ' Exit Sub ends the handler after the first matching form
                                         ' is answered.
                                         Exit Sub
                                     Next
                                 End Sub
        myTimer.Start()
    End Sub

    Private Function Pick(ByVal f As frmDesignLabel, ByVal sName As String) As frmDesignLabel
        ' IndexOf gives -1 for a name that is not listed, which clears the selection. Passing ""
        ' selects the empty entry, which the tests use to leave a label before picking it again.
        f.cbLabels.SelectedIndex = f.cbLabels.Properties.Items.IndexOf(sName)
        ' Pumping lets the selection handlers load the label's tables, fields and canvas before
        ' the form is returned.
        UI.Pump()
        Return f
    End Function

    Private Function Listed(ByVal myList As DevExpress.XtraEditors.CheckedListBoxControl) As String
        ' Items are read by index from 0 to ItemCount-1, so the leading "Select All" entry is part
        ' of the result.
        Return String.Join("|", Enumerable.Range(0, myList.ItemCount).Select(Function(i) myList.Items(i).ToString))
    End Function

    ''' <summary>The canvas as "type:text:x,y" in control order.</summary>
    Private Function Canvas(ByVal f As frmDesignLabel) As String
        ' A PictureBox reports its Tag (the barcode name) because it has no text. Other controls
        ' report their Text. A field at x 80 and y 10 reads "TextBox:S3COLOURS.CNAME:80,10".
        Return String.Join("|", f.pnlLabel.Controls.Cast(Of Control).Select(Function(c) c.GetType.Name & ":" & If(TypeOf c Is PictureBox, c.Tag, c.Text) & ":" & c.Left & "," & c.Top))
    End Function

    <Fact>
    Public Sub PickLabelShowsItsTablesFieldsLayoutAndForms()
        MakeRows()
        Dim iLabel As Integer = MakeLabel("Colour label", "s3colours")
        ' sforms is a comma list. Its names are what chLBForms shows ticked, checked at the end of
        ' this test.
        Db.Exec("UPDATE aglabeltables SET sforms = 'Machines,Stock Ranges' WHERE syslabeltables = @p0", iLabel)
        ' Row 1 is a caption (blabel true) and row 2 a field of S3COLOURS, both of label 9001.
        ' ixpos becomes Left and iypos becomes Top.
        Db.Exec("INSERT INTO agstocklabel (sysstocklabel, stabname, sfieldname, iwidth, iheight, iypos, ixpos, bbarcode, blabel, syslabeltables) VALUES (1, 'Colour:', 'Colour:', 60, 20, 10, 10, false, true, @p0), (2, 'S3COLOURS', 'CNAME', 100, 20, 10, 80, false, false, @p0)", iLabel)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Colour label")
        Assert.Equal("Select All|s3colours", Listed(f.chLBTables))
        ' The field list holds one TextBox per column of each label table: "TABLE.COLUMN" as text
        ' and the column type in Tag, in table column order.
        Assert.Equal("S3COLOURS.SYSID:int|S3COLOURS.CNAME:varchar|S3COLOURS.CDESCRIPTION:varchar|S3COLOURS.CCOLOR:int", String.Join("|", f.scrolLabel.Controls.OfType(Of TextBox).Select(Function(t) t.Text & ":" & t.Tag)))
        ' The caption's own text "Colour:" plus the ':' separator gives the doubled colon.
        Assert.Equal("TextBox:Colour::10,10|TextBox:S3COLOURS.CNAME:80,10", Canvas(f))
        Assert.Equal(New Size(400, 300), f.pnlLabel.Size)
        Assert.Equal("Colour label", f.txtLabName.Text)
        Assert.Equal("Machines|Stock Ranges", String.Join("|", f.chLBForms.CheckedItems.Cast(Of Object)))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub AddAndRemoveTablesAndAssignForms()
        MakeRows()
        MakeLabel("Stock label", "s3colours")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Stock label")
        ' The lookup answer is armed before Add Table is pressed, so the modal grid gets the two
        ' ticks and OK.
        AnswerLookup("s3sawlist", "s3stockdescription")
        f.btnAddTable.PerformClick()
        ' New tables are appended to the comma list after the existing one, in lookup order.
        Assert.Equal("s3colours,s3sawlist,s3stockdescription", Db.Scalar("SELECT slabeltables FROM aglabeltables"))
        Assert.Equal("Select All|s3colours|s3sawlist|s3stockdescription", Listed(f.chLBTables))
        ' Item 2 is s3sawlist, because item 0 of the list is "Select All".
        f.chLBTables.Items(2).CheckState = CheckState.Checked
        UI.AnswerBox("OK")
        f.btnDelTable.PerformClick()
        ' Only the ticked table is cut from slabeltables; the order of the rest is kept.
        Assert.Equal("s3colours,s3stockdescription", Db.Scalar("SELECT slabeltables FROM aglabeltables"))
        f.chLBForms.Items(1).CheckState = CheckState.Checked
        f.btnAddLabToForm.PerformClick()
        ' The saved sforms holds just the ticked form. Item 1 of chLBForms is "Sales Orders".
        Assert.Equal("Sales Orders", Db.Scalar("SELECT sforms FROM aglabeltables"))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub FieldsAndCaptionOnTheCanvasAreSavedAndComeBack()
        MakeRows()
        MakeLabel("Saw label", "s3stockdescription")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Saw label")
        Dim myField As TextBox = f.scrolLabel.Controls.OfType(Of TextBox).First(Function(t) t.Text = "S3STOCKDESCRIPTION.SOURCODE")
        ' A left button press on a field in the field list moves that TextBox onto the canvas, as
        ' the Assert.Same below checks.
        Raise(myField, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Same(f.pnlLabel, myField.Parent)
        ' The caption added here follows the field, so it is canvas control 1.
        f.btnAddLabel.PerformClick()
        Dim myCaption As TextBox = f.pnlLabel.Controls(1)
        myCaption.Text = "Code"
        f.btnAddLabel.PerformClick()
        ' A second caption is added and then removed with Delete, so only the field and "Code"
        ' reach the database.
        Raise(f.pnlLabel.Controls(2), "OnKeyDown", New KeyEventArgs(Keys.Delete))
        f.txtLabelWidth.Text = "350"
        f.txtLabelHeight.Text = "120"
        f.btnResizeLab.PerformClick()
        ' The canvas text is captured before saving, to compare with what the reload rebuilds.
        Dim sCanvas As String = Canvas(f)
        f.btnSaveLabel.PerformClick()
        ' A field row splits "TABLE.FIELD" into stabname and sfieldname with blabel False. A
        ' caption row stores its text in both columns with blabel True.
        Assert.Equal("S3STOCKDESCRIPTION:SOURCODE:False|Code:Code:True", String.Join("|", Db.Rows("SELECT stabname, sfieldname, blabel FROM agstocklabel ORDER BY sysstocklabel").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray))))
        Assert.Equal("350:120", String.Join(":", Db.Rows("SELECT ilabelwidth, ilabelheight FROM aglabeltables").Rows(0).ItemArray))
        ' Moving to the empty entry and back forces the label to be rebuilt from the saved rows,
        ' not from the live controls.
        Pick(f, "")
        Pick(f, "Saw label")
        Assert.Equal(sCanvas, Canvas(f))
        Assert.Equal(New Size(350, 120), f.pnlLabel.Size)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub BarcodeIsBuiltSavedEditedAndPutOnTheLabel()
        MakeRows()
        MakeLabel("Bar label", "s3stockdescription")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Bar label")
        f.cbBarCode.Checked = True
        ' Ticking the barcode box shows both panels of the split container.
        Assert.Equal(DevExpress.XtraEditors.SplitPanelVisibility.Both, f.spCLabel.PanelVisibility)
        ' Option 0 adds the typed text to the formula; option 1 adds the field selected in
        ' chFields.
        f.rdGrpBCAdd.SelectedIndex = 0
        f.txtBarCodeText.Text = "LBL"
        f.btnAddToBC.PerformClick()
        f.rdGrpBCAdd.SelectedIndex = 1
        f.chFields.SelectedIndex = f.chFields.FindStringExact("s3stockdescription.sourcode")
        f.btnAddToBC.PerformClick()
        f.txtBCName.Text = "Stock code"
        f.btnSaveBC.PerformClick()
        ' The formula is saved as its parts joined by commas.
        Assert.Equal("Stock code:LBL,s3stockdescription.sourcode", String.Join(":", Db.Rows("SELECT sbcname, sbcformula FROM agstocklabelbarcode").Rows(0).ItemArray))
        ' Edit: a click on the saved barcode loads it; saving again updates it
        f.lbBarCodes.SelectedIndex = 0
        Raise(f.lbBarCodes, "OnClick", EventArgs.Empty)
        ' The loaded formula is shown with spaces between its parts, not commas.
        Assert.Equal("LBL s3stockdescription.sourcode", f.txtBCFormula.Text)
        f.txtBCName.Text = "Stock code 2"
        f.btnSaveBC.PerformClick()
        ' string_agg over every row gives one name, so the second save updated the loaded barcode
        ' rather than adding a row.
        Assert.Equal("Stock code 2", Db.Scalar("SELECT string_agg(sbcname, ',') FROM agstocklabelbarcode"))
        ' On the label: a barcode picture, saved with its formula's key and rebuilt on the next pick
        f.lbBarCodes.SelectedIndex = 0
        UI.AnswerBox("OK")
        f.btnBarCode.PerformClick()
        ' The barcode lands at 0,30 and is listed by its name through the PictureBox Tag.
        Assert.Equal("PictureBox:Stock code 2:0,30", Canvas(f))
        Assert.IsType(Of Imaging.Metafile)(CType(f.pnlLabel.Controls(0), PictureBox).Image)
        f.btnSaveLabel.PerformClick()
        ' The label's barcode row keeps the barcode's key in sbcformulaid. The reload below uses
        ' it to draw the picture again.
        Assert.Equal(Db.Scalar("SELECT sysstocklabelbarcode FROM agstocklabelbarcode"), Db.Scalar("SELECT sbcformulaid FROM agstocklabel WHERE bbarcode AND stabname = 'Stock code 2'"))
        Pick(f, "")
        Pick(f, "Bar label")
        Assert.Equal("PictureBox:Stock code 2:0,30", Canvas(f))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub PreviewAndPrintLabelDrawCaptionFieldAndBarcode()
        MakeRows()
        Dim iLabel As Integer = MakeLabel("Preview label", "s3stockdescription")
        ' Barcode 50 is the one the label's row 3 names in sbcformulaid.
        Db.Exec("INSERT INTO agstocklabelbarcode (sysstocklabelbarcode, sbcname, sbcformula) VALUES (50, 'Code bars', 'LBL,s3stockdescription.sourcode')")
        ' This row links agstockstructure id 1 to stock 7, whose code is K120.
        Db.Exec("INSERT INTO agstockstructure (sysid, sstockid) VALUES (1, 7)")
        ' Another label's stock code sits elsewhere and is not drawn on this one.
        Db.Exec("INSERT INTO agstocklabel (sysstocklabel, stabname, sfieldname, iwidth, iheight, iypos, ixpos, bbarcode, blabel, sbcformulaid, syslabeltables) VALUES (4, 'S3STOCKDESCRIPTION', 'SOURCODE', 100, 20, 150, 400, false, false, 0, 9002)")
        ' The label has a caption at 10,10, the stock-code field at 200,10, and a 400 by 60
        ' barcode at 10,80.
        Db.Exec("INSERT INTO agstocklabel (sysstocklabel, stabname, sfieldname, iwidth, iheight, iypos, ixpos, bbarcode, blabel, sbcformulaid, syslabeltables) VALUES " &
                "(1, 'Code:', 'Code:', 60, 20, 10, 10, false, true, 0, @p0), (2, 'S3STOCKDESCRIPTION', 'SOURCODE', 100, 20, 10, 200, false, false, 0, @p0), (3, 'Code bars', 'Code bars', 400, 60, 80, 10, true, false, 50, @p0)", iLabel)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Preview label")
        f.btnPreview.PerformClick()
        ' The longer pump gives the preview form time to open before it is looked for.
        UI.Pump(300)
        Dim myView As frmImageView = Application.OpenForms.OfType(Of frmImageView).Single
        Assert.Equal("Close Preview|Print Label", String.Join("|", myView.Controls.OfType(Of Button).Select(Function(b) b.Text).OrderBy(Function(s) s)))
        ' What the preview paints: the caption, K120 and the bars, each at its place
        Dim myPicture As New Bitmap(600, 200)
        Using g As Graphics = Graphics.FromImage(myPicture)
            g.Clear(Color.White)
            f.generatePreview(g, iLabel)
        End Using
        ' A pixel with red below 100 counts as ink. White has red 255, so only dark drawing
        ' matches.
        Dim bInk = Function(r As Rectangle) Enumerable.Range(r.Left, r.Width).Any(Function(x) Enumerable.Range(r.Top, r.Height).Any(Function(y) myPicture.GetPixel(x, y).R < 100))
        Assert.True(bInk(New Rectangle(10, 10, 60, 25)))
        Assert.True(bInk(New Rectangle(200, 10, 60, 25)))
        ' The gap between the caption and the field stays blank, so each item is drawn only at its
        ' own x.
        Assert.False(bInk(New Rectangle(100, 10, 90, 25)))
        Assert.True(bInk(New Rectangle(100, 80, 100, 60)))
        ' Nothing appears at 400,150, where the 9002 label's field sits, so only this label's rows
        ' are drawn.
        Assert.False(bInk(New Rectangle(400, 150, 100, 25)))
        ' Print Label: the PDF printer's page holds the caption and the stock code
        Dim sBefore() As String = Printer.Pdfs
        myView.Controls.OfType(Of Button).First(Function(b) b.Text = "Print Label").PerformClick()
        Dim sText As String = Printer.NewPdfText(sBefore)
        Assert.Contains("Code:", sText)
        Assert.Contains("K120", sText)
        myView.Controls.OfType(Of Button).First(Function(b) b.Text = "Close Preview").PerformClick()
        Assert.True(myView.IsDisposed)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub RefusalsAndSelectAll()
        MakeRows()
        MakeLabel("Used label", "s3colours,s3sawlist")
        Db.Exec("UPDATE aglabeltables SET sforms = 'Machines'")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Used label")
        ' Select All ticks every table but itself
        f.chLBTables.Items(0).CheckState = CheckState.Checked
        Assert.Equal("s3colours|s3sawlist", String.Join("|", f.chLBTables.CheckedItems.Cast(Of Object)))
        UI.Answered.Clear()
        UI.AnswerBox("OK")
        ' Delete is refused because sforms still names Machines.
        f.btnDeleteLabel.PerformClick()
        ' Unticking the only form leaves none to add, so Add to Form is refused.
        f.chLBForms.Items(0).CheckState = CheckState.Unchecked
        UI.AnswerBox("OK")
        f.btnAddLabToForm.PerformClick()
        f.cbBarCode.Checked = True
        f.rdGrpBCAdd.SelectedIndex = 0
        f.txtBarCodeText.Text = "A B"
        UI.AnswerBox("OK")
        ' Text containing a space is refused. The "AB" retry is accepted with no message, so no
        ' answer is queued for it.
        f.btnAddToBC.PerformClick()
        f.txtBarCodeText.Text = "AB"
        f.btnAddToBC.PerformClick()
        UI.AnswerBox("OK")
        ' Saving with no barcode name is refused, so no barcode row is written.
        f.btnSaveBC.PerformClick()
        f.cbBarCode.Checked = False
        UI.AnswerBox("OK")
        ' The label has no agstocklabel rows, so Preview is refused.
        f.btnPreview.PerformClick()
        ' Answered keeps the five messages in the order the clicks raised them.
        Assert.Equal(New String() {"The label Used label is currently assigned to at least one form, please remove this label from those form(s) before removing the label.",
                                   "No form(s) have been selected.", "Please remove any spaces you have in the text.", "You haven't entered a name for the barcode.",
                                   "This label has no information on it and won't be displayed."}, UI.Answered.ToArray)
        Assert.Equal("Machines", Db.Scalar("SELECT sforms FROM aglabeltables"))
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM agstocklabelbarcode"))
        ' The accepted text is added after a space, the same space-separated form the formula box
        ' showed in the barcode test.
        Assert.Equal(" AB", f.txtBCFormula.Text)
        UI.CloseMain(myMain)
    End Sub
    <Fact>
    Public Sub DraggingMovesAndResizesBoxesAndTheCanvas()
        MakeRows()
        MakeLabel("Drag label", "s3colours")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Drag label")
        f.btnAddLabel.PerformClick()
        ' The new caption is the only control on the canvas, so it is control 0.
        Dim myBox As TextBox = f.pnlLabel.Controls(0)
        ' The event's own coordinates stay at 1,1 on every move. The asserted shifts come from
        ' Cursor.Position alone.
        Dim myLeft As MouseEventArgs = New MouseEventArgs(MouseButtons.Left, 0, 1, 1, 0)
        ' Drag moves the real pointer, pumps 50 ms, then raises a left-button mouse move on the
        ' control.
        Dim Drag = Sub(myControl As Control, x As Integer, y As Integer)
                       Cursor.Position = New Point(x, y)
                       UI.Pump(50)
                       Raise(myControl, "OnMouseMove", myLeft)
                   End Sub
        ' A left drag moves the box with the pointer
        Drag(myBox, 700, 400)
        Dim myAt As Point = myBox.Location
        ' The first drag only sets the starting point. Moving the pointer by 30,20 then moves the
        ' box by the same amount.
        Drag(myBox, 730, 420)
        Assert.Equal(New Point(myAt.X + 30, myAt.Y + 20), myBox.Location)
        ' Shift held: the drag resizes it
        Raise(myBox, "OnKeyDown", New KeyEventArgs(Keys.ShiftKey))
        Drag(myBox, 740, 440)
        Dim mySize As Size = myBox.Size
        ' With Shift held, a pointer move of 50,30 grows the box by 50,30 and leaves its location
        ' unchanged.
        Drag(myBox, 790, 470)
        Assert.Equal(New Size(mySize.Width + 50, mySize.Height + 30), myBox.Size)
        Assert.Equal(New Point(myAt.X + 30, myAt.Y + 20), myBox.Location)
        ' Releasing Shift returns later drags to moving.
        Raise(myBox, "OnKeyUp", New KeyEventArgs(Keys.ShiftKey))
        ' Dragging the canvas sizes it and shows the size
        Drag(f.pnlLabel, 900, 500)
        mySize = f.pnlLabel.Size
        Drag(f.pnlLabel, 940, 510)
        ' Dragging the canvas itself grows it by the pointer's move. The width and height boxes
        ' then show the new size.
        Assert.Equal(New Size(mySize.Width + 40, mySize.Height + 10), f.pnlLabel.Size)
        Assert.Equal(f.pnlLabel.Width.ToString, f.txtLabelWidth.Text)
        Assert.Equal(f.pnlLabel.Height.ToString, f.txtLabelHeight.Text)
        UI.CloseMain(myMain)
    End Sub
End Class
