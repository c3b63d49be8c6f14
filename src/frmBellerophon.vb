Imports System.Data.OleDb

''' <summary>
''' The main window: opens both connections to S3MS, identifies the user, records the login and
''' hosts every screen inside PanelControl1, right of nbcMain and below ribsMain.
''' </summary>
Public Class frmBellerophon
    ''' <summary>
    ''' Both connections open from the same settings string; this class queries only
    ''' myOleConnection, which child screens reach through myDad.
    ''' </summary>
    Public myConnection As ADODB.Connection
    Public myOleConnection As OleDbConnection
    ''' <summary>
    ''' SYSID of the enabled s3USER row for the Windows account; it stays 0 when login fails, and
    ''' FormClosed tests that.
    ''' </summary>
    Public UserId As Integer
    Public bShowShortcuts As Boolean
    ''' <summary>
    ''' OpenScreen sets each of these flags True as it hosts the matching screen; the time and
    ''' attendance, label designer and customer screens have no flag.
    ''' </summary>
    Public bMyShorts As Boolean
    Public bHelpDeskMain As Boolean
    Public bGeograph As Boolean
    Public bMyMachineProclist As Boolean
    Public bHRCalendar As Boolean

    ''' <summary>
    ''' OpenDatabase must run first because every later step queries myOleConnection, and UserId
    ''' must be set before the login row, the screens and the shortcut query use it.
    ''' </summary>
    Private Sub frmBellerophon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenDatabase()
        ' OleDb binds ? placeholders by position, not by the parameter name; with no enabled row
        ' ExecuteScalar returns Nothing.
        Dim myExec As New OleDbCommand("SELECT SYSID FROM s3USER WHERE USERNAME = ? AND ENABLED = 1", myOleConnection)
        myExec.Parameters.AddWithValue("@USERNAME", Environment.UserName)
        Dim myID As Object = myExec.ExecuteScalar()
        If myID Is Nothing OrElse IsDBNull(myID) Then
            cMsgBoxOK("OK", "The account '" & Environment.UserName & "' is not a user of S3MS.", "Login", False, False)
            ' Close is queued with BeginInvoke so it runs after Load returns; UserId is still 0
            ' then, so FormClosed writes no LOGOUT.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If
        UserId = CInt(myID)
        UserMovement("LOGIN")
        MyTopMenu1.myDad = Me
        MyTopMenu1.myMum = Me
        MyTopMenu1.lblTitle.Text = "S3MS - " & Environment.UserName
        AddScreens()
        ' ISNULL turns a NULL column into 'False'; when the user has no S3USERCUSTOM row,
        ' ExecuteScalar returns Nothing and FixNullBool receives that.
        Dim myCustom As New OleDbCommand("SELECT ISNULL(SHOWSHORTCUTS, 'False') FROM S3USERCUSTOM WHERE USERID = ?", myOleConnection)
        myCustom.Parameters.AddWithValue("@USERID", UserId)
        bShowShortcuts = FixNullBool(myCustom.ExecuteScalar())
        checkfordesktop()
    End Sub

    Private Sub frmBellerophon_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If UserId <> 0 Then UserMovement("LOGOUT")
    End Sub

    ''' <summary>
    ''' Opens both connections; a server without S3MS gets the database, its tables and its default
    ''' rows from the scripts in the resources.
    ''' </summary>
    Private Sub OpenDatabase()
        Dim sConn As String = My.Settings.S3MSConnectionString
        ' The provider is prefixed here, so the settings string must not carry its own.
        myOleConnection = New OleDbConnection("Provider=SQLOLEDB;" & sConn)
        Try
            myOleConnection.Open()
        Catch ex As Exception
            Dim myBuilder As New System.Data.Common.DbConnectionStringBuilder
            myBuilder.ConnectionString = sConn
            ' The indexer throws if the settings string has no Initial Catalog key; Replace swaps
            ' every occurrence of the catalog name, so 'Data Source=srv;Initial Catalog=S3MS'
            ' becomes 'Data Source=srv;Initial Catalog=master'.
            Dim myServer As New OleDbConnection("Provider=SQLOLEDB;" & Replace(sConn, myBuilder("Initial Catalog"), "master"))
            myServer.Open()
            ' CreateDB is a format string whose {0} receives the catalog name.
            Call New OleDbCommand(String.Format(My.Resources.CreateDB, myBuilder("Initial Catalog")), myServer).ExecuteNonQuery()
            myServer.Close()
            myOleConnection.Open()
        End Try
        Try
            ' A failing count is taken to mean s3USER, and so the schema, is missing.
            Call New OleDbCommand("SELECT COUNT(*) FROM s3USER", myOleConnection).ExecuteScalar()
        Catch ex As Exception
            myOleConnection.Close()
            myOleConnection.Open()
            ' Tables are created before the default rows that are inserted into them.
            Call New OleDbCommand(My.Resources.CreateTables, myOleConnection).ExecuteNonQuery()
            Call New OleDbCommand(My.Resources.CreateDefaultData, myOleConnection).ExecuteNonQuery()
        End Try
        myConnection = New ADODB.Connection
        myConnection.Open("Provider=SQLOLEDB;" & sConn)
    End Sub

    Private Sub UserMovement(ByVal sStatus As String)
        ' Parameters are added in column order because the placeholders are positional; this runs
        ' with LOGIN after the user check and with LOGOUT on close.
        Dim myExec As New OleDbCommand("INSERT INTO s3USERMOVEMENTS (SYSID, USERID, STATUS, DMOVEMENT) VALUES (?, ?, ?, ?)", myOleConnection)
        myExec.Parameters.AddWithValue("@SYSID", GetNewSeed(Me))
        myExec.Parameters.AddWithValue("@USERID", UserId)
        myExec.Parameters.AddWithValue("@STATUS", sStatus)
        myExec.Parameters.AddWithValue("@DMOVEMENT", Now)
        myExec.ExecuteNonQuery()
    End Sub

    ''' <summary>One navigation item a screen; each opens its screen through OpenScreen.</summary>
    Private Sub AddScreens()
        AddScreen("HR Staff", "frmHRCalendar")
        AddScreen("Time and Attendance", "frmHRTimeAndAttendance")
        AddScreen("Sales Map", "frmMapAnal")
        AddScreen("Help Desk", "frmCustServ")
        AddScreen("Machine Processing Lists", "frmMachineProcessList")
        AddScreen("Label Designer", "frmDesignLabel")
        AddScreen("My Shortcuts", "frmShortcutPage")
        AddScreen("Customers", "frmCusts")
        ' The empty form name maps to the Case "" branch of OpenScreen, which closes the front
        ' screen.
        AddScreen("Close Screen", "")
    End Sub

    Private Sub AddScreen(ByVal sCaption As String, ByVal sFormName As String)
        Dim myItem As New DevExpress.XtraNavBar.NavBarItem
        myItem.Caption = sCaption
        myItem.Name = "nbi" & sFormName
        myItem.Tag = sFormName
        AddHandler myItem.LinkClicked, AddressOf NavItem_LinkClicked
        nbcMain.Controls.Add(myItem)
    End Sub

    Private Sub NavItem_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' sender.Tag is late bound, so this relies on Option Strict Off.
        OpenScreen(sender.Tag)
    End Sub

    ''' <summary>
    ''' Opens a screen by its form name, as the navigation items and the desktop shortcuts do: sets
    ''' myDad, myMum and Tag, sets its open flag, hosts it in PanelControl1 and calls its start.
    ''' </summary>
    Public Sub OpenScreen(ByVal sFormName As String)
        ' A screen already open is brought to the front instead.
        For Each myOpen As Control In PanelControl1.Controls
            ' A match needs the hosted form's Name to equal sFormName exactly.
            If TypeOf myOpen Is Form AndAlso myOpen.Name = sFormName Then myOpen.BringToFront() : Exit Sub
        Next
        Select Case sFormName
            Case ""
                ' Closes the screen in front; its Disposed handler clears its flag.
                For Each myOpen As Control In PanelControl1.Controls
                    ' BringToFront moves a control to index 0, so the first Form in the collection
                    ' is the one in front; with no screen open nothing happens.
                    If TypeOf myOpen Is Form Then CType(myOpen, Form).Close() : Exit Sub
                Next
            Case "frmHRCalendar"
                Dim myStaff As New frmHRCalendar
                myStaff.myDad = Me
                myStaff.myMum = Me
                bHRCalendar = True
                HostScreen(myStaff)
                ' Each start call comes after HostScreen, so it runs on a form already parented to
                ' PanelControl1 and shown.
                myStaff.FormStart()
            Case "frmHRTimeAndAttendance"
                ' This screen gets only myDad, no open flag and no start call.
                Dim myScreen As New frmHRTimeAndAttendance
                myScreen.myDad = Me
                HostScreen(myScreen)
            Case "frmMapAnal"
                Dim f As New frmMapAnal
                f.myDad = Me
                f.myMum = Me
                bGeograph = True
                HostScreen(f)
                f.FrmStart()
            Case "frmCustServ"
                Dim f As New frmCustServ
                f.myDad = Me
                f.myMum = Me
                bHelpDeskMain = True
                HostScreen(f)
            Case "frmMachineProcessList"
                Dim f As New frmMachineProcessList
                f.myDad = Me
                f.myMum = Me
                bMyMachineProclist = True
                HostScreen(f)
                f.formstart()
            Case "frmDesignLabel"
                Dim f As New frmDesignLabel
                f.myDAD = Me
                HostScreen(f)
                f.formStart()
                f.loadLB()
            Case "frmShortcutPage"
                Dim f As New frmShortcutPage
                f.myDad = Me
                f.myMum = Me
                bMyShorts = True
                HostScreen(f)
                f.FormStart()
            Case "frmCusts"
                Dim f As New frmCusts
                f.myDad = Me
                HostScreen(f)
                f.FrmStart()
        End Select
    End Sub

    Private Sub HostScreen(ByVal myScreen As Form)
        myScreen.Tag = myScreen.Name
        ' A Form must stop being top-level before it can be added as a child control, or
        ' Controls.Add throws.
        myScreen.TopLevel = False
        myScreen.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        myScreen.AutoSize = False ' an AutoSize screen docked Fill re-lays itself out without end
        myScreen.Dock = DockStyle.Fill
        PanelControl1.Controls.Add(myScreen)
        myScreen.Show()
        ' Moving it to index 0 makes it the front screen that the Close Screen item closes.
        myScreen.BringToFront()
    End Sub

    ''' <summary>
    ''' Shows the user's shortcuts on the desktop as buttons when bShowShortcuts is set (read from
    ''' S3USERCUSTOM.SHOWSHORTCUTS at login, set by the shortcuts screen), hides them when not; each
    ''' button opens the form its shortcut names.
    ''' </summary>
    Public Sub checkfordesktop()
        ' Clearing first lets each call rebuild the buttons instead of adding to the old ones.
        FlowLayoutPanel1.Controls.Clear()
        If bShowShortcuts Then
            Dim myShortcuts As New DataTable
            Dim myAdapter As New OleDbDataAdapter("SELECT SCNAME, FORMNAME, FORMID FROM s3SHORTCUTS WHERE USERID = ? ORDER BY SYSSHORTCUTS", myOleConnection)
            myAdapter.SelectCommand.Parameters.AddWithValue("@USERID", UserId)
            myAdapter.Fill(myShortcuts)
            For Each myRow As DataRow In myShortcuts.Rows
                Dim myButton As New DevExpress.XtraEditors.SimpleButton
                myButton.Text = FixNull(myRow("SCNAME")).TrimEnd
                ' TrimEnd strips trailing spaces so the name can match OpenScreen's Case strings,
                ' e.g. 'frmCusts   ' becomes 'frmCusts'.
                myButton.Tag = FixNull(myRow("FORMNAME")).TrimEnd
                myButton.AccessibleDescription = FixNull(myRow("FORMID")).TrimEnd
                myButton.Size = New Size(96, 64)
                AddHandler myButton.Click, AddressOf Shortcut_Click
                FlowLayoutPanel1.Controls.Add(myButton)
            Next
        End If
        ' When bShowShortcuts is False the panel is left empty and hidden.
        FlowLayoutPanel1.Visible = bShowShortcuts
    End Sub

    Private Sub Shortcut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenScreen(sender.Tag)
    End Sub
End Class
