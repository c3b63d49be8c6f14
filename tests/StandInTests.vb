''' <summary>
''' The SQL Server stand-in as the jobs rely on it, through the main window's own connections:
''' T-SQL read as SQL Server reads it, ADODB recordsets and OleDb commands.
''' </summary>
Public Class StandInTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets freshly seeded shortcuts and
    ''' its own main window, which Dispose closes.
    ''' </summary>
    Private ReadOnly myMain As frmBellerophon

    Public Sub New()
        Db.EnsureUser()
        Db.Exec("DELETE FROM s3shortcuts")
        For i As Integer = 1 To 3
            ' Shortcuts 91 to 93 are named Cut1 to Cut3 with icons 1 to 3 and formid "Screen 1" to
            ' "Screen 3".
            Db.Exec("INSERT INTO s3shortcuts (sysshortcuts, scname, scicon, userid, formid, formname) VALUES (@p0, @p1, @p2, 1, @p3, 'frmShortcutPage')", 90 + i, "Cut" & i, i, "Screen " & i)
        Next
        myMain = UI.StartMain()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UI.CloseMain(myMain)
    End Sub

    Private Function Recordset(ByVal sSQL As String) As ADODB.Recordset
        Dim myRS As New ADODB.Recordset
        ' A keyset cursor fills RecordCount, which the tests read before moving through the rows.
        myRS.Open(sSQL, myMain.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
        Return myRS
    End Function

    <Fact>
    Public Sub TSqlIsReadAsSqlServerReadsIt()
        ' brackets, TOP in a correlated subquery, case-insensitive text, bit against 'True' and 1, + on text, ISNULL
        Dim myRS As ADODB.Recordset = Recordset("SELECT TOP 2 [SCNAME] + '-' + ISNULL(FORMID, 'none') AS NAMED, " & _
            "(SELECT TOP (1) s.SCICON FROM S3SHORTCUTS AS s WHERE s.USERID = s3SHORTCUTS.USERID ORDER BY s.SCICON DESC) AS TOPICON " & _
            "FROM s3shortcuts WHERE FORMNAME = 'FRMSHORTCUTPAGE' ORDER BY SYSSHORTCUTS")
        Assert.Equal(2, myRS.RecordCount)
        ' Replace removes a space before the dash in case the stored name comes back padded.
        Assert.Equal("Cut1-Screen 1", myRS.Fields("named").Value.ToString.Replace(" -", "-"))
        ' The correlated subquery picks the highest icon among user 1's shortcuts, which is 3.
        Assert.Equal(3, CInt(myRS.Fields("TOPICON").Value))
        ' Only one user row matches, and both 'True' and 1 must match the same enabled value.
        Assert.Equal(1, CInt(Recordset("SELECT COUNT(*) AS N FROM s3USER WHERE ENABLED = 'True' AND ENABLED = 1").Fields("N").Value))
        ' SQL Server reads a date literal as month/day/year
        Recordset("UPDATE s3USERMOVEMENTS SET DMOVEMENT = '02/03/2026' WHERE USERID = 1")
        ' '02/03/2026' is stored with month 2, so the first number is read as the month.
        Assert.Equal(2, CInt(Db.Scalar("SELECT extract(month FROM dmovement) FROM s3usermovements WHERE userid = 1 LIMIT 1")))
    End Sub

    <Fact>
    Public Sub RecordsetCountsMovesAndEndsAsAKeysetCursor()
        Dim myRS As ADODB.Recordset = Recordset("SELECT SCNAME, FORMID FROM s3SHORTCUTS WHERE USERID = 1 ORDER BY SYSSHORTCUTS")
        Assert.Equal(3, myRS.RecordCount)
        Dim myNames As New List(Of String)
        myRS.MoveFirst()
        Do While Not myRS.EOF
            myNames.Add(myRS.Fields("scname").Value.ToString.TrimEnd)
            myRS.MoveNext()
        Loop
        Assert.Equal({"Cut1", "Cut2", "Cut3"}, myNames.ToArray)
        Assert.True(myRS.EOF)
        Dim myEmpty As ADODB.Recordset = Recordset("SELECT SCNAME FROM s3SHORTCUTS WHERE USERID = 99")
        Assert.Equal(0, myEmpty.RecordCount)
        Assert.True(myEmpty.EOF)
        ' Reading a field of an empty recordset throws instead of returning a value.
        Assert.ThrowsAny(Of Exception)(Function() myEmpty.Fields("SCNAME").Value)
        ' action queries run through Open too
        Recordset("DELETE FROM S3SHORTCUTS WHERE SYSSHORTCUTS = 93")
        ' Three rows were seeded, so deleting 93 through Open leaves 2.
        Assert.Equal(2L, CLng(Db.Scalar("SELECT COUNT(*) FROM s3shortcuts")))
    End Sub

    <Fact>
    Public Sub OleDbTakesPositionalParametersAndNestsReaders()
        Dim myCmd = myMain.myOleConnection.CreateCommand()
        ' The '?' inside quotes is text, not a placeholder, so the two parameters bind by position
        ' to the other two ? marks and their names do not matter.
        myCmd.CommandText = "UPDATE s3SHORTCUTS SET SCNAME = ? WHERE FORMID = '?' OR SYSSHORTCUTS = ?"
        myCmd.Parameters.AddWithValue("@NAME", "It's")
        myCmd.Parameters.AddWithValue("@ID", 92)
        Assert.Equal(1, myCmd.ExecuteNonQuery())
        ' Only row 92 matches, because no formid is literally '?', and the apostrophe is stored
        ' intact.
        Assert.Equal("It's", Db.Scalar("SELECT trim(scname) FROM s3shortcuts WHERE sysshortcuts = 92"))

        Dim myOuter = myMain.myOleConnection.CreateCommand()
        myOuter.CommandText = "SELECT SYSSHORTCUTS FROM s3SHORTCUTS ORDER BY SYSSHORTCUTS"
        Dim myCount As Integer = 0
        Dim myReader = myOuter.ExecuteReader()
        Do While myReader.Read()
            Dim myInner = myMain.myOleConnection.CreateCommand()
            myInner.CommandText = "SELECT SCICON FROM s3SHORTCUTS WHERE SYSSHORTCUTS = ?"
            myInner.Parameters.AddWithValue("@ID", myReader("SYSSHORTCUTS"))
            ' The inner reader opens on the same connection while the outer reader is still open.
            Dim myInnerReader = myInner.ExecuteReader()
            Assert.True(myInnerReader.Read())
            myCount += CInt(myInnerReader("scicon"))
            myInnerReader.Close()
        Loop
        myReader.Close()
        ' The icons 1, 2 and 3 add up to 6, so every outer row got its inner lookup.
        Assert.Equal(6, myCount)
        Dim myNone = myMain.myOleConnection.CreateCommand()
        myNone.CommandText = "SELECT SCNAME FROM s3SHORTCUTS WHERE USERID = 99"
        ' ExecuteScalar returns Nothing when the query returns no row.
        Assert.Null(myNone.ExecuteScalar())
    End Sub
End Class
