' Keeps a department's per-priority values for a helpdesk sub-type, limits grid text editors to
' numeric keys, exports the jobs grid of the selected tab to an RTF file, and runs info, legacy,
' similar-job and job-number searches. Every jobs action takes the frmCustServJobs that is the
' first control of the selected tab page, sets its search text or myJobsFilter, reruns
' frmCustServJobs_Load and refreshes its grid. GetMaintDeptRecords sets mySubType, and the
' priority edit handler's UPDATE then uses that value. blnMaintLoad is False while the boxes are
' being filled, so loading them writes nothing back.
Imports System.Math
Imports ADODB
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data
Imports System.Data.OleDb
Imports DevExpress.Utils

Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Maintenance "
    ''' <summary>
    ''' Looks up the sub-type id from the chosen description under myType, with quotes doubled. It
    ''' then reads the priority values of the maintenance row linked to that sub-type whose main
    ''' record belongs to myDeptID.
    ''' </summary>
    Private Sub GetMaintDeptRecords()
        mySubType = GetDataDouble("agHELPDESKSUB", "SYSHELPDESKSUB", "sDESC = '" + Replace(comboboxTypeItem.EditValue, "'", "''") + "' AND iMAINID=" + myType.ToString)
        Dim myRs As New Recordset
        mySQLString = "SELECT agHELPDESKMAIN.sDESC AS TYPENAME, agHELPDESKMAIN.iDEPTID AS DEPTID, agHELPDESKMAINTENANCE.iURGENT AS URGENT, agHELPDESKMAINTENANCE.iVERYHIGH AS VERYHIGH, agHELPDESKMAINTENANCE.iHIGH AS HIGH, agHELPDESKMAINTENANCE.iMEDIUM AS MEDIUM, agHELPDESKMAINTENANCE.iLOW AS LOW, agHELPDESKMAINTENANCE.iVERYLOW AS VERYLOW FROM agHELPDESKMAIN RIGHT OUTER JOIN agHELPDESKMAINTENANCE ON agHELPDESKMAIN.SYSHELPDESKMAIN = agHELPDESKMAINTENANCE.iPRIORITYASSOCIATE WHERE agHELPDESKMAIN.iDEPTID=" + myDeptID.ToString + " AND agHELPDESKMAINTENANCE.iASSOCIATEDITEM=" + mySubType.ToString
        ' The text boxes are filled inside this window, so their change handler must skip its
        ' UPDATE here. The flag is set back to True after the Try, even when the query fails.
        blnMaintLoad = False
        Try
            myRs.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
            ' With a keyset cursor RecordCount is the real row count. If several rows match, only
            ' the first is shown. blnMaintRec records whether a row exists.
            If myRs.RecordCount > 0 Then
                blnMaintRec = True
                comboboxLinkPriority.EditValue = myRs.Fields("TYPENAME").Value
                txtUrgent.EditValue = FixNull(myRs.Fields("URGENT").Value)
                txtVeryHigh.EditValue = FixNull(myRs.Fields("VERYHIGH").Value)
                txtHigh.EditValue = FixNull(myRs.Fields("HIGH").Value)
                txtMedium.EditValue = FixNull(myRs.Fields("MEDIUM").Value)
                txtLow.EditValue = FixNull(myRs.Fields("LOW").Value)
                txtVeryLow.EditValue = FixNull(myRs.Fields("VERYLOW").Value)
            Else
                ' With no row the six boxes are cleared and comboboxLinkPriority keeps its
                ' previous value.
                blnMaintRec = False
                txtUrgent.EditValue = Nothing
                txtVeryHigh.EditValue = Nothing
                txtHigh.EditValue = Nothing
                txtMedium.EditValue = Nothing
                txtLow.EditValue = Nothing
                txtVeryLow.EditValue = Nothing
            End If
            myRs.Close()
        Catch ex As Exception
            cMsgBoxOK("Ok", "There was an Error Retrieving the Department Maintenance Information.", "Error", False, False)
        End Try
        blnMaintLoad = True
    End Sub

    ''' <summary>
    ''' The column name comes from the control name. Mid(name, 4) drops the first three characters,
    ''' so txtVeryHigh gives "VeryHigh" and then iVERYHIGH, and renaming a box breaks this mapping.
    ''' The invariant culture keeps a period as the decimal separator in the SQL. Text that CDbl
    ''' cannot convert throws, and the Catch reports it. The WHERE uses the mySubType left by the
    ''' last GetMaintDeptRecords.
    ''' </summary>
    Private Sub txtPriorities_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVeryLow.EditValueChanged, txtLow.EditValueChanged, txtMedium.EditValueChanged, txtHigh.EditValueChanged, txtVeryHigh.EditValueChanged, txtUrgent.EditValueChanged
        If blnMaintLoad = True Then
            Try
                mySQLString = "UPDATE agHELPDESKMAINTENANCE SET i" + UCase(Mid(sender.name, 4)) + "=" + CDbl(sender.editvalue).ToString(Globalization.CultureInfo.InvariantCulture) + " WHERE iDEPTID =" + myDeptID.ToString + " AND iASSOCIATEDITEM=" + mySubType.ToString
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()
            Catch ex As Exception
                cMsgBoxOK("Ok", "There was an Error Updating the Department Maintenance Information.", "Error", False, False)
            End Try
        End If
    End Sub
