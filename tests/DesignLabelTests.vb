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
End Class
