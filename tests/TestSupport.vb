Imports Npgsql

''' <summary>Reads and writes the test database (S3MSTEST on the PostgreSQL stand-in) directly.</summary>
Public Module Db
    ''' <summary>The test database: S3MSTEST, or the one S3MS_TEST_DB names.</summary>
    Public ReadOnly DbName As String = If(Environment.GetEnvironmentVariable("S3MS_TEST_DB"), "s3mstest").ToLower
    Public ReadOnly ConnectionString As String = "Host=127.0.0.1;Database=" & DbName & ";Username=s3ms;Password=s3ms;Pooling=false"
    ''' <summary>The program's connection setting for the test database: the runner has no config of the program's.</summary>
    Public ReadOnly ProgramConnectionString As String = "Data Source=127.0.0.1;Initial Catalog=" & DbName & ";Integrated Security=True;User ID=s3ms;Password=s3ms"

    Private Function Command(ByVal myConn As NpgsqlConnection, ByVal sql As String, ByVal args() As Object) As NpgsqlCommand
        Dim myCmd As New NpgsqlCommand(sql, myConn)
        For i As Integer = 0 To args.Length - 1
            myCmd.Parameters.AddWithValue("p" & i, args(i))
        Next
        Return myCmd
    End Function

    ''' <summary>Runs SQL with @p0, @p1, ... bound to args.</summary>
    Public Function Exec(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using myConn As New NpgsqlConnection(ConnectionString)
            myConn.Open()
            If bReload Then myConn.ReloadTypes() : bReload = False
            Return Command(myConn, sql, args).ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(ByVal sql As String, ByVal ParamArray args() As Object) As Object
        Using myConn As New NpgsqlConnection(ConnectionString)
            myConn.Open()
            If bReload Then myConn.ReloadTypes() : bReload = False
            Return Command(myConn, sql, args).ExecuteScalar()
        End Using
    End Function

    Public Function Rows(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Using myConn As New NpgsqlConnection(ConnectionString)
            myConn.Open()
            If bReload Then myConn.ReloadTypes() : bReload = False
            Dim myTable As New DataTable
            myTable.Load(Command(myConn, sql, args).ExecuteReader())
            Return myTable
        End Using
    End Function

    ' After a drop, the types of the database made anew (citext) have new ids: read them again.
    Private bReload As Boolean

    ''' <summary>Drops the test database, so the next start creates it from the resources.</summary>
    Public Sub DropDatabase()
        bReload = True
        Using myConn As New NpgsqlConnection("Host=127.0.0.1;Database=postgres;Username=s3ms;Password=s3ms;Pooling=false")
            myConn.Open()
            Call New NpgsqlCommand("DROP DATABASE IF EXISTS " & DbName & " WITH (FORCE)", myConn).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Makes sure the database exists with the account of this run as an enabled user.</summary>
    Private bMadeAnew As Boolean

    Public Sub EnsureUser()
        Dim myMain As frmBellerophon = Nothing
        ' The first call of a run makes the database anew, so it has the schema of this build.
        If Not bMadeAnew Then DropDatabase() : bMadeAnew = True
        If CInt(ServerScalar("SELECT COUNT(*) FROM pg_database WHERE datname = '" & DbName & "'")) = 0 Then
            UI.AnswerBox("OK")
            myMain = UI.StartMain()
            UI.CloseMain(myMain)
        End If
        If CInt(Scalar("SELECT COUNT(*) FROM s3user WHERE username = @p0", Environment.UserName)) = 0 Then
            Exec("INSERT INTO s3user (sysid, username, enabled) VALUES (@p0, @p1, true)", 1, Environment.UserName)
        End If
    End Sub

    Private Function ServerScalar(ByVal sql As String) As Object
        Using myConn As New NpgsqlConnection("Host=127.0.0.1;Database=postgres;Username=s3ms;Password=s3ms;Pooling=false")
            myConn.Open()
            Return New NpgsqlCommand(sql, myConn).ExecuteScalar()
        End Using
    End Function
End Module

''' <summary>Works the program's windows as a user does.</summary>
Public Module UI
    ''' <summary>The texts of the message boxes that AnswerBox pressed a button of.</summary>
    Public Answered As New List(Of String)

    Public Sub Pump(Optional ByVal iMilliseconds As Integer = 100)
        Dim myEnd As Date = Now.AddMilliseconds(iMilliseconds)
        Do
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop While Now < myEnd
    End Sub

    ''' <summary>Boxes that stayed open with no one to answer them; the watchdog closed them.</summary>
    Public Unexpected As New List(Of String)

    ''' <summary>
    ''' Closes a modal box that nobody answers within eight seconds, so that a test fails instead
    ''' of hanging; the box's text goes into Unexpected.
    ''' </summary>
    Private Function StartWatchdog() As Timer
        Dim myTimer As New Timer
        Dim mySeen As New Dictionary(Of Form, Date)
        myTimer.Interval = 250
        AddHandler myTimer.Tick, Sub()
                                     For Each myForm As Form In Application.OpenForms.Cast(Of Form).ToArray
                                         If Not myForm.Modal Then Continue For
                                         If Not mySeen.ContainsKey(myForm) Then
                                             mySeen(myForm) = Now
                                         ElseIf Now > mySeen(myForm).AddSeconds(8) Then
                                             Dim sText As String = myForm.Text
                                             For Each myLabel As Control In myForm.Controls
                                                 If TypeOf myLabel Is Label Then sText &= ": " & myLabel.Text
                                             Next
                                             Unexpected.Add(sText)
                                             myForm.DialogResult = DialogResult.Cancel
                                             myForm.Close()
                                         End If
                                     Next
                                 End Sub
        myTimer.Start()
        Return myTimer
    End Function

    ''' <summary>
    ''' Sends a key or mouse message as the message loop does: first to PreProcessControlMessage
    ''' (where Tab, Enter and the other dialog keys are taken), then, unless taken there, to the
    ''' window procedure.
    ''' </summary>
    Public Sub SendMessage(ByVal myControl As Control, ByVal iMsg As Integer, ByVal iWParam As Integer, Optional ByVal iLParam As Integer = 0)
        Dim myMessage As Message = Message.Create(myControl.Handle, iMsg, New IntPtr(iWParam), New IntPtr(iLParam))
        If myControl.PreProcessControlMessage(myMessage) = PreProcessControlState.MessageProcessed Then Exit Sub
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(myControl, {myMessage})
    End Sub

    ''' <summary>Focuses the box, types the text over its own and presses the key (Tab, Enter).</summary>
    Public Sub Type(ByVal myBox As TextBoxBase, ByVal sText As String, ByVal myKey As Keys)
        myBox.Focus()
        myBox.SelectAll()
        Pump()
        For Each c As Char In sText
            SendMessage(myBox, &H102, AscW(c))
        Next
        SendMessage(myBox, &H100, myKey)
        Pump()
    End Sub

    ''' <summary>Clicks the middle of the control with the left mouse button (button down and up messages).</summary>
    Public Sub Click(ByVal myControl As Control)
        Dim iPoint As Integer = (myControl.Height \ 2) << 16 Or (myControl.Width \ 2)
        SendMessage(myControl, &H201, 1, iPoint)
        SendMessage(myControl, &H202, 0, iPoint)
        Pump()
    End Sub

    Public Function StartMain() As frmBellerophon
        GARTATEC.Settings.Default("S3MSConnectionString") = Db.ProgramConnectionString
        Dim myMain As New frmBellerophon
        Dim myWatchdog As Timer = StartWatchdog()
        AddHandler myMain.Disposed, Sub() myWatchdog.Dispose()
        myMain.Show()
        Pump()
        Return myMain
    End Function

    Public Sub CloseMain(ByVal myMain As frmBellerophon)
        If Not myMain.IsDisposed Then myMain.Close()
        Pump()
        ' The program leaves its two connections to the server open at exit; a test run ends them.
        If myMain.myConnection IsNot Nothing Then myMain.myConnection.Close()
        If myMain.myOleConnection IsNot Nothing Then myMain.myOleConnection.Close()
    End Sub

    ''' <summary>
    ''' Presses the button with this text on the next modal box that opens, and keeps the box's
    ''' message in Answered. A box is pressed only on a tick after the one that found it open, so
    ''' it is shown and waiting first, as a user sees it.
    ''' </summary>
    Public Sub AnswerBox(ByVal sButton As String)
        Dim myTimer As New Timer
        Dim mySeen As New List(Of Form)
        myTimer.Interval = 50
        AddHandler myTimer.Tick, Sub()
                                     For Each myForm As Form In Application.OpenForms
                                         If Not myForm.Modal Then Continue For
                                         If Not mySeen.Contains(myForm) Then
                                             mySeen.Add(myForm)
                                             Continue For
                                         End If
                                         For Each myControl As Control In myForm.Controls
                                             If TypeOf myControl Is Button AndAlso myControl.Text = sButton Then
                                                 myTimer.Stop()
                                                 Dim sText As String = ""
                                                 For Each myLabel As Control In myForm.Controls
                                                     If TypeOf myLabel Is Label Then sText &= myLabel.Text
                                                 Next
                                                 Answered.Add(sText)
                                                 CType(myControl, Button).PerformClick()
                                                 Exit Sub
                                             End If
                                         Next
                                     Next
                                 End Sub
        myTimer.Start()
    End Sub

    ''' <summary>What the display shows of a control now, copied from the screen (not drawn afresh).</summary>
    Public Function OnScreen(ByVal myControl As Control) As Bitmap
        Pump()
        Dim myPicture As New Bitmap(myControl.Width, myControl.Height)
        Using g As Graphics = Graphics.FromImage(myPicture)
            g.CopyFromScreen(myControl.PointToScreen(Point.Empty), Point.Empty, myControl.Size)
        End Using
        Return myPicture
    End Function
End Module

''' <summary>The printer's stand-in (.ci/printer): cups-pdf writes each job as a PDF in ~/PDF.</summary>
Public Module Printer
    Public ReadOnly Folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Public Function Pdfs() As String()
        Return If(IO.Directory.Exists(Folder), IO.Directory.GetFiles(Folder, "*.pdf"), New String() {})
    End Function

    ''' <summary>
    ''' Waits (up to 30 seconds: CUPS prints in the background) for a PDF not among sBefore to be
    ''' written to its end (%%EOF), and returns its text as pdftotext reads it.
    ''' </summary>
    Public Function NewPdfText(ByVal sBefore() As String) As String
        Dim myEnd As Date = Now.AddSeconds(30)
        Do
            Dim sNew As String = Pdfs.Except(sBefore).FirstOrDefault
            If sNew IsNot Nothing AndAlso IO.File.ReadAllText(sNew).TrimEnd.EndsWith("%%EOF") Then
                Dim myRun As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", """" & sNew & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim sText As String = myRun.StandardOutput.ReadToEnd
                myRun.WaitForExit()
                Return sText
            End If
            Threading.Thread.Sleep(200)
        Loop While Now < myEnd
        Throw New TimeoutException("No new PDF in " & Folder)
    End Function
End Module