#End Region
#Region " Repository "
    ''' <summary>
    ''' Allows keys whose name starts with NumPad, top-row digits, Enter, Backspace and the period.
    ''' VB's And binds tighter than Or, so the test reads as (D0 to D9) Or Enter Or Back Or
    ''' OemPeriod. The keypad decimal key is named Decimal, so it falls into the rejected branch.
    ''' </summary>
    Private Sub RepositoryItemTextEdit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RepositoryItemTextEdit1.KeyDown, RepositoryItemTextEdit2.KeyDown, RepositoryItemTextEdit3.KeyDown, RepositoryItemTextEdit4.KeyDown, RepositoryItemTextEdit5.KeyDown, RepositoryItemTextEdit6.KeyDown
        Dim bAllowed As Boolean = False

        If e.KeyCode.ToString().StartsWith("NumPad") Then
            bAllowed = True
        ElseIf e.KeyValue >= Keys.D0 And e.KeyValue <= Keys.D9 Or e.KeyValue = Keys.Enter Or _
                e.KeyValue = Keys.Back Or e.KeyValue = Keys.OemPeriod Then
            bAllowed = True
        End If

        If bAllowed Then
            ' Like "*.*" is true when the value already holds a period, so "12.5" blocks a second
            ' period while "12" accepts one.
            If sender.editvalue Like "*.*" And e.KeyValue = Keys.OemPeriod Then
                e.SuppressKeyPress = True
            Else
                e.SuppressKeyPress = False
            End If
        Else
            e.SuppressKeyPress = True
        End If
    End Sub
#End Region
#Region "Export to RTF line by line"
    ''' <summary>
    ''' Does nothing when the grid has no rows. It builds one RTF string: a header with Tahoma, a
    ''' colour table, a caption line, then per row a coloured line of comma-separated values
    ''' followed by that job's notes. The string is then loaded into rtf1 and saved. Any failure,
    ''' including a locked file, reaches the outer Catch.
    ''' </summary>
    Private Sub bttnExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bttnExport.ItemClick
        Dim myForm As frmCustServJobs = DirectCast(tbMain.SelectedTabPage.Controls(0), frmCustServJobs)
        Dim myGrid As GridView = myForm.gridviewJobs
        Dim RTFHEADER As String
        Dim RTFCOLOURTABLE As String
        Dim RTFCOLOURSTART As String
        Dim RTFCOLOUREND As String
        Dim RTFBOLD As String
        Dim RTFNOTBOLD As String
        Dim RTFULON As String
        Dim RTFBULLETON As String
        Dim RTFBULLETOFF As String
        Dim RTFFONTON As String
        Dim RTFLINEBREAK As String
        Dim I As Integer
        Dim K As Integer
        Dim RTFOutput As String
        Dim rowColor As String
        Dim iDaysLeft As Integer
        Dim myNotes As String


        If myGrid.RowCount > 0 Then
            Try
                SaveFileDialog1.Filter = "Rich Text Format|*.rtf"
                SaveFileDialog1.Title = "Export File To"
                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                ElseIf SaveFileDialog1.FileName = "" Then
                    Exit Sub
                Else
                    Dim fileExport As String = SaveFileDialog1.FileName
                    Dim sColumns As String = ""
                    Dim RTF As String = ""
                    Dim myNoteOut As String = ""
                    RTFHEADER = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fprq2\fcharset0 Tahoma;}}"
                    ' The empty entry before the first semicolon is colour 0, the default. So \cf1
                    ' is 0,0,255, \cf2 is 128,0,0, \cf3 is 0,128,0 and \cf4 is 128,128,0.
                    RTFCOLOURTABLE = "{\colortbl;\red0\green0\blue255;\red128\green0\blue0;\red0\green128\blue0;\red128\green128\blue0;}"
                    RTFFONTON = "\fs20 "
                    RTFULON = "\uc1\qc "
                    RTFCOLOURSTART = "\cf1 " '<- Blue
                    RTFCOLOUREND = "\cf4 " '<- Yellow
                    RTFBULLETOFF = "\cf2 " '<- Red
                    RTFBULLETON = "\cf3 " '<- Green
                    RTFBOLD = "\b "
                    RTFNOTBOLD = "\b0 "
                    RTFLINEBREAK = "\par "

                    rowColor = ""
                    RTFOutput = RTFHEADER + RTFCOLOURTABLE + RTFFONTON
                    RTF = RTFOutput

                    ' The caption line joins every caption except Desc1 and Desc2, with ", "
                    ' between them. It is followed by a blank line.
                    For K = 0 To myGrid.Columns.Count - 1
                        If myGrid.Columns(K).Caption <> "Desc1" And myGrid.Columns(K).Caption <> "Desc2" Then
                            If K = myGrid.Columns.Count - 1 Then
                                sColumns = sColumns + Trim(myGrid.Columns(K).Caption.ToString)
                            Else
                                sColumns = sColumns + Trim(myGrid.Columns(K).Caption.ToString) + ", "
                            End If
                        End If
                    Next
                    sColumns = sColumns + RTFLINEBREAK + RTFLINEBREAK

                    RTF = RTF + sColumns
                    sColumns = ""

                    For I = 0 To myGrid.RowCount - 1
                        Dim myRow As DataRow = myGrid.GetDataRow(I)

                        If myRow Is Nothing = False Then
                            For K = 0 To myGrid.Columns.Count - 1
                                If K = myGrid.Columns.Count - 1 Then
                                    Try
                                        ' The value is read from the DataRow by the column's
                                        ' FieldName. A DBNull cannot be trimmed, so it throws
                                        ' and is written as " -- ", so one bad cell does not
                                        ' stop the row.
                                        sColumns = sColumns + RtfEscape(Trim(myRow(myGrid.Columns(K).FieldName)))
                                    Catch x5 As Exception
                                        sColumns = sColumns + " -- "
                                    End Try
                                Else
                                    Try
                                        sColumns = sColumns + RtfEscape(Trim(myRow(myGrid.Columns(K).FieldName))) + ", "
                                    Catch x6 As Exception
                                        sColumns = sColumns + " -- , "
                                    End Try
                                End If
                            Next

                            ' The three ranges cover every integer, so rowColor is always set:
                            ' below 1 gives \cf2, 1 to 5 gives \cf4, and above 5 gives \cf3. For
                            ' example, 3 days left gives \cf4. A Days Left value that cannot
                            ' convert to Integer throws to the outer Catch and stops the whole
                            ' export.
                            iDaysLeft = myRow.Item("Days Left")
                            If iDaysLeft < 1 Then rowColor = RTFBULLETOFF
                            If iDaysLeft >= 1 And iDaysLeft <= 5 Then rowColor = RTFCOLOUREND
                            If iDaysLeft > 5 Then rowColor = RTFBULLETON
                            sColumns = sColumns + RTFLINEBREAK + RTFLINEBREAK

                            ' The colour code is placed before the values and stays in force until
                            ' the next \cf, so the notes that follow share the row's colour.
                            RTF = RTF + rowColor + sColumns
                            sColumns = ""

                            myNoteOut = ""
                            ' Each exported row costs one more query, keyed on the row's Job No.
                            myNotes = GetDataField("agHELPDESKJOBS", "sNOTES", "iJOBNO=" + myRow.Item("Job No").ToString)

                            ' Escaping runs before newlines become \par, so the backslash of \par
                            ' is not doubled.
                            myNoteOut = RtfEscape(myNotes).Replace(Environment.NewLine, RTFLINEBREAK)
                            myNoteOut = myNoteOut + RTFLINEBREAK + RTFLINEBREAK

                            RTF = RTF + myNoteOut

                        End If

                    Next

                    'It’s here that the final string is loaded into the RichTextBox control, and the string is then saved to a file on disk.

                    rtf1.Rtf = RTF
                    ' Setting Rtf makes the control parse the string, and SaveFile then writes it
                    ' as RTF. The control is cleared afterwards so the text does not stay in
                    ' memory.
                    rtf1.SaveFile(fileExport)
                    rtf1.Rtf = ""
                    cMsgBoxOK("Ok", "The List was Exported Successfully.", "Export Complete", False, False)
                End If
            Catch ex As Exception
                cMsgBoxOK("Ok", "The List was not Exported. Ensure that the file is not in use", "Error", False, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Backslashes are doubled first so the ones added before braces are not doubled again:
    ''' "C:\{x}" becomes "C:\\\{x\}".
    ''' </summary>
    Private Function RtfEscape(ByVal sText As String) As String
        Return sText.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")
    End Function
#End Region
#Region "Repository Search functions"
    Private Sub RepoCloseUp(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs)

    End Sub

    Private Sub RepoLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Convert.ToString turns a Nothing value into "", in which case InfoSearch only resets the
    ''' flag and the editor.
    ''' </summary>
    Private Sub repoInfoSearch_ButtonPressed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles repoInfoSearch.ButtonPressed
        Dim me1 As DevExpress.XtraEditors.BaseEdit
        Dim s1 As String
        me1 = sender
        s1 = Convert.ToString(me1.EditValue)
        InfoSearch(s1)
    End Sub
    ''' <summary>
    ''' Enter only raises bInfoSearch here; the search itself runs from InfoSearch, which clears the
    ''' flag.
    ''' </summary>
    Private Sub repoInfoSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles repoInfoSearch.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            bInfoSearch = True

        End If
    End Sub

    Private Sub repoInfoSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles repoInfoSearch.KeyPress

    End Sub
    Private Sub repoInfoSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles repoInfoSearch.KeyUp

    End Sub
    ''' <summary>
    ''' Hands the text to the jobs form as sInfoSearch and reruns its load. The flag and the bar
    ''' editor are cleared on every call, even for empty text.
    ''' </summary>
    Private Sub InfoSearch(ByVal sText As String)
        If sText <> "" Then
            Dim myForm As frmCustServJobs = DirectCast(tbMain.SelectedTabPage.Controls(0), frmCustServJobs)
            myForm.sInfoSearch = sText
            myForm.frmCustServJobs_Load()
            myForm.gridJobs.RefreshDataSource()
        End If
        bInfoSearch = False
        bttnInfoSearch.EditValue = ""
    End Sub
    Private Sub repolegacysearch_ButtonPressed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles repolegacysearch.ButtonPressed
        Dim me1 As DevExpress.XtraEditors.BaseEdit
        Dim s1 As String
        me1 = sender
        s1 = Convert.ToString(me1.EditValue)
        legSearch(s1)
    End Sub
    ''' <summary>
    ''' The flag is raised only when the legacysearch bar item holds a value.
    ''' </summary>
    Private Sub repolegacysearch_Keydown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles repolegacysearch.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter And Not (legacysearch.EditValue Is Nothing) Then
            bLegacySearch = True

        End If
    End Sub
    ''' <summary>
    ''' Replaces rather than appends to myJobsFilter, so a Find Similar filter is dropped. The match
    ''' is a case-insensitive substring test with quotes doubled: "ab'c" gives LIKE '%AB''C%'.
    ''' </summary>
    Private Sub legSearch(ByVal sVal As String)
        If sVal <> "" Then
            Dim myForm As frmCustServJobs = DirectCast(tbMain.SelectedTabPage.Controls(0), frmCustServJobs)
            myForm.myJobsFilter = " AND UPPER(agHELPDESKJOBS.LEGACYJOBNO) LIKE '%" + sVal.ToUpper.Replace("'", "''") + "%'"
            myForm.frmCustServJobs_Load()
            myForm.gridJobs.RefreshDataSource()
        End If
        legacysearch.EditValue = ""
        bLegacySearch = False
    End Sub
