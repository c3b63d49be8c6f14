''' <summary>The label designer (frmDesignLabel), opened from the main window's navigation bar.</summary>
Public Class DesignLabelTests

    ''' <summary>No labels or barcodes; stock K120 (stock 7) in colour Red on saw-list row 78920994,
    ''' the keys the preview reads.</summary>
    Private Sub MakeRows()
        Db.EnsureUser()
        If Db.Scalar("SELECT to_regclass('agstocklabel')::text") Is DBNull.Value Then Db.DropDatabase() : Db.EnsureUser()
        For Each t As String In {"aglabeltables", "agstocklabel", "agstocklabelbarcode", "s3stockstructure", "s3materialtype", "s3orderhanding", "s3stocklevels", "s3stockdescription", "s3colours", "s3sawlist", "s3stockcolours"}
            Db.Exec("DELETE FROM " & t)
        Next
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
        Dim myItem = myMain.nbcMain.Controls.OfType(Of DevExpress.XtraNavBar.NavBarItem).First(Function(i) i.Caption = "Label Designer")
        myMain.OpenScreen(myItem.Tag)
        UI.Pump()
        Return myMain.PanelControl1.Controls.OfType(Of frmDesignLabel).Single
    End Function

    ''' <summary>A label row with its tables, as Create Label and Add Table leave it.</summary>
    Private Function MakeLabel(ByVal sName As String, ByVal sTables As String) As Integer
        Db.Exec("INSERT INTO aglabeltables (syslabeltables, slabelname, slabeltables, ilabelwidth, ilabelheight) VALUES (9001, @p0, @p1, 400, 300)", sName, sTables)
        Return 9001
    End Function

    <Fact>
    Public Sub CreateLabelAddsItToTheList()
        MakeRows()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Open(myMain)
        Assert.Equal(New String() {""}, f.cbLabels.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
        f.txtLabName.Text = "Door label"
        f.txtLabelWidth.Text = "320"
        f.txtLabelHeight.Text = "180"
        f.btnCreateLabel.PerformClick()
        Assert.Equal("Door label:320:180", String.Join(":", Db.Rows("SELECT slabelname, ilabelwidth, ilabelheight FROM aglabeltables").Rows(0).ItemArray))
        Assert.Equal(New String() {"", "Door label"}, f.cbLabels.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
        UI.CloseMain(myMain)
    End Sub

    ''' <summary>Raises a protected event method of a control, as the user's mouse or keys do.</summary>
    Private Sub Raise(ByVal myControl As Control, ByVal sMethod As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(myControl, {e})
    End Sub

    ''' <summary>In the next lookup grid, chooses the rows of these tables and presses OK.</summary>
    Private Sub AnswerLookup(ByVal ParamArray sTables() As String)
        Dim myTimer As New Timer
        myTimer.Interval = 50
        AddHandler myTimer.Tick, Sub()
                                     For Each myForm As Form In Application.OpenForms
                                         Dim myGrid As DataGridView = myForm.Controls.OfType(Of DataGridView).FirstOrDefault
                                         If Not myForm.Modal OrElse myGrid Is Nothing Then Continue For
                                         myTimer.Stop()
                                         For Each myRow As DataGridViewRow In myGrid.Rows
                                             myRow.Selected = sTables.Contains(myRow.Cells("TABLE_NAME").Value.ToString)
                                         Next
                                         myForm.Controls.OfType(Of FlowLayoutPanel).Single.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                         Exit Sub
                                     Next
                                 End Sub
        myTimer.Start()
    End Sub

    Private Function Pick(ByVal f As frmDesignLabel, ByVal sName As String) As frmDesignLabel
        f.cbLabels.SelectedIndex = f.cbLabels.Properties.Items.IndexOf(sName)
        UI.Pump()
        Return f
    End Function

    Private Function Listed(ByVal myList As DevExpress.XtraEditors.CheckedListBoxControl) As String
        Return String.Join("|", Enumerable.Range(0, myList.ItemCount).Select(Function(i) myList.Items(i).ToString))
    End Function

    ''' <summary>The canvas as "type:text:x,y" in control order.</summary>
    Private Function Canvas(ByVal f As frmDesignLabel) As String
        Return String.Join("|", f.pnlLabel.Controls.Cast(Of Control).Select(Function(c) c.GetType.Name & ":" & If(TypeOf c Is PictureBox, c.Tag, c.Text) & ":" & c.Left & "," & c.Top))
    End Function

    <Fact>
    Public Sub PickLabelShowsItsTablesFieldsLayoutAndForms()
        MakeRows()
        Dim iLabel As Integer = MakeLabel("Colour label", "s3colours")
        Db.Exec("UPDATE aglabeltables SET sforms = 'Machines,Stock Ranges' WHERE syslabeltables = @p0", iLabel)
        Db.Exec("INSERT INTO agstocklabel (sysstocklabel, stabname, sfieldname, iwidth, iheight, iypos, ixpos, bbarcode, blabel, syslabeltables) VALUES (1, 'Colour:', 'Colour:', 60, 20, 10, 10, false, true, @p0), (2, 'S3COLOURS', 'CNAME', 100, 20, 10, 80, false, false, @p0)", iLabel)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmDesignLabel = Pick(Open(myMain), "Colour label")
        Assert.Equal("Select All|s3colours", Listed(f.chLBTables))
        Assert.Equal("S3COLOURS.SYSID:int|S3COLOURS.CNAME:varchar|S3COLOURS.CDESCRIPTION:varchar|S3COLOURS.CCOLOR:int", String.Join("|", f.scrolLabel.Controls.OfType(Of TextBox).Select(Function(t) t.Text & ":" & t.Tag)))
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
        AnswerLookup("s3sawlist", "s3stockdescription")
        f.btnAddTable.PerformClick()
        Assert.Equal("s3colours,s3sawlist,s3stockdescription", Db.Scalar("SELECT slabeltables FROM aglabeltables"))
        Assert.Equal("Select All|s3colours|s3sawlist|s3stockdescription", Listed(f.chLBTables))
        f.chLBTables.Items(2).CheckState = CheckState.Checked
        UI.AnswerBox("OK")
        f.btnDelTable.PerformClick()
        Assert.Equal("s3colours,s3stockdescription", Db.Scalar("SELECT slabeltables FROM aglabeltables"))
        f.chLBForms.Items(1).CheckState = CheckState.Checked
        f.btnAddLabToForm.PerformClick()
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
        Raise(myField, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Same(f.pnlLabel, myField.Parent)
        f.btnAddLabel.PerformClick()
        Dim myCaption As TextBox = f.pnlLabel.Controls(1)
        myCaption.Text = "Code"
        f.btnAddLabel.PerformClick()
        Raise(f.pnlLabel.Controls(2), "OnKeyDown", New KeyEventArgs(Keys.Delete))
        f.txtLabelWidth.Text = "350"
        f.txtLabelHeight.Text = "120"
        f.btnResizeLab.PerformClick()
        Dim sCanvas As String = Canvas(f)
        f.btnSaveLabel.PerformClick()
        Assert.Equal("S3STOCKDESCRIPTION:SOURCODE:False|Code:Code:True", String.Join("|", Db.Rows("SELECT stabname, sfieldname, blabel FROM agstocklabel ORDER BY sysstocklabel").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray))))
        Assert.Equal("350:120", String.Join(":", Db.Rows("SELECT ilabelwidth, ilabelheight FROM aglabeltables").Rows(0).ItemArray))
        Pick(f, "")
        Pick(f, "Saw label")
        Assert.Equal(sCanvas, Canvas(f))
        Assert.Equal(New Size(350, 120), f.pnlLabel.Size)
        UI.CloseMain(myMain)
    End Sub
End Class
