' Drives the colour-plan side of the machine process form. Choosing a machine group stores the
' group name and ID globally, fills two machine pickers, and reads the group's display type. Each
' picker is kept index-aligned with a hidden list that holds the matching machine IDs. Changing
' the saw, the day or the week reloads six slot displays from the cut plan. The checked slots and
' the chosen material then become SQL filter fragments for the cut list.
Imports ADODB
Imports System.Data.OleDb
Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The hidden ID list is filled in the same order as the visible group combo, so copying the
    ''' index gives the ID of the chosen group. The globals must be set before the two loaders run,
    ''' because both build their query from GlobGroupNumber.
    ''' </summary>
    Private Sub GroupCombo2_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Groupcombo2.EditValueChanged

        Dim sql As New OleDbCommand
        sql.Connection = myDad.myOleConnection
        'lets make sure that we load the correct combo values
        Me.HiddenGroupIDlist.SelectedIndex = Me.Groupcombo2.SelectedIndex

        GlobGroupName = Me.Groupcombo2.Text
        GlobGroupNumber = Me.HiddenGroupIDlist.Text

        Me.LabelControl9.Text = "Routes for " & Me.Groupcombo2.Text

        sawSendMachinesLoad()
        PlanSawMachinesLoad()


        Dim groupDispSql As String = "select sDISPTYPE from agmachinegroups where ssysmachinegroups = ?"
        sql.CommandText = groupDispSql
        sql.Parameters.AddWithValue("?", Me.HiddenGroupIDlist.Text)
        ' Any failure in the lookup falls back to "Colour", so globGroupdispType always ends up
        ' with a value when the query throws.
        Try
            Me.globGroupdispType = sql.ExecuteScalar
        Catch ex As Exception
            'default to colour..
            Me.globGroupdispType = "Colour"
        End Try
    End Sub

    ''' <summary>
    ''' Moves the plan week back by seven days, shows the new date, then reloads both the slot
    ''' colours and the cut list.
    ''' </summary>
    Private Sub btWCBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btwcback.Click
        MyDate = MyDate.AddDays(-7)
        Me.tbweek.Text = MyDate.ToShortDateString
        RefreshList()
        RefreshCutList()
    End Sub

    ''' <summary>
    ''' Same as the back button but seven days forward, e.g. a week showing 1 June moves to 8 June.
    ''' </summary>
    Private Sub btWCFWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btwcfwd.Click
        MyDate = MyDate.AddDays(7)
        Me.tbweek.Text = MyDate.ToShortDateString
        RefreshList()
        RefreshCutList()
    End Sub

    ''' <summary>
    ''' Runs one query twice. The ADO recordset fills the visible dropdown with machine names, and
    ''' the OleDb table is bound to the hidden list showing sSYSMACHINES. Both are ordered by
    ''' sMNAME, so position N in the dropdown is the name for position N in the hidden list.
    ''' </summary>
    Public Sub sawSendMachinesLoad()
        Me.SawToSendDropDown.Properties.Items.Clear()
        Me.SawToSendDropDown.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Dim strsql As String = ""
        Dim rst As ADODB.Recordset = New ADODB.Recordset

        strsql = "SELECT sSYSMACHINES, sMNAME FROM agMACHINES WHERE sGROUPID  = '" & Replace(GlobGroupNumber, "'", "''") & "'  " & _
         " ORDER BY sMNAME asc"

        ' A keyset cursor is opened so RecordCount returns the real row count rather than -1,
        ' which the loop guard below depends on.
        rst.Open(strsql, myDad.myConnection, CursorTypeEnum.adOpenKeyset)

        Dim mycommand As New OleDbDataAdapter(strsql, myDad.myOleConnection)
        Dim ds As New DataTable("Machines")
        mycommand.Fill(ds)
        Me.hiddenSawToSendList.DataSource = ds
        Me.hiddenSawToSendList.DisplayMember = "sSYSMACHINES"

        Dim total_rows As Integer = rst.RecordCount

        If total_rows > 0 Then
            rst.MoveFirst()
            While Not rst.EOF
                SawToSendDropDown.Properties.Items.Add(rst.Fields("sMNAME").Value)
                rst.MoveNext()
            End While

        End If
        rst.Close()

        SawToSendDropDown.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Keeps the hidden ID list on the same row as the visible name, so hiddenSawToSendList.Text
    ''' gives the sSYSMACHINES of the chosen saw.
    ''' </summary>
    Private Sub SawToSendDropDown_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SawToSendDropDown.SelectedIndexChanged
        Me.hiddenSawToSendList.SelectedIndex = Me.SawToSendDropDown.SelectedIndex
    End Sub

    ''' <summary>
    ''' Mirrors sawSendMachinesLoad for the plan-for-saw picker. HiddenPlanForSawList.Text is later
    ''' read as the saw number when the day colours are loaded.
    ''' </summary>
    Public Sub PlanSawMachinesLoad()
        Me.planForSawDropDown.Properties.Items.Clear()
        Me.planForSawDropDown.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Dim strsql As String = ""
        Dim rst As ADODB.Recordset = New ADODB.Recordset
        strsql = "SELECT sSYSMACHINES, sMNAME FROM agMACHINES WHERE sGROUPID  = '" & Replace(GlobGroupNumber, "'", "''") & "' " & _
         " ORDER BY sMNAME asc"

        rst.Open(strsql, myDad.myConnection, CursorTypeEnum.adOpenKeyset)

        Dim mycommand As New OleDbDataAdapter(strsql, myDad.myOleConnection)
        Dim ds As New DataTable("Machines")
        mycommand.Fill(ds)


        Me.HiddenPlanForSawList.DataSource = ds

        Me.HiddenPlanForSawList.DisplayMember = "sSYSMACHINES"

        Dim total_rows As Integer = rst.RecordCount
        If total_rows > 0 Then
            rst.MoveFirst()
            While Not rst.EOF
                planForSawDropDown.Properties.Items.Add(rst.Fields("sMNAME").Value)
                rst.MoveNext()
            End While

        End If
        rst.Close()
        ' Selecting the first machine raises the picker's index-changed handler whenever the index
        ' actually changes, which reloads the plan for that machine.
        planForSawDropDown.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The hidden list is synced before refreshing, because RefreshList reads
    ''' HiddenPlanForSawList.Text as the saw number.
    ''' </summary>
    Private Sub MachineRefreshDropdown_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles planForSawDropDown.SelectedIndexChanged

        'select the objects of the plan for sawlist
        Me.HiddenPlanForSawList.SelectedIndex = Me.planForSawDropDown.SelectedIndex

        RefreshList()
        RefreshCutList()

    End Sub

    ''' <summary>
    ''' Puts all six slots back to a blank state before a load. Tags reset to 0 and checkboxes are
    ''' unchecked and disabled, so only slots that receive a plan row become selectable and feed
    ''' getColours.
    ''' </summary>
    Private Sub ClearAll()
        Me.tbmon1perc.Text = ""
        Me.tbmon2perc.Text = ""
        Me.tbmon3perc.Text = ""
        Me.tbmon4perc.Text = ""
        Me.tbmon5perc.Text = ""
        Me.tbmon6perc.Text = ""

        'reset marquee
        Me.tbmon1.Text = "Empty"
        Me.tbmon1.Tag = 0
        Me.tbmon1.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmon1.BackColor = System.Drawing.Color.Black

        Me.tbmon2.Text = "Empty"
        Me.tbmon2.Tag = 0
        Me.tbmon2.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmon2.BackColor = System.Drawing.Color.Black
        Me.tbmon3.Text = "Empty"
        Me.tbmon3.Tag = 0
        Me.tbmon3.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmon3.BackColor = System.Drawing.Color.Black
        Me.tbmon4.Text = "Empty"
        Me.tbmon4.Tag = 0
        Me.tbmon4.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmon4.BackColor = System.Drawing.Color.Black
        Me.tbmon5.Text = "Empty"
        Me.tbmon5.Tag = 0
        Me.tbmon5.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmon5.BackColor = System.Drawing.Color.Black
        Me.tbmon6.Text = "Empty"
        Me.tbmon6.Tag = 0
        Me.tbmon6.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmon6.BackColor = System.Drawing.Color.Black


        Me.tbmonm1.Text = "Empty"
        Me.tbmonm1.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmonm1.BackColor = System.Drawing.Color.Black
        Me.tbmonm2.Text = "Empty"
        Me.tbmonm2.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmonm2.BackColor = System.Drawing.Color.Black
        Me.tbmonm3.Text = "Empty"
        Me.tbmonm3.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmonm3.BackColor = System.Drawing.Color.Black
        Me.tbmonm4.Text = "Empty"
        Me.tbmonm4.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmonm4.BackColor = System.Drawing.Color.Black
        Me.tbmonm5.Text = "Empty"
        Me.tbmonm5.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmonm5.BackColor = System.Drawing.Color.Black
        Me.tbmonm6.Text = "Empty"
        Me.tbmonm6.ForeColor = System.Drawing.Color.AntiqueWhite
        Me.tbmonm6.BackColor = System.Drawing.Color.Black

        Me.cbi1.Checked = False
        Me.cbi1.Enabled = False
        Me.cbi2.Checked = False
        Me.cbi2.Enabled = False
        Me.cbi3.Checked = False
        Me.cbi3.Enabled = False
        Me.cbi4.Checked = False
        Me.cbi4.Enabled = False
        Me.cbi5.Checked = False
        Me.cbi5.Enabled = False
        Me.cbi6.Checked = False
        Me.cbi6.Enabled = False

    End Sub


    ''' <summary>
    ''' Fills the six slots for one saw and day from s3CUTPLAN joined to s3COLOURS. The loadin flag
    ''' makes a nested call during a load return at once. The flag is cleared at the end even after
    ''' an error, because the Catch swallows it.
    ''' </summary>
    Private Sub GetDayColours(ByVal iDay As Integer, ByVal iSaw As Long)

        If Not loadin Then

            loadin = True

            ClearAll()

            Dim iSlot As Integer
            Dim vbColor As Color
            Dim myColName As String

            Dim rs As Recordset = New Recordset
            Dim sql As String
            Dim ctrl As Object

            sql = "SELECT s3CUTPLAN.*, s3COLOURS.* FROM s3CUTPLAN LEFT OUTER JOIN s3COLOURS ON s3CUTPLAN.COLOUR = s3COLOURS.SYSID WHERE SAWNO=" & iSaw.ToString & " AND DAYOFWEEK =" & iDay.ToString
            Try
                rs.Open(sql, myDad.myConnection)

                ' Each row's SLOTNO picks its controls by name. For example, slot 3 updates
                ' tbMon3, tbMon3Perc, tbMonM3 and cbI3. If a name has no control, indexing the
                ' empty Find result throws, and the remaining rows are skipped via the Catch.
                While Not rs.EOF
                    iDay = rs.Fields("DAYOFWEEK").Value
                    iSlot = rs.Fields("SLOTNO").Value
                    ' A plan row with no matching colour (the left join gives a null cCOLOR) is
                    ' shown as a black "Empty" slot but still enabled and checked.
                    If rs.Fields("cCOLOR").Value Is System.DBNull.Value Then
                        vbColor = Color.Black
                        myColName = "Empty"
                    Else
                        vbColor = Color.FromArgb(rs.Fields("cCOLOR").Value)
                        myColName = rs.Fields("cDESCRIPTION").Value
                    End If

                    ctrl = Me.Controls.Find("tbMon" + iSlot.ToString, True)(0)
                    ctrl.Text = myColName
                    ' The colour's SYSID is kept in the slot's Tag, and getColours later reads it
                    ' back into the SQL filter.
                    ctrl.tag = rs.Fields("COLOUR").Value.ToString
                    ctrl.BackColor = vbColor

                    Me.brightnessCheck(ctrl)

                    ctrl = Me.Controls.Find("tbMon" + iSlot.ToString + "Perc", True)(0)
                    ctrl.Text = rs.Fields("PARTCAP").Value.ToString

                    ctrl = Me.Controls.Find("tbMonM" + iSlot.ToString, True)(0)
                    ctrl.Text = myColName
                    ctrl.BackColor = vbColor

                    Me.brightnessCheck(ctrl)

                    ctrl = Me.Controls.Find("cbI" + iSlot.ToString, True)(0)
                    ctrl.Enabled = True
                    ctrl.checked = True

                    rs.MoveNext()
                End While

                ' Sums the six part-capacity boxes, e.g. 20+20+15+15+10+20 gives 100. A slot with
                ' no row still holds "" from ClearAll, so CInt throws and the total is left as it
                ' was.
                Me.tbplantot.Text = (CInt(Me.tbmon1perc.Text) + CInt(Me.tbmon2perc.Text) + CInt(Me.tbmon3perc.Text) + CInt(Me.tbmon4perc.Text) + CInt(Me.tbmon5perc.Text) + CInt(Me.tbmon6perc.Text)).ToString

            Catch ex As Exception
                Debug.Print(ex.Message)
            End Try

            If rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()

            loadin = False

        End If
    End Sub

    ''' <summary>
    ''' The day combo is zero-based while DAYOFWEEK is stored from 1, so index 0 requests day 1. A
    ''' non-numeric saw text fails the conversion to Long and is silently ignored here.
    ''' </summary>
    Private Sub RefreshList()
        Cursor.Current = Cursors.WaitCursor

        Try
            GetDayColours(Me.cbday.SelectedIndex + 1, Me.HiddenPlanForSawList.Text)
        Catch ex As Exception

        End Try


        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cbDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbday.SelectedIndexChanged
        RefreshList()
        RefreshCutList()
    End Sub

    ''' <summary>
    ''' Fills two parallel combos from one query, descriptions in cbmattype and SYSIDs in cbmatsys,
    ''' so matching indexes pair a name with its ID. An empty table makes MoveFirst fail, and the
    ''' Catch handles it.
    ''' </summary>
    Private Sub RefreshMatList()
        Dim sql As String
        Dim rs As Recordset

        sql = "SELECT * FROM s3MATERIALTYPE"
        rs = New Recordset

        Me.cbmattype.Properties.Items.Clear()
        Me.cbmatsys.Properties.Items.Clear()

        Try
            rs.Open(sql, myDad.myConnection)

            rs.MoveFirst()
            While Not rs.EOF
                Me.cbmattype.Properties.Items.Add(CType(rs.Fields("sDESCRIPTION").Value, Object).ToString)
                Me.cbmatsys.Properties.Items.Add(CType(rs.Fields("SYSID").Value, Object).ToString)
                rs.MoveNext()
            End While

        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try

        If rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
        Me.cbmattype.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Mirrors the chosen description onto its ID. The resulting cbmatsys change then refreshes the
    ''' cut list.
    ''' </summary>
    Private Sub cbMatType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbmattype.SelectedIndexChanged
        Me.cbmatsys.SelectedIndex = Me.cbmattype.SelectedIndex
    End Sub

    Private Sub cbMatSys_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbmatsys.SelectedIndexChanged
        RefreshCutList()
    End Sub

    ''' <summary>
    ''' Adds the stored default WEEKSTOPULL to the extra weeks typed in cbweeks. For example, 4
    ''' stored and "2" entered gives 6. Text that is not a number leaves just the default.
    ''' </summary>
    Private Function ReturnWeeks() As Integer
        Dim weeks As Integer

        Dim sql As New OleDbCommand
        sql.Connection = myDad.myOleConnection

        ' This query runs outside any Try, so a database error here reaches the caller.
        sql.CommandText = "SELECT WEEKSTOPULL FROM s3GBDBVARS WHERE iROW=1"
        weeks = sql.ExecuteScalar

        Try
            Me.lblDefWeeks.Text = CType(weeks, String)
        Catch ex As Exception

        End Try


        Try
            weeks = weeks + CType(Me.cbweeks.Text, Integer)
        Catch ex As Exception

        End Try

        Return weeks

    End Function

    ''' <summary>
    ''' Builds an OR list of the SYSIDs in the checked slots, only when cbkbb is "KITCHEN". With
    ''' slots 1 and 3 checked and tags 12 and 7, it gives "( (s3COLOURS.SYSID=12) OR
    ''' (s3COLOURS.SYSID=7))".
    ''' </summary>
    Private Function getColours() As String
        Dim strResult As String = ""
        If Me.cbkbb.Text = "KITCHEN" Then
            strResult = "("

            ' An OR is only inserted once the string holds more than the opening bracket, so the
            ' first term has no leading OR.
            If Me.cbi1.Checked Then
                If strResult = "(" Then
                    'do nothing
                Else
                    strResult = strResult & " OR "
                End If
                strResult = strResult & " (s3COLOURS.SYSID=" & Me.tbmon1.Tag.ToString & ")"
            End If
            If Me.cbi2.Checked Then
                If strResult = "(" Then
                    'do nothing
                Else
                    strResult = strResult & " OR "
                End If
                strResult = strResult & " (s3COLOURS.SYSID=" & Me.tbmon2.Tag.ToString & ")"
            End If
            If Me.cbi3.Checked Then
                If strResult = "(" Then
                    'do nothing
                Else
                    strResult = strResult & " OR "
                End If
                strResult = strResult & " (s3COLOURS.SYSID=" & Me.tbmon3.Tag.ToString & ")"
            End If
            If Me.cbi4.Checked Then
                If strResult = "(" Then
                    'do nothing
                Else
                    strResult = strResult & " OR "
                End If
                strResult = strResult & " (s3COLOURS.SYSID=" & Me.tbmon4.Tag.ToString & ")"
            End If
            If Me.cbi5.Checked Then
                If strResult = "(" Then
                    'do nothing
                Else
                    strResult = strResult & " OR "
                End If
                strResult = strResult & " (s3COLOURS.SYSID=" & Me.tbmon5.Tag.ToString & ")"
            End If
            If Me.cbi6.Checked Then
                If strResult = "(" Then
                    'do nothing
                Else
                    strResult = strResult & " OR "
                End If
                strResult = strResult & " (s3COLOURS.SYSID=" & Me.tbmon6.Tag.ToString & ")"
            End If
            strResult = strResult & ")"
        Else
            ' Any other cbkbb value uses an always-true condition, so the colour filter drops out
            ' of the query.
            strResult = "(1=1)"
        End If
        Return strResult

    End Function

    ''' <summary>
    ''' Wraps the SYSID chosen in cbmatsys into a condition. For example, "3" gives
    ''' "((s3MATERIALTYPE.SYSID)=3)".
    ''' </summary>
    Private Function getMaterialType() As String
        Dim tmp As String
        tmp = Me.cbmatsys.Text

        getMaterialType = "((s3MATERIALTYPE.SYSID)=" & tmp & ")"
    End Function

    ''' <summary>
    ''' Returns the cbkbb2 text unchanged, with no brackets or quoting added.
    ''' </summary>
    Private Function getKBBType() As String
        Dim tmp As String

        tmp = Me.cbkbb2.Text

        Return tmp

    End Function

End Class