#End Region

    ''' <summary>
    ''' Scores every job against the focused job and shows only those that reach a threshold. The
    ''' threshold is (N + 4) / 4, where N is the count of main types; for N = 8 it is 3. Nothing
    ''' happens when no row is focused.
    ''' </summary>
    Private Sub bttnFindSimilar_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bttnFindSimilar.ItemClick
        Try
            Dim myForm As frmCustServJobs
            Dim sCountSQL As String
            sCountSQL = "SELECT COUNT(SYSHELPDESKMAIN) AS EXP1 FROM agHELPDESKMAIN"
            myExec.CommandText = sCountSQL
            myExec.Connection = myDad.myOleConnection
            Dim myCount As Object = myExec.ExecuteScalar
            myForm = DirectCast(tbMain.SelectedTabPage.Controls(0), frmCustServJobs)
            If myCount = Nothing Then myCount = 0
            ' The 4 added here and the division by 4 at the threshold give the (N + 4) / 4
            ' cut-off.
            myCount = myCount + 4
            If (myForm.gridviewJobs.FocusedRowHandle >= 0) Then
                ' The subject job is fetched by iJOBNO from the focused row's Job No cell, while
                ' each comparison job is fetched by SYSHELPDESKJOBS. The outer joins keep jobs
                ' that have no info rows.
                mySQLString = "SELECT agHELPDESKMAIN.sDESC AS DESCMAIN, agHELPDESKSUB.sDESC AS DESCSUB, agHELPDESKJOBS.*, agHELPDESKJOBINFO.sTEXT , agHELPDESKMAIN.sTYPE FROM agHELPDESKJOBINFO RIGHT OUTER JOIN agHELPDESKSUB ON agHELPDESKJOBINFO.iTYPEID = agHELPDESKSUB.SYSHELPDESKSUB RIGHT OUTER JOIN agHELPDESKJOBS ON agHELPDESKJOBINFO.iJOBINFOID = agHELPDESKJOBS.iJOBINFOID LEFT OUTER JOIN agHELPDESKMAIN ON agHELPDESKSUB.iMAINID = agHELPDESKMAIN.SYSHELPDESKMAIN  where agHELPDESKJOBS.iJOBNO = "
                mySQLString = mySQLString + myForm.gridviewJobs.GetRowCellValue(myForm.gridviewJobs.FocusedRowHandle, "Job No").ToString
                Dim myData As New DataTable("Subject Job")
                Dim myData2 As DataTable
                Dim myData1 As OleDb.OleDbDataAdapter
                Dim myData3 As OleDb.OleDbDataAdapter
                myData1 = New OleDb.OleDbDataAdapter(mySQLString, myDad.myOleConnection)
                myData1.Fill(myData)
                Dim sJobsSQL As String = "SELECT SYSHELPDESKJOBS FROM agHELPDESKJOBS"
                Dim myRs As New Recordset
                Dim myArray As New ArrayList
                myRs.Open(sJobsSQL, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)
                ' Walks every job id in agHELPDESKJOBS, including the subject job itself.
                If myRs.RecordCount > 0 Then
                    myRs.MoveFirst()
                    Do Until myRs.EOF
                        Dim iRow1, iRow2 As Integer
                        Dim iCounter As Integer = 0
                        iRow1 = 0
                        iRow2 = 0
                        myData2 = New DataTable("Comparison Job")
                        ' The comparison set is the job with the current id. The score added
                        ' for this id therefore counts the subject job's matches against that
                        ' job, and this costs one query per job.
                        Dim sCompareSQL As String = "SELECT agHELPDESKMAIN.sDESC AS DESCMAIN, agHELPDESKMAIN.sTYPE, agHELPDESKSUB.sDESC AS DESCSUB, agHELPDESKJOBS.*, agHELPDESKJOBINFO.sTEXT FROM agHELPDESKJOBINFO RIGHT OUTER JOIN agHELPDESKSUB ON agHELPDESKJOBINFO.iTYPEID = agHELPDESKSUB.SYSHELPDESKSUB RIGHT OUTER JOIN agHELPDESKJOBS ON agHELPDESKJOBINFO.iJOBINFOID = agHELPDESKJOBS.iJOBINFOID LEFT OUTER JOIN agHELPDESKMAIN ON agHELPDESKSUB.iMAINID = agHELPDESKMAIN.SYSHELPDESKMAIN WHERE agHELPDESKJOBS.SYSHELPDESKJOBS =" + myRs.Fields("SYSHELPDESKJOBS").Value.ToString
                        myData3 = New OleDb.OleDbDataAdapter(sCompareSQL, myDad.myOleConnection)
                        myData3.Fill(myData2)
                        For iRow1 = 0 To myData.Rows.Count - 1
                            Dim dRow1 As DataRow = myData.Rows(iRow1)
                            For iRow2 = 0 To myData2.Rows.Count - 1
                                Dim dRow2 As DataRow = myData2.Rows(iRow2)
                                ' Each pair of subject and comparison rows can add up to 5 points.
                                ' One point comes from the same main type plus either the same
                                ' text (when the subject's type is "Text") or the same sub-type.
                                ' The others come from the same assignee, the same requester with
                                ' the same request type, the same priority and the same status.
                                ' Jobs with several info rows are scored over every pair of rows,
                                ' so their totals grow.
                                If FixNull(dRow1("DESCMAIN")) = FixNull(dRow2("DESCMAIN")) Then
                                    If FixNull(dRow1("sTYPE")) = "Text" Then
                                        If FixNull(dRow1("sTEXT")) = FixNull(dRow2("sTEXT")) Then
                                            iCounter = iCounter + 1
                                        End If
                                    Else
                                        If FixNull(dRow1("DESCSUB")) = FixNull(dRow2("DESCSUB")) Then
                                            iCounter = iCounter + 1
                                        End If
                                    End If
                                End If
                                If FixNull(dRow1("iASSIGNEDTO")) = FixNull(dRow2("iASSIGNEDTO")) Then
                                    iCounter = iCounter + 1
                                End If
                                If FixNull(dRow1("iREQUESTFROM")) = FixNull(dRow2("iREQUESTFROM")) And FixNull(dRow1("sREQTYPE")) = FixNull(dRow2("sREQTYPE")) Then
                                    iCounter = iCounter + 1
                                End If
                                If FixNull(dRow1("iPRIORITY")) = FixNull(dRow2("iPRIORITY")) Then
                                    iCounter = iCounter + 1
                                End If
                                If FixNull(dRow1("iSTATUS")) = FixNull(dRow2("iSTATUS")) Then
                                    iCounter = iCounter + 1
                                End If
                            Next
                        Next
                        ' For example, with N = 8 a job scoring 3 or more is kept, since 3 >= 12 /
                        ' 4.
                        If iCounter >= (myCount / 4) Then
                            myArray.Add(myRs.Fields("SYSHELPDESKJOBS").Value)
                        End If
                        myRs.MoveNext()
                    Loop
                End If
                myRs.Close()
                Dim sFilterString As String = ""
                ' Ids 5 and 9 produce " (agHELPDESKJOBS.SYSHELPDESKJOBS= 5 OR
                ' agHELPDESKJOBS.SYSHELPDESKJOBS= 9) ". The closing bracket is added after the
                ' last id.
                For iAloop = 0 To myArray.Count - 1
                    If iAloop = 0 Then
                        sFilterString = sFilterString + " (agHELPDESKJOBS.SYSHELPDESKJOBS= " + myArray(iAloop).ToString
                    Else
                        sFilterString = sFilterString + " OR agHELPDESKJOBS.SYSHELPDESKJOBS= " + myArray(iAloop).ToString
                    End If
                    If iAloop = myArray.Count - 1 Then
                        sFilterString = sFilterString + ") "
                    End If
                Next
                ' The list is appended with "and", so filters already set on the jobs form still
                ' apply and repeated use narrows the list. With no similar job the list is empty.
                If sFilterString = "" Then sFilterString = " (1=0) "
                myForm.myJobsFilter = myForm.myJobsFilter + " and  " + sFilterString + "  "
                myForm.frmCustServJobs_Load()
                myForm.gridJobs.RefreshDataSource()
            End If
        Catch ex As Exception
            cMsgBoxOK("OK", "Error finding similar jobs", "Error", False, False)
        End Try
    End Sub
#Region "Selecting a record"
    ''' <summary>
    ''' mySelection ends up as the array of row handles that GetSelectedRows returns from the
    ''' lookup's view.
    ''' </summary>
    Private Sub RepoLookUp_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs)

        'If the user has checked more than one, reload the array with all the selected rows
        Dim mySender As RepositoryItemGridLookUpEdit = sender
        ReDim mySelection(0 To mySender.View.SelectedRowsCount)
        mySelection = mySender.View.GetSelectedRows

    End Sub

#End Region
#Region "Re-write Column Data"
    ''' <summary>
    ''' Hides the first column each time the view's data source changes.
    ''' </summary>
    Private Sub gridviewDataSourceChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, GridView).Columns.Count > 0 Then
            CType(sender, GridView).Columns(0).Visible = False
        End If
    End Sub
