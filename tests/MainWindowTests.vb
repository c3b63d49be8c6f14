''' <summary>The program's start: the main window against the database stand-in.</summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartCreatesDatabaseIdentifiesUserAndRecordsLoginAndLogout()
        ' Dropping the database leaves no user row, so the start must reject the user with a
        ' message and dispose the main window instead of showing it.
        Db.DropDatabase()
        UI.Answered.Clear()
        ' The queued "OK" answers that message box, and UI.Answered collects the box texts that
        ' Contains searches once they are joined with "|".
        UI.AnswerBox("OK")
        Dim myMain As frmBellerophon = UI.StartMain()
        Assert.Contains("is not a user of S3MS", String.Join("|", UI.Answered))
        Assert.True(myMain.IsDisposed)

        Db.EnsureUser()
        myMain = UI.StartMain()
        Assert.Equal(1, myMain.UserId)
        Assert.True(myMain.Visible)
        ' Ordering by sysid descending with LIMIT 1 reads only the newest movement row, so login
        ' and logout are checked in the order they were written.
        Assert.Equal("LOGIN", Db.Scalar("SELECT status FROM s3usermovements WHERE userid = 1 ORDER BY sysid DESC LIMIT 1"))
        UI.CloseMain(myMain)
        Assert.Equal("LOGOUT", Db.Scalar("SELECT status FROM s3usermovements WHERE userid = 1 ORDER BY sysid DESC LIMIT 1"))
    End Sub
End Class

Public Class MainWindowScreenTests
    <Fact>
    Public Sub CloseScreenClosesTheScreenInFront()
        Db.EnsureUser()
        Dim myMain As frmBellerophon = UI.StartMain()
        myMain.OpenScreen("frmShortcutPage")
        UI.Pump()
        Assert.True(myMain.bMyShorts)
        ' An empty screen name shuts the screen in front: the shortcut flag drops and no Form is
        ' left inside PanelControl1.
        myMain.OpenScreen("")
        UI.Pump()
        Assert.False(myMain.bMyShorts)
        Assert.Empty(myMain.PanelControl1.Controls.OfType(Of Form)())
        UI.CloseMain(myMain)
    End Sub
End Class
