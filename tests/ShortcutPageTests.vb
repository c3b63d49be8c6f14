''' <summary>The top menu, the shortcuts screen, the main window's desktop and CanUserAccess.</summary>
Public Class ShortcutPageTests
    ''' <summary>
    ''' User 1 may open two screens: My Shortcuts through a group (button 3021) and Label Designer
    ''' directly (3022); its group button 3023 has an agUSERSECEX row. Three shortcuts, shown.
    ''' </summary>
    Private Sub MakeRows(ByVal bShow As Boolean)
        ' The deletes cover only sysid 3000 to 3999, user 1 and the shortcuts of users 1 and 2, so
        ' rows outside that range survive between tests.
        Db.EnsureUser()
        For Each sTable As String In {"s3securitymodules", "s3securityforms", "s3securitybuttons", "agusersecex", "agusersecgroupbtns"}
            Db.Exec("DELETE FROM " & sTable & " WHERE sysid BETWEEN 3000 AND 3999")
        Next
        Db.Exec("DELETE FROM s3securityaccess WHERE userid = 1")
        Db.Exec("DELETE FROM agusersecingroups WHERE iuserid = 1")
        Db.Exec("DELETE FROM s3shortcuts WHERE userid IN (1, 2)")
        Db.Exec("DELETE FROM s3usercustom WHERE userid = 1")
        Db.Exec("INSERT INTO s3securitymodules (sysid, mmodulename) VALUES (3001, 'Office')")
        Db.Exec("INSERT INTO s3securityforms (sysid, sscreenname, sformname, mmoduleid) VALUES (3011, 'My Shortcuts', 'frmShortcutPage', 3001), (3012, 'Label Designer', 'frmDesignLabel', 3001)")
        ' Button 3021 opens My Shortcuts, and buttons 3022 and 3023 belong to Label Designer;
        ' CanUserAccess asks for them by bbuttonsysname.
        Db.Exec("INSERT INTO s3securitybuttons (sysid, fformid, fmoduleid, bbuttonname, bbuttonsysname) VALUES (3021, 3011, 3001, 'Open', 'btnOpen'), (3022, 3012, 3001, 'Open', 'btnOpen'), (3023, 3012, 3001, 'Delete', 'btnDelete')")
        Db.Exec("INSERT INTO agusersecingroups (sysid, iuserid, sysusersecgroups) VALUES (3031, 1, 3041)")
        ' Group 3041, which user 1 is in, grants buttons 3021 and 3023.
        Db.Exec("INSERT INTO agusersecgroupbtns (sysid, sysusersecgroups, ibtnid) VALUES (3051, 3041, 3021), (3052, 3041, 3023)")
        Db.Exec("INSERT INTO s3securityaccess (sysid, userid, ooptionid) VALUES (3061, 1, 3022)")
        ' The agusersecex row removes 3023 from user 1, even though the group grants it.
        Db.Exec("INSERT INTO agusersecex (sysid, iuserid, ibtnid) VALUES (3071, 1, 3023)")
        Db.Exec("INSERT INTO s3shortcuts (sysshortcuts, scname, scicon, userid, formid, formname) VALUES " &
                "(11, 'Shorts', 0, 1, 'My Shortcuts', 'frmShortcutPage'), (12, 'Labels', 2, 1, 'Label Designer', 'frmDesignLabel'), (13, 'Third', 5, 1, 'My Shortcuts', 'frmShortcutPage')")
        ' bShow becomes the user's showshortcuts setting, which decides whether the main window
        ' shows the desktop shortcuts.
        Db.Exec("INSERT INTO s3usercustom (userid, showshortcuts) VALUES (1, @p0)", bShow)
    End Sub

    Private Function Open(ByVal myMain As frmBellerophon) As frmShortcutPage
        myMain.OpenScreen("frmShortcutPage")
        UI.Pump()
        ' First, rather than Single, leaves the count check to the tests that reopen the screen.
        Return myMain.PanelControl1.Controls.OfType(Of frmShortcutPage).First
    End Function

    Private Function Names(ByVal myList As ListBox) As String
        ' GetItemText gives the text each item displays, and TrimEnd drops trailing padding so the
        ' names compare as plain words.
        Return String.Join("|", Enumerable.Range(0, myList.Items.Count).Select(Function(i) myList.GetItemText(myList.Items(i)).TrimEnd))
    End Function

    Private Function Desktop(ByVal myMain As frmBellerophon) As String
        ' The main window's desktop is its FlowLayoutPanel1, and each shortcut there shows its
        ' name as Text, in panel order.
        Return String.Join("|", myMain.FlowLayoutPanel1.Controls.Cast(Of Control).Select(Function(c) c.Text))
    End Function

    ''' <summary>Raises a protected On... event of a control, as the mouse does.</summary>
    Private Sub Raise(ByVal myControl As Control, ByVal sEvent As String)
        ' GetMethod on the runtime type with NonPublic reaches the protected On... handler, and
        ' the single EventArgs argument fits OnClick, OnMouseHover and OnDoubleClick.
        myControl.GetType.GetMethod(sEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myControl, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub OpenListsScreensShortcutsAndPreviewThenCloseClearsFlag()
        MakeRows(True)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        Assert.True(myMain.bMyShorts)
        ' Both screens are listed, sorted by name: Label Designer is allowed by 3022 directly, and
        ' My Shortcuts by 3021 through the group.
        Assert.Equal("Label Designer|My Shortcuts", Names(f.ListBoxControl1))
        Assert.Equal("Currently (2) forms available", f.LabelControl1.Text)
        Assert.Equal("Shorts|Labels|Third", Names(f.ListBoxControl4))
        Assert.Equal("Currently (3) shortcuts saved", f.LabelControl6.Text)
        ' The page's own FlowLayoutPanel1 holds one preview per saved shortcut, three here.
        Assert.Equal(3, f.FlowLayoutPanel1.Controls.Count)
        Assert.True(myMain.FlowLayoutPanel1.Visible)
        UI.Answered.Clear()
        UI.AnswerBox("Ok")
        ' Clicking the second preview (Labels) only shows a message naming the shortcut; it does
        ' not open the screen.
        Raise(f.FlowLayoutPanel1.Controls(1), "OnClick")
        Assert.Equal("Shortcut opens Labels form when clicked ", UI.Answered(0))
        myMain.OpenScreen("frmShortcutPage")
        ' Opening the screen again leaves one instance in PanelControl1.
        Assert.Equal(1, myMain.PanelControl1.Controls.OfType(Of frmShortcutPage).Count)
        f.Close()
        UI.Pump()
        Assert.True(f.IsDisposed)
        Assert.False(myMain.bMyShorts)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub CreateShortcutNeedsScreenAndIconThenSavesIt()
        MakeRows(True)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        f.newShortcutBtn.PerformClick()
        UI.Answered.Clear()
        UI.AnswerBox("Ok")
        f.previewShortcutBtn.PerformClick()
        ' Previewing with no screen or icon chosen gives this warning, and the preview panel stays
        ' hidden.
        Assert.Equal("Please select a valid screen and an icon", UI.Answered(0))
        Assert.False(f.PanelControl2.Visible)
        f.ListBoxControl1.SelectedIndex = 1
        ' The icon's list index is what gets saved as scicon, 4 here.
        f.ImageListBoxControl1.SelectedIndex = 4
        f.previewShortcutBtn.PerformClick()
        Assert.True(f.PanelControl2.Visible)
        Assert.Equal("Form to open: My Shortcuts", f.LabelControl15.Text)
        Assert.Equal("My Shortcuts", f.previewLbl.Text)
        f.shortcutNameTxtBox.Text = "Mine"
        ' Typing a name updates the preview label at once; until then it shows the screen name.
        Assert.Equal("Mine", f.previewLbl.Text)
        f.saveShortcutBtn.PerformClick()
        ' The seeded keys are 11 to 13, so sysshortcuts > 13 selects only the new row.
        Dim myRow As DataRow = Db.Rows("SELECT * FROM s3shortcuts WHERE userid = 1 AND sysshortcuts > 13").Rows(0)
        Assert.Equal("Mine", myRow("scname").ToString.TrimEnd)
        Assert.Equal(4, myRow("scicon"))
        Assert.Equal("My Shortcuts", myRow("formid").ToString.TrimEnd)
        Assert.Equal("frmShortcutPage", myRow("formname"))
        Assert.Equal("Currently (4) shortcuts saved", f.LabelControl6.Text)
        ' Saving also appends the new shortcut to the main window's desktop, after the existing
        ' three.
        Assert.Equal("Shorts|Labels|Third|Mine", Desktop(myMain))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub EditShortcutChangesNameAndIcon()
        MakeRows(True)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        f.editshortcut.PerformClick()
        ' A shortcut removed since the list was read opens nothing.
        Db.Exec("DELETE FROM s3shortcuts WHERE sysshortcuts = 13")
        f.ListBoxControl6.SelectedIndex = 2
        f.editbtn.PerformClick()
        Assert.True(f.PanelControl5.Visible)
        f.ListBoxControl6.SelectedIndex = 1
        f.editbtn.PerformClick()
        Assert.Equal("Labels", f.TextEdit1.Text.TrimEnd)
        ' The edit form selects the icon at index scicon, 2 for Labels.
        Assert.Equal(2, f.ImageListBoxControl2.SelectedIndex)
        Assert.Equal("Form to open: Label Designer", f.LabelControl16.Text)
        f.TextEdit1.Text = "Labs"
        f.ImageListBoxControl2.SelectedIndex = 7
        f.SimpleButton4.PerformClick()
        Dim myRow As DataRow = Db.Rows("SELECT * FROM s3shortcuts WHERE sysshortcuts = 12").Rows(0)
        Assert.Equal("Labs", myRow("scname").ToString.TrimEnd)
        Assert.Equal(7, myRow("scicon"))
        ' The desktop is rebuilt from the table, so shortcut 13, deleted earlier, is gone as well
        ' as Labels being renamed.
        Assert.Equal("Shorts|Labs", Desktop(myMain))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub DeleteOneNeedsSelectionAndYes()
        MakeRows(True)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        ' deleteSelectedBtn shows the delete view, and deleteSelected carries out the deletion.
        f.deleteSelectedBtn.PerformClick()
        UI.Answered.Clear()
        UI.AnswerBox("Ok")
        f.deleteSelected.PerformClick()
        Assert.Equal("Please select a shortcut to delete", UI.Answered(0))
        f.ListBoxControl4.SelectedIndex = 2
        UI.AnswerBox("No")
        f.deleteSelected.PerformClick()
        ' Answering No leaves all three shortcuts.
        Assert.Equal(3L, Db.Scalar("SELECT COUNT(*) FROM s3shortcuts WHERE userid = 1"))
        UI.AnswerBox("Yes")
        f.deleteSelected.PerformClick()
        ' Answered(0) is the selection warning, (1) the refused confirmation and (2) this accepted
        ' one, which names the shortcut at index 2.
        Assert.Equal("Are you sure you want to delete your Third shortcut?", UI.Answered(2).TrimEnd)
        Assert.Equal("11|12", String.Join("|", Db.Rows("SELECT sysshortcuts FROM s3shortcuts WHERE userid = 1 ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Assert.Equal("Shorts|Labels", Desktop(myMain))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub DeleteAllRemovesOnlyTheUsersShortcuts()
        MakeRows(True)
        ' Shortcut 19 belongs to user 2 and must survive Delete All.
        Db.Exec("INSERT INTO s3shortcuts (sysshortcuts, scname, scicon, userid, formid, formname) VALUES (19, 'Other', 1, 2, 'My Shortcuts', 'frmShortcutPage')")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        UI.AnswerBox("Yes")
        f.deleteAllBtn.PerformClick()
        Assert.Equal(0L, Db.Scalar("SELECT COUNT(*) FROM s3shortcuts WHERE userid = 1"))
        Assert.Equal(1L, Db.Scalar("SELECT COUNT(*) FROM s3shortcuts WHERE userid = 2"))
        Assert.Equal("Currently (0) shortcuts saved", f.LabelControl6.Text)
        Assert.Equal(0, f.FlowLayoutPanel1.Controls.Count)
        Assert.Equal("", Desktop(myMain))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ShowAndHideTheDesktopShortcuts()
        MakeRows(True)
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        Assert.True(f.shownbtn.Visible)
        Assert.False(f.hiddenbtn.Visible)
        f.shownbtn.PerformClick()
        ' Clicking shownbtn writes false to s3usercustom, clears bShowShortcuts, hides the desktop
        ' and swaps which of the two buttons is visible.
        Assert.Equal(False, Db.Scalar("SELECT showshortcuts FROM s3usercustom WHERE userid = 1"))
        Assert.False(myMain.bShowShortcuts)
        Assert.False(myMain.FlowLayoutPanel1.Visible)
        Assert.True(f.hiddenbtn.Visible)
        f.hiddenbtn.PerformClick()
        Assert.Equal(True, Db.Scalar("SELECT showshortcuts FROM s3usercustom WHERE userid = 1"))
        Assert.True(myMain.FlowLayoutPanel1.Visible)
        ' Showing again rebuilds the desktop with all three shortcuts in order.
        Assert.Equal("Shorts|Labels|Third", Desktop(myMain))
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub DesktopFollowsTheSettingAndItsButtonsOpenTheirScreen()
        MakeRows(False)
        Dim myMain As frmBellerophon = UI.StartMain()
        Assert.False(myMain.FlowLayoutPanel1.Visible)
        ' With the setting false at start, no desktop buttons are built at all, not merely hidden.
        Assert.Equal(0, myMain.FlowLayoutPanel1.Controls.Count)
        UI.CloseMain(myMain)
        Db.Exec("UPDATE s3usercustom SET showshortcuts = true WHERE userid = 1")
        myMain = UI.StartMain()
        Assert.True(myMain.FlowLayoutPanel1.Visible)
        Assert.Equal("Shorts|Labels|Third", Desktop(myMain))
        ' The first desktop button is Shorts, whose formname is frmShortcutPage, so clicking it
        ' opens that screen.
        CType(myMain.FlowLayoutPanel1.Controls(0), Button).PerformClick()
        UI.Pump()
        Assert.True(myMain.bMyShorts)
        Assert.Equal(1, myMain.PanelControl1.Controls.OfType(Of frmShortcutPage).Count)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub ScreenOpensForAUserWithoutCustomRow()
        MakeRows(True)
        Db.Exec("DELETE FROM s3usercustom WHERE userid = 1")
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim f As frmShortcutPage = Open(myMain)
        Assert.Equal("Currently (3) shortcuts saved", f.LabelControl6.Text)
        ' With no s3usercustom row the page still lists the shortcuts, and the desktop stays
        ' hidden.
        Assert.False(myMain.FlowLayoutPanel1.Visible)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub TopMenuShowsServerMinimisesAndShowsHelp()
        Db.EnsureUser()
        Dim myMain As frmBellerophon = UI.StartMain()
        Dim myMenu As MyTopMenu = myMain.MyTopMenu1
        UI.Answered.Clear()
        UI.AnswerBox("Ok")
        Raise(myMenu.lblTitle, "OnClick")
        ' Clicking the title reports the server of the main window's connection.
        Assert.Equal("Current Server Name is '127.0.0.1'", UI.Answered(0))
        Raise(myMenu.lblTitle, "OnMouseHover")
        ' Hovering over the title repeats its own text in the message panel.
        Assert.Equal(myMenu.lblTitle.Text, myMenu.pMessages.Controls(0).Text)
        Raise(myMenu.PictureBox1, "OnDoubleClick")
        UI.Pump()
        ' After the picture box is double-clicked, the main window's title is S3MS.
        Assert.Equal("S3MS", myMain.Text)
        UI.CloseMain(myMain)
    End Sub

    <Fact>
    Public Sub CanUserAccessReadsTheSecurityTablesAsTheScreenList()
        MakeRows(True)
        Dim myMain As frmBellerophon = UI.StartMain()
        ' 3021 comes through the group and 3022 through direct access, so both are allowed; user
        ' "2" has no rows and btnNone has no button row.
        Assert.True(CanUserAccess(myMain, "frmShortcutPage", "btnOpen", "1", False))
        Assert.True(CanUserAccess(myMain, "frmDesignLabel", "btnOpen", "1", False))
        ' 3023 is granted by the group but refused, because its agusersecex row removes it.
        Assert.False(CanUserAccess(myMain, "frmDesignLabel", "btnDelete", "1", False))
        Assert.False(CanUserAccess(myMain, "frmShortcutPage", "btnOpen", "2", False))
        Assert.False(CanUserAccess(myMain, "frmDesignLabel", "btnNone", "1", False))
        Db.Exec("INSERT INTO s3securityaccess (sysid, userid, ooptionid) VALUES (3062, 1, 3023)")
        ' A direct grant for 3023 does not override the removal while the group still grants that
        ' button.
        Assert.False(CanUserAccess(myMain, "frmDesignLabel", "btnDelete", "1", False))
        Db.Exec("DELETE FROM agusersecgroupbtns WHERE sysid = 3052")
        ' With the group no longer listing 3023, the direct grant alone allows it, though the
        ' agusersecex row is still there.
        Assert.True(CanUserAccess(myMain, "frmDesignLabel", "btnDelete", "1", False))
        UI.CloseMain(myMain)
    End Sub
End Class