#End Region
#Region "ToolTips and Help"
    ''' <summary>
    ''' Reads sender.Text late-bound. It falls back to "Help" when the control has no Text or the
    ''' Text is empty, then passes the form name and control name to ShowHelp.
    ''' </summary>
    Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Start of the help here
        Dim csHelpString As String
        Try
            csHelpString = sender.text
        Catch x1 As System.Exception
            csHelpString = "Help"
        End Try
        If csHelpString = "" Then csHelpString = "Help"
        ShowHelp(Me.Name, sender.Name, myDad, csHelpString, Nothing)
    End Sub
    ''' <summary>
    ''' Recurses into children before attaching the handler, so every control at every depth gets
    ''' DoHelp on hover. A second call would attach it again.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As System.Windows.Forms.Control)
        Dim ctrl As System.Windows.Forms.Control
        For Each ctrl In ParentCont.Controls
            If ctrl.Controls.Count > 0 Then
                ItterateControls(ctrl)
            End If
            Try
                AddHandler ctrl.MouseHover, AddressOf DoHelp
            Catch x2 As System.Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Runs once at Load, so controls created later do not get the hover help.
    ''' </summary>
    Private Sub frmGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ItterateControls(Me)
    End Sub
#End Region
#Region "Searchers"

    ''' <summary>
    ''' Val reads only the leading number: "123abc" gives 123 and "abc" gives 0. CStr then passes
    ''' "123" or "0" to FindJobNo.
    ''' </summary>
    Private Sub repoJobFind_ButtonPressed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles repoJobFind.ButtonPressed
        Dim input As BaseEdit
        input = sender
        If Trim(input.EditValue) <> "" Then
            Dim sVal As Double
            sVal = Val(input.EditValue)
            FindJobNo(CStr(sVal))
        End If
    End Sub
#End Region


End Class
