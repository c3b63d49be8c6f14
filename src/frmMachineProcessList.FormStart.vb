' Sets up the machine process list form when formstart is called. It fills the order-type and
' machine-group combos from database tables, makes the combos select-only and the total boxes
' read-only, loads machine lists, selects first entries, sets the week start and then refreshes
' the lists. popGroupMenu writes the shared GlobGroupName, GlobGroupNumber and globGroupdispType
' values. brightnessCheck picks a readable label text colour, and disposal clears the open-form
' flag.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub formstart()
        Cursor.Current = Cursors.WaitCursor
        ' Runs first, so the default group globals are set before the machine loads below.
        popGroupMenu()
        PopOrderTypes()
        Groupcombo2.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        cbkbb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        cbtype.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        cbmatsys.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        cbmattype.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        cbweeks.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        cbday.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        tbGT1.Properties.ReadOnly = True
        tbGT2.Properties.ReadOnly = True
        tbGT3.Properties.ReadOnly = True
        tbGT4.Properties.ReadOnly = True
        tbGT5.Properties.ReadOnly = True
        tbGT6.Properties.ReadOnly = True
        tbTotalListSize.Properties.ReadOnly = True

        tbcv1.Properties.ReadOnly = True
        tbcv2.Properties.ReadOnly = True
        tbcv3.Properties.ReadOnly = True
        tbcv4.Properties.ReadOnly = True
        tbcv5.Properties.ReadOnly = True
        tbcv6.Properties.ReadOnly = True
        tbweek.Properties.ReadOnly = True
        tbplantot.Properties.ReadOnly = True

        PlanSawMachinesLoad()
        sawSendMachinesLoad()
        cbday.SelectedIndex = 0 : cbweeks.SelectedIndex = 0 : cbtype.SelectedIndex = 0

        GetKBBtypes() '..........get KBB Types form look 
        ' cbkbb is filled by GetKBBtypes just above, before its first entry is selected.
        cbkbb.SelectedIndex = 0 : cbkbb2.SelectedIndex = 0
        ' Sets MyDate and tbweek before the material and process lists are refreshed.
        GetThisWeek()
        RefreshMatList()

        RefreshList()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub PopOrderTypes()
        cbtype.Properties.Items.Clear()

        Dim myacc As New ADODB.Recordset
        Dim sSQL As String
        sSQL = "SELECT * FROM s3ORDERTYPELEVEL3"

        ' A keyset cursor lets RecordCount return the real row count rather than -1.
        myacc.Open(sSQL, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        If myacc.RecordCount > 0 Then
            myacc.MoveFirst()
            While Not myacc.EOF
                ' There is no ORDER BY, so entries follow the order the table returns.
                cbtype.Properties.Items.Add(myacc.Fields("lDESC").Value)
                myacc.MoveNext()
            End While
        End If
        myacc.Close()
    End Sub

    Public Function brightnessCheck(ByVal lblObject) As Boolean
        ' ForeColor is reset first, so the font brightness below is always that of AntiqueWhite.
        lblObject.ForeColor = Color.AntiqueWhite
        Try
            ' Any failure in this check is ignored and the current back colour is kept.
            If lblObject.backcolor.Name = 0 Then
                lblObject.backcolor = Color.White
            End If
        Catch ex As Exception
        End Try

        Dim i As Long = 0
        Dim FR As Short = lblObject.backcolor.R.ToString
        Dim FG As Short = lblObject.backcolor.G.ToString
        Dim FB, BR, BG, BB As Short
        FB = lblObject.backcolor.B.ToString

        BR = lblObject.forecolor.R.ToString
        BG = lblObject.forecolor.G.ToString
        BB = lblObject.forecolor.B.ToString


        ' Weighted luma (299/587/114 per thousand), rounded into a Long: AntiqueWhite
        ' (250,235,215) gives 237 and white gives 255.
        Dim BrushColor As Long = (((FR * 299) + (FG * 587) + (FB * 114)) / 1000)
        Dim FontColor As Long = (((BR * 299) + (BG * 587) + (BB * 114)) / 1000)

        i = FontColor - BrushColor

        ' The difference is under 125 when background brightness is above 112. For example, white
        ' gives 237-255 = -18, so Navy; black gives 237, so AntiqueWhite.
        If i < 125 Then
            lblObject.ForeColor = Color.Navy
        Else
            lblObject.ForeColor = Color.AntiqueWhite
        End If
    End Function

    Private Sub frmMachineProcessList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Errors are swallowed so disposal completes even if the cleanup fails.
        Try
            myMum.bMyMachineProclist = False
            DelUserScreen(Me.Tag, myDad, 0)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GetThisWeek()
        ' With Monday first, Monday is 1 and Sunday is 7. On Thursday (4), going back 3 days gives
        ' Monday; the time of day is kept.
        Dim MyWEEKDAY As Integer = Weekday(Now, FirstDayOfWeek.Monday)
        MyDate = Now.AddDays(0 - (MyWEEKDAY - 1))
        tbweek.Text = MyDate.ToShortDateString
    End Sub

    Public Sub popGroupMenu()
        Groupcombo2.Properties.TextEditStyle = TextEditStyles.HideTextEditor
        Dim adp As OleDb.OleDbDataAdapter
        Dim ds As DataTable
        Dim SQLtext As String = ""
        Dim myGrpacc As New ADODB.Recordset
        ' The same query fills both the combo (via ADODB) and the hidden lists (via OleDb), so
        ' both share one sort order.
        SQLtext = "SELECT sSYSMACHINEGROUPS, sGROUPNAME as 'Machine Group', sDEFAULTGROUP"
        SQLtext = SQLtext + "  FROM agMACHINEGROUPS   ORDER BY sGROUPNAME DESC "

        myGrpacc.Open(SQLtext, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

        adp = New OleDb.OleDbDataAdapter(SQLtext, myDad.myOleConnection)
        ds = New DataTable("Groups")
        adp.Fill(ds)

        HiddenGroupIDlist.DataSource = ds
        HiddenGroupIDlist.DisplayMember = "sSYSMACHINEGROUPS"
        HiddenGroupDefault.DataSource = ds
        HiddenGroupDefault.DisplayMember = "sDEFAULTGROUP"

        If myGrpacc.RecordCount > 0 Then
            myGrpacc.MoveFirst()
            While Not myGrpacc.EOF
                Groupcombo2.Properties.Items.Add(myGrpacc.Fields("Machine Group").Value)
                myGrpacc.MoveNext()
            End While
        End If
        myGrpacc.Close()

        Dim cntr As Short
        ' Stops at the first entry whose HiddenGroupDefault shows "True". If none does, the last
        ' entry stays selected and the globals keep their earlier values.
        For cntr = 0 To (Groupcombo2.Properties.Items.Count - 1)
            Groupcombo2.SelectedIndex = cntr
            If HiddenGroupDefault.Text = "True" Then
                GlobGroupName = Groupcombo2.Text
                GlobGroupNumber = HiddenGroupIDlist.Text
                Exit For
            End If
        Next
        ' Called here after the default group is chosen; formstart calls it again later.
        sawSendMachinesLoad()

        Dim cmd As New OleDb.OleDbCommand
        Dim sql As String
        sql = "select sDISPTYPE from agmachinegroups where ssysmachinegroups = ?"
        cmd.Connection = myDad.myOleConnection

        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("?", HiddenGroupIDlist.Text)
        Try
            ' Any exception falls back to "Colour". If no row matches, ExecuteScalar returns
            ' Nothing instead.
            globGroupdispType = cmd.ExecuteScalar

        Catch ex As Exception
            globGroupdispType = "Colour"
        End Try
    End Sub
End Class
