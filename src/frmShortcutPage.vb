''' <summary>
''' A form where the current user creates, renames and deletes their own shortcuts to screens, and
''' switches the shortcut strip on the owner form on or off. FormStart loads the screens the user
''' may open, rebuilds the shortcut list and its label tiles, and sets the show/hide buttons. myDad
''' must be assigned first because every query reads its UserId and connections. Six panels act as
''' pages: 1 picks a screen and icon, 2 previews and names the shortcut, 3 holds the options, 4
''' deletes, 5 and 6 edit, and LabelControl12 carries the page title. Each change is written with a
''' recordset Open, then refreshShortcutList rereads the table and myDad.checkfordesktop lets the
''' owner form follow.
''' </summary>
Public Class frmShortcutPage
    ''' <summary>
    ''' Owner form whose UserId, myConnection, myOleConnection, FlowLayoutPanel1, bShowShortcuts and
    ''' checkfordesktop are used throughout; hovering any control also passes it to the help call.
    ''' </summary>
    Public myDad As frmBellerophon
    ''' <summary>
    ''' Read only on disposal, where its bMyShorts flag is cleared.
    ''' </summary>
    Public myMum As frmBellerophon
    ''' <summary>
    ''' Screen name last picked in ListBoxControl1; the preview page uses it as the default shortcut
    ''' name.
    ''' </summary>
    Dim shortcutName As String = ""
    ''' <summary>
    ''' Name taken from the text box at save time and written as SCNAME.
    ''' </summary>
    Dim newShortcutName As String
    Dim noOfShortcuts As Integer
    Dim globcount As Integer = 0

    ''' <summary>
    ''' Call after myDad is set; the order only matters in that all three methods read the same user
    ''' and connection.
    ''' </summary>
    Public Sub FormStart()
        refreshScreenList()
        refreshShortcutList()
        checkforbtns()
    End Sub

    ''' <summary>
    ''' The query merges buttons granted through the user's security groups with buttons granted
    ''' directly in s3SECURITYACCESS, then removes group-granted rows whose button has an
    ''' agUSERSECEX entry. SQL Server evaluates UNION and EXCEPT left to right, so the EXCEPT
    ''' applies to the merged set. A row from direct access that matches an excluded row in all four
    ''' columns is therefore removed as well. UNION also drops duplicates, so a screen granted both
    ''' ways is listed once.
    ''' </summary>
    Public Sub refreshScreenList()
        'Refreshes the screens list if additional screens become available 
        'through the change in access rights by admin

        Dim myDataReader As System.Data.OleDb.OleDbDataAdapter
        Dim myDataset As System.Data.DataTable
        Dim myNewRecordSet As New ADODB.Recordset
        Dim strSQL As String = " "
        Dim canShow As Boolean = False

        strSQL = "SELECT " + _
                " agUSERSECINGROUPS.iUSERID, s3SECURITYFORMS.sSCREENNAME,s3SECURITYFORMS.sFORMNAME, s3SECURITYBUTTONS.SYSID  " + _
                " FROM   " + _
                " agUSERSECINGROUPS RIGHT OUTER JOIN   " + _
                " agUSERSECGROUPBTNS ON agUSERSECINGROUPS.SYSUSERSECGROUPS = agUSERSECGROUPBTNS.SYSUSERSECGROUPS RIGHT OUTER JOIN   " + _
                " s3SECURITYBUTTONS ON agUSERSECGROUPBTNS.iBTNID = s3SECURITYBUTTONS.SYSID LEFT OUTER JOIN   " + _
                " s3SECURITYFORMS ON s3SECURITYBUTTONS.fFORMID = s3SECURITYFORMS.SYSID LEFT OUTER JOIN   " + _
                " s3SECURITYMODULES ON s3SECURITYBUTTONS.fMODULEID = s3SECURITYMODULES.SYSID  " + _
                " WHERE" + _
                "(agUSERSECINGROUPS.iUSERID = " + Str(myDad.UserId) + _
                ")    UNION" + _
                "    SELECT s3SECURITYACCESS.USERID, " + _
                " s3SECURITYFORMS.sSCREENNAME, s3SECURITYFORMS.sFORMNAME, s3SECURITYBUTTONS.SYSID   " + _
                "  FROM s3SECURITYFORMS LEFT OUTER JOIN   " + _
                " s3SECURITYMODULES ON s3SECURITYFORMS.mMODULEID = s3SECURITYMODULES.SYSID RIGHT OUTER JOIN   " + _
                " s3SECURITYBUTTONS ON s3SECURITYFORMS.SYSID = s3SECURITYBUTTONS.fFORMID RIGHT OUTER JOIN    " + _
                " s3SECURITYACCESS ON s3SECURITYBUTTONS.SYSID = s3SECURITYACCESS.oOPTIONID  " + _
                " WHERE" + _
                "(s3SECURITYACCESS.USERID = " + Str(myDad.UserId) + _
                ")" + _
                "  EXCEPT  " + _
                " SELECT " + _
                " agUSERSECINGROUPS.iUSERID, s3SECURITYFORMS.sSCREENNAME,s3SECURITYFORMS.sFORMNAME,  s3SECURITYBUTTONS.SYSID   " + _
                "  FROM" + _
                " agUSERSECINGROUPS RIGHT OUTER JOIN   " + _
                " agUSERSECGROUPBTNS ON agUSERSECINGROUPS.SYSUSERSECGROUPS = agUSERSECGROUPBTNS.SYSUSERSECGROUPS RIGHT OUTER JOIN   " + _
                " s3SECURITYBUTTONS ON agUSERSECGROUPBTNS.iBTNID = s3SECURITYBUTTONS.SYSID LEFT OUTER JOIN   " + _
                " s3SECURITYFORMS ON s3SECURITYBUTTONS.fFORMID = s3SECURITYFORMS.SYSID LEFT OUTER JOIN   " + _
                " s3SECURITYMODULES ON s3SECURITYBUTTONS.fMODULEID = s3SECURITYMODULES.SYSID LEFT OUTER JOIN   " + _
                " agUSERSECEX ON s3SECURITYBUTTONS.SYSID = agUSERSECEX.iBTNID  " + _
                " WHERE (agUSERSECINGROUPS.iUSERID = " + Str(myDad.UserId) + _
                "    AND s3SECURITYBUTTONS.SYSID = agUSERSECEX.iBTNID)" + _
                "  ORDER BY sSCREENNAME "

        ' The keyset recordset is opened only to count rows; the same SQL runs a second time
        ' through OleDb to fill the table the lists bind to.
        myNewRecordSet.Open(strSQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        ' Runs on myOleConnection, a different connection from the recordset above, so both
        ' connections must be open and point at the same database.
        myDataReader = New System.Data.OleDb.OleDbDataAdapter(strSQL, myDad.myOleConnection)
        myDataset = New System.Data.DataTable("Screens Table")
        'Open Data set

        myDataReader.Fill(myDataset)
        'Set Source of data set

        ListBoxControl1.DataSource = myDataset
        ' Both lists are bound to one table: ListBoxControl1 shows the screen name and
        ' ListBoxControl2 the form name of the same row. The save handler reads both, expecting
        ' them to refer to one row.
        ListBoxControl2.DataSource = myDataset

        ListBoxControl1.DisplayMember = "sSCREENNAME"
        ListBoxControl2.DisplayMember = "sFORMNAME"

        ' Steps through every row to the end; the label below takes its number from RecordCount,
        ' not from this walk.
        If myNewRecordSet.RecordCount > 0 Then
            myNewRecordSet.MoveFirst()

            Do While Not myNewRecordSet.EOF
                myNewRecordSet.MoveNext()
            Loop
        End If
        LabelControl1.Visible = True
        ' For example, a result of 12 rows shows "Currently (12) forms available".
        LabelControl1.Text = "Currently (" & CStr(myNewRecordSet.RecordCount) & ") forms available"

    End Sub

    ''' <summary>
    ''' Rebinds the shortcut lists to the user's S3SHORTCUTS rows and rebuilds one clickable tile
    ''' per row in FlowLayoutPanel1, which is cleared first so tiles are not duplicated. It also
    ''' sets the owner form's shortcut strip from the user's stored preference. It is called after
    ''' every insert, update and delete so the lists and keys match the table.
    ''' </summary>
    Public Sub refreshShortcutList()
        'Refreshes shortcut list upon new shortcut being added

        Dim i As Integer
        Dim myDataReader As System.Data.OleDb.OleDbDataAdapter
        Dim myDataset As System.Data.DataTable
        Dim sssSQL As String = ""
        Dim myNewRecordSet As ADODB.Recordset

        myNewRecordSet = New ADODB.Recordset

        sssSQL = "SELECT SCNAME , SCICON, FORMID, SYSSHORTCUTS, FORMNAME "
        sssSQL = sssSQL + "   FROM s3SHORTCUTS"
        ' UserId is concatenated unquoted here, so it is compared as a number.
        sssSQL = sssSQL + "    WHERE USERID =" & myDad.UserId
        myNewRecordSet.Open(sssSQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        myDataReader = New System.Data.OleDb.OleDbDataAdapter(sssSQL, myDad.myOleConnection)
        myDataset = New System.Data.DataTable("Active Shortcuts")
        'Open Data set

        myDataReader.Fill(myDataset)

        'Set Source of data set
        ListBoxControl4.DataSource = myDataset

        ' ListBoxControl4 is the list the user picks from on the delete page.
        ListBoxControl4.DisplayMember = "SCNAME"

        ListBoxControl5.DataSource = myDataset
        ' ListBoxControl5 shows the same table's SYSSHORTCUTS key. The delete, edit and update
        ' handlers read its Text as the key of the shortcut chosen in the other lists, relying on
        ' all lists bound to this table pointing at one row.
        ListBoxControl5.DisplayMember = "SYSSHORTCUTS"

        ListBoxControl7.DataSource = myDataset
        ' FORMID holds the screen name written at save time; the edit page shows it as the form to
        ' open.
        ListBoxControl7.DisplayMember = "FORMID"

        ListBoxControl6.DataSource = myDataset
        ListBoxControl6.DisplayMember = "SCNAME"

        'Delete Controls 
        FlowLayoutPanel1.Controls.Clear()

        Dim ssComd As String
        Dim myNewRecordSet2 As ADODB.Recordset

        Dim myFontLabelControl As Font
        ' One bold font object is shared by every tile built below.
        myFontLabelControl = New Font("Tahoma", 8, FontStyle.Bold)
        Dim myIndex As Integer = ImageListBoxControl1.SelectedIndex
        'Depopulates and populates the flow layout panel control

        Dim myItem As DevExpress.XtraEditors.LabelControl
        ' RecordCount is above zero only when the user has shortcuts; with none the panel stays
        ' empty and the labels show 0.
        If myNewRecordSet.RecordCount > 0 Then
            myNewRecordSet.MoveFirst()

            Do While Not myNewRecordSet.EOF

                myItem = New DevExpress.XtraEditors.LabelControl
                myItem.TabIndex = i
                myItem.MinimumSize = New Size(60, 50)
                myItem.Font = myFontLabelControl

                myItem.Appearance.ImageList = ImageCollection1
                ' SCICON is the index saved from the icon list, so ImageCollection1 must keep the
                ' same order that the icon list boxes show. For example, a stored 3 shows
                ' Images(3); an index past the collection's end would fail here.
                myItem.Appearance.Image = ImageCollection1.Images(CInt(myNewRecordSet.Fields("SCICON").Value))

                'Repeats for every record in the returned record set

                myItem.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.TopCenter
                myItem.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
                myItem.Text = myNewRecordSet.Fields("SCNAME").Value

                ' Tag and AccessibleDescription carry the form name and FORMID on the tile itself,
                ' so a handler can get them without another query.
                myItem.Tag = myNewRecordSet.Fields("FORMNAME").Value
                myItem.Cursor = Cursors.Hand
                myItem.AccessibleDescription = myNewRecordSet.Fields("FORMID").Value

                ' Tiles are new controls on each rebuild, so the handler is attached once per
                ' tile.
                AddHandler myItem.Click, AddressOf clickShortcut
                FlowLayoutPanel1.Controls.Add(myItem)

                myNewRecordSet.MoveNext()

            Loop

        End If

        'checks if shortcuts are toggled for showing/hiding

        ssComd = ""
        myNewRecordSet2 = New ADODB.Recordset

        ' ISNULL turns a missing preference into 'False', so a user who never chose sees the strip
        ' hidden.
        ssComd = "SELECT ISNULL(SHOWSHORTCUTS,'False') AS SHOWSHORTS FROM S3USERCUSTOM "
        ssComd &= " WHERE USERID ='" & myDad.UserId
        ssComd &= "'"
        myNewRecordSet2.Open(ssComd, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        ' AndAlso keeps Fields from being read when the user has no S3USERCUSTOM row, in which
        ' case the strip is hidden too.
        If myNewRecordSet2.RecordCount > 0 AndAlso myNewRecordSet2.Fields("SHOWSHORTS").Value = True Then
            myDad.FlowLayoutPanel1.Visible = True
        Else
            myDad.FlowLayoutPanel1.Visible = False
        End If

        LabelControl6.Visible = True
        ' The same count is shown on two pages, so both labels are set.
        LabelControl6.Text = "Currently (" & CStr(myNewRecordSet.RecordCount) & ") shortcuts saved"

        LabelControl9.Visible = True
        LabelControl9.Text = "Currently (" & CStr(myNewRecordSet.RecordCount) & ") shortcuts saved"
    End Sub

    ''' <summary>
    ''' On this page a tile click only reports its target and opens nothing. The message uses the
    ''' tile caption, which is SCNAME, not the form name stored in Tag.
    ''' </summary>
    Private Sub clickShortcut(ByVal sender As Object, ByVal e As System.EventArgs)

        'Shows which form the shortcut opens when clicked

        Dim myDt As String

        myDt = CType(sender, DevExpress.XtraEditors.LabelControl).Text.ToString
        Dim newString As String
        ' The save handler sends the name with three trailing spaces inside the quotes, for
        ' example "Orders   ", which this trims. Leading spaces stay.
        newString = myDt.TrimEnd(" "c)
        myDt = newString
        'Clean up shortcut name to remove trailing spaces 

        s3GBCode.cMsgBoxOK("Ok", "Shortcut opens " + myDt + " form when clicked ", "Shortcut Preview", False, False)

    End Sub


    Private Sub frmShortcutPage_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Any failure here is ignored, so disposal goes on even if the owner forms are already
        ' gone.
        Try
            myMum.bMyShorts = False
            ' Removes this screen, identified by the form's Tag, from the user's open screens
            ' through myDad.
            s3GBCode.DelUserScreen(Me.Tag, myDad, 0)
        Catch myEx As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens on the options page; the other panels start hidden whatever the designer set.
    ''' </summary>
    Private Sub frmShortcutPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "Shortcut Options"
        ' Hooks hover help on every control once; calling it again would attach a second handler
        ' to each control.
        ItterateControls(Me)
    End Sub

    Private Sub newShortcutBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newShortcutBtn.Click
        PanelControl1.Visible = True
        PanelControl2.Visible = False
        PanelControl3.Visible = False
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "New Shortcut"

        ' Reloads the screens each time so access granted since the form opened appears in the
        ' list.
        refreshScreenList()
    End Sub


    Private Sub previewShortcutBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles previewShortcutBtn.Click
        'Sets preview to the selected icon and choice of screen name
        If (ListBoxControl1.SelectedIndex = -1) Or (ImageListBoxControl1.SelectedIndex = -1) Then
            s3GBCode.cMsgBoxOK("Ok", "Please select a valid screen and an icon", "New shortcut", False, False)
        Else
            PanelControl1.Visible = False
            PanelControl2.Visible = True
            PanelControl3.Visible = False
            PanelControl4.Visible = False
            PanelControl5.Visible = False
            PanelControl6.Visible = False

            Dim myIndex As Integer = 0
            myIndex = ImageListBoxControl1.SelectedIndex
            ' The icon list's index is used directly into ImageCollection1, so both must list
            ' icons in the same order.
            previewLbl.Appearance.Image = ImageCollection1.Images(myIndex)
            ' shortcutName comes from ListBoxControl1's change handler, so the preview name
            ' defaults to the chosen screen name.
            previewLbl.Text = shortcutName
            LabelControl15.Text = "Form to open: " & ListBoxControl1.Text
            ' Setting the text box also fires its EditValueChanged handler, which writes the same
            ' text back to previewLbl.
            shortcutNameTxtBox.Text = previewLbl.Text

        End If

    End Sub

    Private Sub saveShortcutBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveShortcutBtn.Click
        'Saves entry into DB, inserting one instance of the custom name and the image number

        Dim myIndex As Integer = ImageListBoxControl1.SelectedIndex
        newShortcutName = shortcutNameTxtBox.Text

        Dim mysSQL As String = ""
        Dim myNewRecordSet As New ADODB.Recordset


        ' Every value is sent as a quoted string, and the names have single quotes doubled. For
        ' example, Sales 'A' becomes 'Sales ''A'''.
        mysSQL = "INSERT INTO S3SHORTCUTS (SCNAME, SCICON, USERID, FORMID, SYSSHORTCUTS, FORMNAME)"
        mysSQL &= "   VALUES ('" + Replace(newShortcutName, "'", "''")
        ' The spaces that open each fragment fall inside the previous value's quotes, so every
        ' value but the last reaches the database followed by three or five spaces.
        mysSQL &= "   ','" & myIndex
        mysSQL &= "   ','" & myDad.UserId
        ' FORMID receives the screen name shown in ListBoxControl1, and FORMNAME receives the form
        ' name of the same row from ListBoxControl2.
        mysSQL &= "   ','" + Replace(ListBoxControl1.Text, "'", "''")
        ' The new row's SYSSHORTCUTS key comes from GetNewSeed; the delete, edit and update
        ' handlers later find the row by this value.
        mysSQL &= "     ','" + s3GBCode.GetNewSeed(myDad).ToString
        mysSQL &= "     ','" + Replace(ListBoxControl2.Text, "'", "''")

        mysSQL &= "')"

        ' Opening the recordset with an INSERT runs the statement; no rows come back.
        myNewRecordSet.Open(mysSQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        'Runs the entry into the DB 

        refreshShortcutList()

        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        ' Clearing both selections makes the next preview require a fresh screen and icon.
        ListBoxControl1.SelectedIndex = -1
        ImageListBoxControl1.SelectedIndex = -1
        LabelControl12.Text = "Shortcut Options"
        ' Lets the owner form redraw its shortcuts from the updated table.
        myDad.checkfordesktop()
    End Sub

    Private Sub deleteAllBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deleteAllBtn.Click
        'Clicking deletes all shortcuts 

        If s3GBCode.cMsgBox("Yes", "No", "Are you sure you want to delete all your shortcuts?", "Warning", False, False) = 1 Then

            Dim mySQL As String = ""
            Dim myNewRecordSet As New ADODB.Recordset

            mySQL = "DELETE FROM S3SHORTCUTS WHERE"
            ' Removes every shortcut of this user only; other users' rows are untouched.
            mySQL &= " USERID =  '" & myDad.UserId
            mySQL &= "'"

            myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

            refreshShortcutList()
            myDad.checkfordesktop()
        End If

    End Sub

    Private Sub deleteSelectedBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deleteSelectedBtn.Click
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = False
        PanelControl4.Visible = True
        PanelControl5.Visible = False
        PanelControl6.Visible = False

        ' Clearing the selection forces the user to pick a shortcut before the delete button will
        ' act.
        ListBoxControl4.SelectedIndex = -1
        LabelControl12.Text = "Delete Shortcut"

    End Sub


    ''' <summary>
    ''' Goes from the preview back to screen and icon choice, keeping both selections.
    ''' </summary>
    Private Sub backBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backBtn.Click
        'Returns to the screen and icon selection
        PanelControl1.Visible = True
        PanelControl2.Visible = False
        PanelControl3.Visible = False
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "New Shortcut"

    End Sub

    Private Sub RefreshBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        refreshShortcutList()
        'If shortcut has been added, dynamically updates via re-reading from DB
    End Sub

    Private Sub test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Mainly for bug fixing, not used in production 
        Dim myIndex As Integer = 0
        myIndex = ImageListBoxControl1.SelectedIndex
        previewLbl.Appearance.Image = ImageCollection1.Images(myIndex)

        previewLbl.Text = "Icon " & (myIndex + 1)
        shortcutNameTxtBox.Text = previewLbl.Text

    End Sub
    ''' <summary>
    ''' Keeps the preview caption in step with the name the user types.
    ''' </summary>
    Private Sub shortcutNameTxtBox_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shortcutNameTxtBox.EditValueChanged
        'Just for previwing with a preview custom name 
        previewLbl.Text = shortcutNameTxtBox.Text
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Text is the screen name of the selected row.
    ''' </summary>
    Private Sub ListBoxControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxControl1.SelectedIndexChanged
        'Handles for the name of the shortcut to be used in preview

        Try
            shortcutName = ListBoxControl1.Text
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancels from the preview page back to options and clears the screen and icon selections.
    ''' </summary>
    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        'Cancels new shortcut 

        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False

        ListBoxControl1.SelectedIndex = -1
        ImageListBoxControl1.SelectedIndex = -1
        LabelControl12.Text = "Shortcut Options"

    End Sub

    ''' <summary>
    ''' Returns True when the screen chosen in ListBoxControl1 matches a form name the user holds
    ''' through direct access in s3SECURITYACCESS; group grants are not checked. It returns False
    ''' when no row matches or when any exception occurs, since the function value is then left at
    ''' its default.
    ''' </summary>
    Private Function CheckUserAccess() As Boolean
        Try
            Dim mbAccess As Boolean = False
            Dim mySQL As String = ""
            Dim myNewRecordSet As New ADODB.Recordset

            mySQL = "SELECT s3SECURITYACCESS.USERID, s3SECURITYBUTTONS.bBUTTONNAME, s3SECURITYBUTTONS.bBUTTONSYSNAME, s3SECURITYFORMS.sSCREENNAME, s3SECURITYFORMS.sFORMNAME, s3SECURITYMODULES.mMODULENAME FROM s3SECURITYFORMS LEFT OUTER JOIN s3SECURITYMODULES ON s3SECURITYFORMS.mMODULEID = s3SECURITYMODULES.SYSID RIGHT OUTER JOIN s3SECURITYBUTTONS ON s3SECURITYFORMS.SYSID = s3SECURITYBUTTONS.fFORMID RIGHT OUTER JOIN s3SECURITYACCESS ON s3SECURITYBUTTONS.SYSID = s3SECURITYACCESS.oOPTIONID WHERE s3SECURITYACCESS.USERID = " + Str(myDad.UserId)

            myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

            If myNewRecordSet.RecordCount > 0 Then
                myNewRecordSet.MoveFirst()

                Do While Not myNewRecordSet.EOF

                    ' The loop stops at the first match, so later rows are never read.
                    If ListBoxControl1.Text = myNewRecordSet.Fields("sFORMNAME").Value Then
                        mbAccess = True
                        Exit Do
                    End If

                    myNewRecordSet.MoveNext()
                Loop
            End If
            myNewRecordSet.Close()

            CheckUserAccess = mbAccess
            Exit Function
        Catch ex As Exception

        End Try
    End Function

    Private Sub deleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles deleteSelected.Click
        ' SelectedIndex is -1 after the delete page opens, until the user picks a row.
        If ListBoxControl4.SelectedIndex = -1 Then
            s3GBCode.cMsgBoxOK("Ok", "Please select a shortcut to delete", "Delete shortcut", False, False)
        Else
            ' Only a "Yes" answer, returned as 1, deletes; "No" leaves the page as it is.
            If s3GBCode.cMsgBox("Yes", "No", "Are you sure you want to delete your " + ListBoxControl4.Text + " shortcut?", "Warning", False, False) = 1 Then
                Dim mySQL As String = ""
                Dim myNewRecordSet As New ADODB.Recordset
                mySQL = "DELETE FROM S3SHORTCUTS WHERE "
                ' The key is read from ListBoxControl5 on the same row as the name picked in
                ' ListBoxControl4.
                mySQL &= "SYSSHORTCUTS = '" + ListBoxControl5.Text
                mySQL &= "'"
                myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
                refreshShortcutList()
                PanelControl1.Visible = False
                PanelControl2.Visible = False
                PanelControl3.Visible = True
                PanelControl4.Visible = False
                PanelControl5.Visible = False
                PanelControl6.Visible = False
                ListBoxControl4.SelectedIndex = -1
                LabelControl12.Text = "Shortcut Options"
                myDad.checkfordesktop()

            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaves the delete page for options without deleting anything.
    ''' </summary>
    Private Sub backbtndeletepanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backbtndeletepanel.Click
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "Shortcut Options"
    End Sub

    ''' <summary>
    ''' Shows the page where the user chooses which shortcut to edit.
    ''' </summary>
    Private Sub editshortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editshortcut.Click
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = False
        PanelControl4.Visible = False
        PanelControl5.Visible = True
        PanelControl6.Visible = False
        LabelControl12.Text = "Edit Shortcut"
    End Sub

    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "Shortcut Options"
    End Sub

    ''' <summary>
    ''' Loads the chosen shortcut's name and icon into the edit page before showing it.
    ''' </summary>
    Private Sub editbtn_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editbtn.Click
        'Sets the values for the selected shortcut to be edited

        Dim mySQL As String = ""
        Dim myNewRecordSet As New ADODB.Recordset
        mySQL = "SELECT SCNAME, SCICON FROM S3SHORTCUTS WHERE "
        mySQL &= "SYSSHORTCUTS = '" + ListBoxControl5.Text
        mySQL &= "'"
        myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
        ' With no shortcut listed the key is empty and no row is found.
        If myNewRecordSet.EOF Then Exit Sub
        TextEdit1.Text = myNewRecordSet.Fields("SCNAME").Value
        ' The stored SCICON index selects the same icon in ImageListBoxControl2, which must list
        ' icons in ImageCollection1's order.
        ImageListBoxControl2.SelectedIndex = myNewRecordSet.Fields("SCICON").Value
        ' ListBoxControl7 shows the FORMID of the same row, which holds the screen name given at
        ' save time.
        LabelControl16.Text = "Form to open: " & ListBoxControl7.Text

        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = False
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = True

    End Sub

    Private Sub SimpleButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "Shortcut Options"
    End Sub

    ''' <summary>
    ''' Writes the new name, with quotes doubled, and the new icon index to the row keyed by
    ''' ListBoxControl5. The screen a shortcut opens cannot be changed here.
    ''' </summary>
    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        'saves the values defined with edit (skips new)

        Dim mySQL As String = ""
        Dim myNewRecordSet As New ADODB.Recordset
        mySQL = "UPDATE S3SHORTCUTS "
        mySQL &= "SET  SCNAME = '" + Replace(Me.TextEdit1.Text, "'", "''")
        mySQL &= "', SCICON = '" & ImageListBoxControl2.SelectedIndex
        mySQL &= "' WHERE SYSSHORTCUTS ='" + ListBoxControl5.Text
        mySQL &= "'"
        myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
        ' Only panel 6 is visible on the edit page, so hiding it and showing panel 3 is enough to
        ' return to options.
        PanelControl6.Visible = False
        PanelControl3.Visible = True
        refreshShortcutList()
        LabelControl12.Text = "Shortcut Options"
        myDad.checkfordesktop()

    End Sub

    ''' <summary>
    ''' Steps back from the edit details page to choosing a shortcut, discarding unsaved edits.
    ''' </summary>
    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = False
        PanelControl4.Visible = False
        PanelControl5.Visible = True
        PanelControl6.Visible = False

    End Sub

    Private Sub SimpleButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton6.Click

        PanelControl1.Visible = False
        PanelControl2.Visible = False
        PanelControl3.Visible = True
        PanelControl4.Visible = False
        PanelControl5.Visible = False
        PanelControl6.Visible = False
        LabelControl12.Text = "Shortcut Options"
    End Sub

    ''' <summary>
    ''' shownbtn is visible while shortcuts are shown, so clicking it hides them. The Boolean is
    ''' concatenated as text, giving SET SHOWSHORTCUTS = 'False' WHERE USERID ='42' for user 42.
    ''' </summary>
    Private Sub shownbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shownbtn.Click
        myDad.bShowShortcuts = False
        Dim mySQL As String = ""
        Dim myNewRecordSet As New ADODB.Recordset
        mySQL = "UPDATE S3USERCUSTOM "
        mySQL &= "SET  SHOWSHORTCUTS = '" & myDad.bShowShortcuts
        mySQL &= "' WHERE USERID ='" & myDad.UserId
        mySQL &= "'"
        myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
        ' The owner form rereads the flag and hides its strip before the buttons swap.
        myDad.checkfordesktop()
        shownbtn.Visible = False
        hiddenbtn.Visible = True
    End Sub
    ''' <summary>
    ''' Mirror of shownbtn_Click: stores 'True', lets the owner form show its strip, and swaps the
    ''' buttons back.
    ''' </summary>
    Private Sub hiddenbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hiddenbtn.Click
        myDad.bShowShortcuts = True
        Dim mySQL As String = ""
        Dim myNewRecordSet As New ADODB.Recordset
        mySQL = "UPDATE S3USERCUSTOM "
        mySQL &= "SET  SHOWSHORTCUTS = '" & myDad.bShowShortcuts
        mySQL &= "' WHERE USERID ='" & myDad.UserId
        mySQL &= "'"
        myNewRecordSet.Open(mySQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)
        myDad.checkfordesktop()
        shownbtn.Visible = True
        hiddenbtn.Visible = False
    End Sub

    ''' <summary>
    ''' Makes the visible button match the stored preference: shownbtn when SHOWSHORTS is True,
    ''' hiddenbtn otherwise. With no S3USERCUSTOM row for the user neither button is changed.
    ''' </summary>
    Public Sub checkforbtns()

        Dim ssComd As String
        Dim myNewRecordSet2 As ADODB.Recordset

        ssComd = ""
        myNewRecordSet2 = New ADODB.Recordset

        ssComd = "SELECT ISNULL(SHOWSHORTCUTS,'False') AS SHOWSHORTS FROM S3USERCUSTOM "
        ssComd &= " WHERE USERID ='" & myDad.UserId
        ssComd &= "'"
        myNewRecordSet2.Open(ssComd, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        If myNewRecordSet2.RecordCount > 0 Then
            If myNewRecordSet2.Fields("SHOWSHORTS").Value = True Then
                shownbtn.Visible = True
                hiddenbtn.Visible = False
            Else
                shownbtn.Visible = False
                hiddenbtn.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hover handler for every control. sender is late-bound, so reading text fails for a control
    ''' without that member, and the title falls back to "Help"; an empty text also gives "Help".
    ''' </summary>
    Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strHelpName As String
        Try
            strHelpName = sender.text
        Catch myEx As Exception
            strHelpName = "Help"
        End Try

        If strHelpName = "" Then strHelpName = "Help"

        ' Passes this form's name and the hovered control's name, so help can be looked up per
        ' control.
        s3GBCode.ShowHelp(Me.Name, sender.Name, myDad, strHelpName, Nothing)

    End Sub

    ''' <summary>
    ''' Walks the control tree depth first, attaching the hover handler to containers and to every
    ''' nested control at any depth.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As Control)
        Dim X As Control
        For Each X In ParentCont.Controls
            If X.Controls.Count > 0 Then
                ItterateControls(X)
            End If
            Try
                AddHandler X.MouseHover, AddressOf DoHelp
            Catch myEx As Exception

            End Try
        Next

    End Sub

End Class
