Imports System.Data.OleDb

''' <summary>
''' The program's shared helpers and constants, called qualified as s3GBCode.X and unqualified.
''' </summary>
Public Module s3GBCode
    ''' <summary>The server of the connection setting.</summary>
    Public ReadOnly cnstSERVERNAME As String = ServerOf(My.Settings.S3MSConnectionString)
    ''' <summary>The main window's caption while it is minimised.</summary>
    Public Const cnstMainTabPageOn As String = "S3MS"

    Private Function ServerOf(ByVal sConn As String) As String
        Dim myBuilder As New System.Data.Common.DbConnectionStringBuilder
        myBuilder.ConnectionString = sConn
        Return myBuilder("Data Source")
    End Function

    ''' <summary>The program's one-button message box.</summary>
    Public Function cMsgBoxOK(ByVal sButton As String, ByVal sMessage As String, ByVal sTitle As String, ByVal bFlag1 As Boolean, ByVal bFlag2 As Boolean) As Integer
        Return ShowBox(New String() {sButton}, sMessage, sTitle)
    End Function

    ''' <summary>The program's two-button message box: 1 (DialogResult.OK) for the first button.</summary>
    Public Function cMsgBox(ByVal sButton1 As String, ByVal sButton2 As String, ByVal sMessage As String, ByVal sTitle As String, ByVal bFlag1 As Boolean, ByVal bFlag2 As Boolean) As Integer
        Return ShowBox(New String() {sButton1, sButton2}, sMessage, sTitle)
    End Function

    Private Function ShowBox(ByVal sButtons() As String, ByVal sMessage As String, ByVal sTitle As String) As Integer
        Dim myBox As New DevExpress.XtraEditors.XtraForm
        myBox.Text = sTitle
        myBox.FormBorderStyle = FormBorderStyle.FixedDialog
        myBox.StartPosition = FormStartPosition.CenterScreen
        myBox.ClientSize = New Size(360, 130)
        myBox.MinimizeBox = False
        myBox.MaximizeBox = False
        Dim myLabel As New DevExpress.XtraEditors.LabelControl
        myLabel.Text = sMessage
        myLabel.SetBounds(12, 12, 336, 70)
        myBox.Controls.Add(myLabel)
        For i As Integer = 0 To sButtons.Length - 1
            Dim myButton As New DevExpress.XtraEditors.SimpleButton
            myButton.Text = sButtons(i)
            myButton.SetBounds(myBox.ClientSize.Width - 90 * (sButtons.Length - i), 92, 80, 26)
            myButton.DialogResult = IIf(i = 0, DialogResult.OK, DialogResult.Cancel)
            myBox.Controls.Add(myButton)
        Next
        Return myBox.ShowDialog()
    End Function

    ''' <summary>Hands out the next unique key from the database.</summary>
    Public Function GetNewSeed(ByVal myDad As frmBellerophon) As Long
        Call New OleDbCommand("UPDATE s3SEEDS SET NEXTSEED = NEXTSEED + 1", myDad.myOleConnection).ExecuteNonQuery()
        Return CLng(New OleDbCommand("SELECT NEXTSEED FROM s3SEEDS", myDad.myOleConnection).ExecuteScalar())
    End Function

    ''' <summary>Unregisters a screen that closes and brings the desktop up to date.</summary>
    Public Sub DelUserScreen(ByVal myTag As Object, ByVal myDad As frmBellerophon, ByVal iMode As Integer)
        If myDad Is Nothing OrElse myDad.IsDisposed OrElse myDad.Disposing Then Exit Sub
        myDad.checkfordesktop()
    End Sub

    ''' <summary>Shows a control's help, its caption, in the main window's message area.</summary>
    Public Sub ShowHelp(ByVal sForm As String, ByVal sControl As String, ByVal myDad As frmBellerophon, ByVal sText As String, ByVal myExtra As Object)
        If myDad Is Nothing Then Exit Sub
        ' The earlier help label is disposed, which also takes it out of the message area.
        Do While myDad.MyTopMenu1.pMessages.Controls.Count > 0
            myDad.MyTopMenu1.pMessages.Controls(0).Dispose()
        Loop
        Dim myLabel As New Label
        myLabel.Dock = DockStyle.Fill
        myLabel.TextAlign = ContentAlignment.MiddleLeft
        myLabel.Text = sText
        myLabel.Tag = sForm & "." & sControl
        myDad.MyTopMenu1.pMessages.Controls.Add(myLabel)
    End Sub

    ''' <summary>Null-safe conversions.</summary>
    Public Function FixNull(ByVal myValue As Object) As String
        If myValue Is Nothing OrElse IsDBNull(myValue) Then Return ""
        Return myValue.ToString
    End Function

    Public Function FixNullBool(ByVal myValue As Object) As Boolean
        If myValue Is Nothing OrElse IsDBNull(myValue) OrElse myValue.ToString = "" Then Return False
        Return CBool(myValue)
    End Function

    Public Function FixNullInt(ByVal myValue As Object) As Integer
        If myValue Is Nothing OrElse IsDBNull(myValue) OrElse myValue.ToString = "" Then Return 0
        Return CInt(myValue)
    End Function

    Public Function FixNullDbl(ByVal myValue As Object) As Double
        If myValue Is Nothing OrElse IsDBNull(myValue) OrElse myValue.ToString = "" Then Return 0
        Return CDbl(myValue)
    End Function

    ''' <summary>The first value of sField in sTable for the caller's WHERE text; Nothing if no row.</summary>
    Private Function GetValue(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal myDad As frmBellerophon) As Object
        Return New OleDbCommand("SELECT " & sField & " FROM " & sTable & " WHERE " & sWhere, myDad.myOleConnection).ExecuteScalar()
    End Function

    Public Function GetID(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal myDad As frmBellerophon) As Integer
        Return FixNullInt(GetValue(sField, sTable, sWhere, myDad))
    End Function

    Public Function GetText(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal myDad As frmBellerophon) As String
        Return FixNull(GetValue(sField, sTable, sWhere, myDad))
    End Function

    Public Function GetBool(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal myDad As frmBellerophon) As Boolean
        Return FixNullBool(GetValue(sField, sTable, sWhere, myDad))
    End Function

    ''' <summary>
    ''' Whether the user may use a form's button: granted through a security group or directly,
    ''' less the buttons the user has through a group that have an agUSERSECEX row (even when also
    ''' granted directly), as the shortcuts screen's UNION ... EXCEPT reads them.
    ''' </summary>
    Public Function CanUserAccess(ByVal myDad As frmBellerophon, ByVal sFormName As String, ByVal sButtonName As String, ByVal sUserID As String, ByVal bFlag As Boolean) As Boolean
        Dim sGroupBtns As String = "SELECT agUSERSECGROUPBTNS.iBTNID FROM agUSERSECGROUPBTNS INNER JOIN agUSERSECINGROUPS ON agUSERSECINGROUPS.SYSUSERSECGROUPS = agUSERSECGROUPBTNS.SYSUSERSECGROUPS WHERE agUSERSECINGROUPS.iUSERID = ?"
        Dim myExec As New OleDbCommand("SELECT COUNT(*) FROM s3SECURITYBUTTONS INNER JOIN s3SECURITYFORMS ON s3SECURITYBUTTONS.fFORMID = s3SECURITYFORMS.SYSID " & _
            "WHERE s3SECURITYFORMS.sFORMNAME = ? AND s3SECURITYBUTTONS.bBUTTONSYSNAME = ? AND (" & _
            "s3SECURITYBUTTONS.SYSID IN (SELECT oOPTIONID FROM s3SECURITYACCESS WHERE USERID = ?) OR " & _
            "s3SECURITYBUTTONS.SYSID IN (" & sGroupBtns & ")) AND NOT (s3SECURITYBUTTONS.SYSID IN (" & sGroupBtns & ") " & _
            "AND s3SECURITYBUTTONS.SYSID IN (SELECT iBTNID FROM agUSERSECEX))", myDad.myOleConnection)
        myExec.Parameters.AddWithValue("@FORM", sFormName)
        myExec.Parameters.AddWithValue("@BUTTON", sButtonName)
        myExec.Parameters.AddWithValue("@USER1", sUserID)
        myExec.Parameters.AddWithValue("@USER2", sUserID)
        myExec.Parameters.AddWithValue("@USER3", sUserID)
        Return CInt(myExec.ExecuteScalar()) > 0
    End Function

    ''' <summary>The application's standard colour (the screens' gradients and splitters).</summary>
    Public stdCRed As Integer = 150
    Public stdCGreen As Integer = 161
    Public stdCBlue As Integer = 207

    ''' <summary>Gives a screen the application's look: its back colour is the standard colour.</summary>
    Public Sub Skin(ByVal myForm As Form)
        myForm.BackColor = Color.FromArgb(stdCRed, stdCGreen, stdCBlue)
    End Sub

    ''' <summary>A writable folder, ending in a separator, for the program's temporary files.</summary>
    Public ReadOnly cnstFILEPATH As String = IO.Path.GetTempPath()
    ''' <summary>The printer for documents; empty means the default printer.</summary>
    Public Const cnstDOCPRINTER As String = ""

    ''' <summary>Writes the bytes of a file into sField of the sTable row that sWhere picks.</summary>
    Public Sub PutFileIntoDB(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal sFileName As String, ByVal myDad As frmBellerophon)
        Dim myExec As New OleDbCommand("UPDATE " & sTable & " SET " & sField & " = ? WHERE " & sWhere, myDad.myOleConnection)
        myExec.Parameters.AddWithValue("@FILE", IO.File.ReadAllBytes(sFileName))
        myExec.ExecuteNonQuery()
    End Sub

    ''' <summary>A copy of the image drawn at the given size.</summary>
    Public Function ScaleImage(ByVal myImage As Image, ByVal iWidth As Integer, ByVal iHeight As Integer) As Image
        Return New Bitmap(myImage, Math.Max(1, iWidth), Math.Max(1, iHeight))
    End Function

    ''' <summary>The s3ORDERTYPE.sLEVEL3 ids of the order types (the default s3ORDERTYPELEVEL3 rows).</summary>
    Public Const cnstNORMAL As Integer = 1
    Public Const cnstSERVICE As Integer = 2
    Public Const cnstINTERNAL As Integer = 3
    ''' <summary>s3ORDERS.ORDSTATUS of a live order.</summary>
    Public Const cnstLIVEORDER As Integer = 1
    ''' <summary>s3ORDERS.ORDPROGRESS levels: amendments over (ready to batch), then in batch.</summary>
    Public Const cnstAMENDOVER As Integer = 50
    Public Const cnstBATCH As Integer = 60

    ''' <summary>Hands out the next batch number from the database.</summary>
    Public Function GetNewBatchSeed(ByVal myDad As frmBellerophon) As Long
        Call New OleDbCommand("UPDATE s3SEEDS SET NEXTBATCH = NEXTBATCH + 1", myDad.myOleConnection).ExecuteNonQuery()
        Return CLng(New OleDbCommand("SELECT NEXTBATCH FROM s3SEEDS", myDad.myOleConnection).ExecuteScalar())
    End Function

    ''' <summary>The stock ids of an item's parts: its s3BILLOFMATERIALS children and theirs, each once.</summary>
    Public Function GetMyParts(ByVal myItem As Object, ByVal myDad As frmBellerophon) As ListBox
        Dim myParts As New ListBox
        AddParts(myItem, myParts, myDad)
        Return myParts
    End Function

    Private Sub AddParts(ByVal myItem As Object, ByVal myParts As ListBox, ByVal myDad As frmBellerophon)
        Dim myChildren As New DataTable
        Dim myAdapter As New OleDbDataAdapter("SELECT bCHILD FROM s3BILLOFMATERIALS WHERE bSTOCKID = ?", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@STOCKID", myItem)
        myAdapter.Fill(myChildren)
        For Each myRow As DataRow In myChildren.Rows
            If myParts.Items.Contains(myRow("bCHILD").ToString) Then Continue For
            myParts.Items.Add(myRow("bCHILD").ToString)
            AddParts(myRow("bCHILD"), myParts, myDad)
        Next
    End Sub

    ''' <summary>Text made safe for the screens and for SQL literals: apostrophes are dropped.</summary>
    Public Function CheckString(ByVal sText As String) As String
        Return Replace(FixNull(sText), "'", "")
    End Function

    ''' <summary>
    ''' A modal lookup grid of the query's rows, several chosen at once (ticked, or else selected): returns their sKeyField
    ''' values (empty if cancelled), or the one item "ALL" when bAllowAll and All is pressed.
    ''' </summary>
    Public Function ShowLookupGridMultiSelect(ByVal myDad As frmBellerophon, ByVal sSQL As String, ByVal sKeyField As String, ByVal sTitle As String, ByVal bAllowAll As Boolean, ByVal iMode As Integer) As Collection
        Dim myReturn As New Collection
        Dim myRows As New DataTable
        Call New OleDbDataAdapter(sSQL, myDad.myOleConnection).Fill(myRows)
        Dim myBox As New DevExpress.XtraEditors.XtraForm
        myBox.Text = sTitle
        myBox.StartPosition = FormStartPosition.CenterScreen
        myBox.ClientSize = New Size(420, 420)
        Dim myGrid As New DataGridView
        myGrid.Dock = DockStyle.Fill
        myGrid.AllowUserToAddRows = False
        myGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        myGrid.MultiSelect = True
        Dim myTick As New DataGridViewCheckBoxColumn
        myTick.HeaderText = "Choose"
        myGrid.Columns.Add(myTick)
        myGrid.DataSource = myRows
        AddHandler myGrid.CellBeginEdit, Sub(sender As Object, e As DataGridViewCellCancelEventArgs) e.Cancel = e.ColumnIndex <> myTick.Index
        Dim myButtons As New FlowLayoutPanel
        myButtons.Dock = DockStyle.Bottom
        myButtons.FlowDirection = FlowDirection.RightToLeft
        myButtons.Height = 34
        For Each sButton As String In New String() {"Cancel", "OK", "All"}
            If sButton = "All" AndAlso Not bAllowAll Then Continue For
            Dim myButton As New DevExpress.XtraEditors.SimpleButton
            myButton.Text = sButton
            myButton.DialogResult = If(sButton = "Cancel", DialogResult.Cancel, If(sButton = "OK", DialogResult.OK, DialogResult.Yes))
            myButtons.Controls.Add(myButton)
        Next
        myBox.Controls.Add(myGrid)
        myBox.Controls.Add(myButtons)
        AddHandler myGrid.CellDoubleClick, Sub() myBox.DialogResult = DialogResult.OK
        Select Case myBox.ShowDialog()
            Case DialogResult.Yes
                myReturn.Add("ALL")
            Case DialogResult.OK
                ' The ticked rows; with none ticked, the selected rows.
                Dim bTicked As Boolean = myGrid.Rows.Cast(Of DataGridViewRow).Any(Function(r) CBool(r.Cells(myTick.Index).EditedFormattedValue))
                For Each myRow As DataGridViewRow In myGrid.Rows
                    If If(bTicked, CBool(myRow.Cells(myTick.Index).EditedFormattedValue), myRow.Selected) Then myReturn.Add(FixNull(CType(myRow.DataBoundItem, DataRowView)(sKeyField)))
                Next
        End Select
        Return myReturn
    End Function

    ''' <summary>Writes an audit-trail row: who did what (insert, update, Delete) to which record of which table, and when.</summary>
    Public Sub audit(ByVal myUserID As Object, ByVal sTable As String, ByVal sAction As String, ByVal myRecordID As Object, ByVal myDad As frmBellerophon)
        Dim myExec As New OleDbCommand("INSERT INTO s3AUDIT (SYSID, USERID, sTABLE, sACTION, RECORDID, dAUDIT) VALUES (?, ?, ?, ?, ?, ?)", myDad.myOleConnection)
        myExec.Parameters.AddWithValue("@SYSID", GetNewSeed(myDad))
        myExec.Parameters.AddWithValue("@USERID", myUserID)
        myExec.Parameters.AddWithValue("@TABLE", sTable)
        myExec.Parameters.AddWithValue("@ACTION", sAction)
        myExec.Parameters.AddWithValue("@RECORDID", CLng(myRecordID))
        myExec.Parameters.AddWithValue("@DAUDIT", Now)
        myExec.ExecuteNonQuery()
    End Sub
End Module
