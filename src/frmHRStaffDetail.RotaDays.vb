Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Handles all seven day check boxes. The day comes from the sender's name: chkMonday gives
    ''' Mid("chkMonday", 4, 3) = "Mon". Each toggle resets that day's six times to fixed defaults,
    ''' writes them (or NULL) into the selected week's row, enables or disables the six editors,
    ''' then repopulates and recalculates pay. Nothing runs while blnLoading is set, so changes made
    ''' by code during a load are ignored.
    ''' </summary>
    Private Sub chkDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWednesday.CheckedChanged, chkTuesday.CheckedChanged, chkThursday.CheckedChanged, chkSunday.CheckedChanged, chkSaturday.CheckedChanged, chkMonday.CheckedChanged, chkFriday.CheckedChanged

        'Make sure we are not loading
        If blnLoading = False Then
            'Declare some variables
            Dim thisDay As String
            Dim thisStaffID As String
            ' These hold the six time editors for the chosen day. The Select Case below fills
            ' them, and all later steps use them without knowing which day it is.
            Dim thisStart As DevExpress.XtraEditors.TimeEdit
            Dim thisFin As DevExpress.XtraEditors.TimeEdit
            Dim thisLunchStart As DevExpress.XtraEditors.TimeEdit
            Dim thisLunchFin As DevExpress.XtraEditors.TimeEdit
            Dim thisFlexiStart As DevExpress.XtraEditors.TimeEdit
            Dim thisFlexiFin As DevExpress.XtraEditors.TimeEdit
            'Variables set, let us try
            Try
                'Get the day
                thisDay = Mid(sender.name.ToString, 4, 3)
                ' Apostrophes are doubled because the ID goes into the WHERE text as a quoted
                ' literal, not as a parameter.
                thisStaffID = Replace(myStaffID, "'", "''")
                ' If the name's letters four to six match no case, these stay Nothing. The first
                ' EditValue assignment then raises, and the Catch shows the staff hours error.
                thisStart = Nothing
                thisFin = Nothing
                thisLunchStart = Nothing
                thisLunchFin = Nothing
                thisFlexiStart = Nothing
                thisFlexiFin = Nothing
                'Set the variables
                Select Case thisDay
                    ' Each case maps one abbreviation to that day's start, finish, lunch and flexi
                    ' editors. The cases must match the three letters that follow "chk" in each
                    ' check box's name.
                    Case "Mon"
                        thisStart = timeStartMonday
                        thisFin = timeFinMonday
                        thisLunchStart = timeLunchStartMonday
                        thisLunchFin = timeLunchFinMonday
                        thisFlexiStart = timeFlexStartMonday
                        thisFlexiFin = timeFlexFinMonday
                    Case "Tue"
                        thisStart = timeStartTuesday
                        thisFin = timeFinTuesday
                        thisLunchStart = timeLunchStartTuesday
                        thisLunchFin = timeLunchFinTuesday
                        thisFlexiStart = timeFlexStartTuesday
                        thisFlexiFin = timeFlexFinTuesday
                    Case "Wed"
                        thisStart = timeStartWednesday
                        thisFin = timeFinWednesday
                        thisLunchStart = timeLunchStartWednesday
                        thisLunchFin = timeLunchFinWednesday
                        thisFlexiStart = timeFlexStartWednesday
                        thisFlexiFin = timeFlexFinWednesday
                    Case "Thu"
                        thisStart = timeStartThursday
                        thisFin = timeFinThursday
                        thisLunchStart = timeLunchStartThursday
                        thisLunchFin = timeLunchFinThursday
                        thisFlexiStart = timeFlexStartThursday
                        thisFlexiFin = timeFlexFinThursday
                    Case "Fri"
                        thisStart = timeStartFriday
                        thisFin = timeFinFriday
                        thisLunchStart = timeLunchStartFriday
                        thisLunchFin = timeLunchFinFriday
                        thisFlexiStart = timeFlexStartFriday
                        thisFlexiFin = timeFlexFinFriday
                    Case "Sat"
                        thisStart = timeStartSaturday
                        thisFin = timeFinSaturday
                        thisLunchStart = timeLunchStartSaturday
                        thisLunchFin = timeLunchFinSaturday
                        thisFlexiStart = timeFlexStartSaturday
                        thisFlexiFin = timeFlexFinSaturday
                    Case "Sun"
                        thisStart = timeStartSunday
                        thisFin = timeFinSunday
                        thisLunchStart = timeLunchStartSunday
                        thisLunchFin = timeLunchFinSunday
                        thisFlexiStart = timeFlexStartSunday
                        thisFlexiFin = timeFlexFinSunday
                End Select

                ' blnLoading is raised around the resets so that any handler guarded by it, as
                ' this one is, skips these changes made by code. A toggle always replaces the
                ' day's earlier times with these defaults.
                blnLoading = True
                ' CDate on a time-only string gives a time on a default date. Only the HH:mm part
                ' is later written, so the date part has no effect.
                thisStart.EditValue = CDate("09:00")
                thisFin.EditValue = CDate("17:00")
                thisLunchStart.EditValue = CDate("12:00")
                thisLunchFin.EditValue = CDate("13:00")
                thisFlexiStart.EditValue = CDate("05:00")
                thisFlexiFin.EditValue = CDate("10:00")
                blnLoading = False

                'And now update the database accordingly
                If sender.checked = True Then
                    'Day has been checked olay, update field (it may be already, i.e. it's just an ok, unfortunately we have to double trip every day to avoid a more complex procedure here)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "START", "'" & Format(thisStart.EditValue, "HH:mm") & "'", "sSTAFFID='" & thisStaffID & "'AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    ' Column names are built from the day: Tuesday gives dTUEFIN. Each of the six
                    ' fields is a separate UPDATE against the same staff and week row.
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "FIN", "'" & Format(thisFin.EditValue, "HH:mm") & "'", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "LUNCHSTART", "'" & Format(thisLunchStart.EditValue, "HH:mm") & "'", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "LUNCHFIN", "'" & Format(thisLunchFin.EditValue, "HH:mm") & "'", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "FLEXSTART", "'" & Format(thisFlexiStart.EditValue, "HH:mm") & "'", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "FLEXFIN", "'" & Format(thisFlexiFin.EditValue, "HH:mm") & "'", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                Else
                    'Day has been unchecked, clear from table
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "START", "NULL", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    ' Unchecking writes the bare SQL keyword NULL, while checking writes quoted
                    ' 'HH:mm' strings. UpdateField inserts either as it stands.
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "FIN", "NULL", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "LUNCHSTART", "NULL", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "LUNCHFIN", "NULL", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "FLEXSTART", "NULL", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                    UpdateField("agHRSTAFFHOURS", "d" & UCase(thisDay) & "FLEXFIN", "NULL", "sSTAFFID='" & thisStaffID & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                End If

                ' sender is late-bound, so Checked is read at run time. An unchecked day leaves
                ' its editors greyed out, to match the NULLs just written.
                thisStart.Enabled = sender.checked
                thisFin.Enabled = sender.checked
                thisLunchStart.Enabled = sender.checked
                thisLunchFin.Enabled = sender.checked
                thisFlexiStart.Enabled = sender.checked
                thisFlexiFin.Enabled = sender.checked

                ' The schedule is reloaded from the database with blnLoading raised, so the values
                ' read back do not fire this handler again.
                blnLoading = True
                PopStaffHourSchedAndTimes()
                CalcRateOfPay()
                blnLoading = False

            Catch ex As Exception
                ' Lowered here so a failure part-way through does not leave every guarded handler
                ' switched off.
                blnLoading = False
                cMsgBoxOK("OK", "There Was An Error Updating Staff Hours", "Error", False, False)
            End Try
            ' This runs after the Try whether or not it succeeded. On success, pay is therefore
            ' calculated twice.
            CalcRateOfPay()
        End If
    End Sub

    ''' <summary>
    ''' The statement is built by joining text. myNewValue must already be a complete SQL literal,
    ''' such as a quoted time or NULL, and myWhere a complete condition. It uses the form-wide
    ''' myExec, and any result from ExecuteScalar is discarded.
    ''' </summary>
    Private Sub UpdateField(ByVal myTable As String, ByVal myfield As String, ByVal myNewValue As String, ByVal myWhere As String)

        Dim mySQL As String = "UPDATE " & myTable & " SET " & myfield & " = " & myNewValue & " WHERE " & myWhere

        myExec.CommandText = mySQL
        myExec.Connection = myDad.myOleConnection
        myExec.ExecuteScalar()

    End Sub

    ''' <summary>
    ''' Fills the week drop-down with the numbers 1 to n, where n is the count of agHRSTAFFHOURS
    ''' rows matching myWhere. chkDay_CheckedChanged uses the selected number directly as iWEEK, so
    ''' entries and rows line up only while weeks are numbered 1 to n with no gaps.
    ''' </summary>
    Private Sub PopWeekCombo(ByVal myWhere As String)

        comboWeek.Properties.Items.Clear()

        ' myWhere is added to the SQL as it stands, so the caller must supply quoting and
        ' escaping.
        myExecString = "SELECT COUNT(sSTAFFID) FROM agHRSTAFFHOURS WHERE " & myWhere
        myExec.CommandText = myExecString
        myExec.Connection = myDad.myOleConnection
        ' ExecuteScalar returns an Object, which is converted to Integer here by late binding.
        Dim iRecordCount As Integer = myExec.ExecuteScalar

        ' Removal is offered only with two or more weeks, so the last week cannot be removed. For
        ' example, three rows give items 1, 2 and 3 with the button visible.
        If iRecordCount <= 1 Then
            bttnRemoveWeek.Visible = False
        Else
            bttnRemoveWeek.Visible = True
        End If

        'Populate dropdownother
        For iAloop = 0 To iRecordCount - 1
            ' This uses the form-level iAloop, the same counter BuildCalendarTable uses, so the
            ' two must not run nested.
            comboWeek.Properties.Items.Add(iAloop + 1)
        Next

        ' With zero rows the list is empty and nothing is selected. A later day toggle then fails
        ' on SelectedItem.ToString and shows its error message.
        If iRecordCount >= 1 Then comboWeek.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Sets all 42 time editors (seven days times six) to match their day's check box. Unlike
    ''' chkDay_CheckedChanged, it writes nothing to the database and resets no times.
    ''' </summary>
    Private Sub RefreshTimeEdits()
        timeStartMonday.Enabled = chkMonday.Checked
        timeFinMonday.Enabled = chkMonday.Checked
        timeLunchStartMonday.Enabled = chkMonday.Checked
        timeLunchFinMonday.Enabled = chkMonday.Checked
        timeFlexStartMonday.Enabled = chkMonday.Checked
        timeFlexFinMonday.Enabled = chkMonday.Checked
        timeStartTuesday.Enabled = chkTuesday.Checked
        timeFinTuesday.Enabled = chkTuesday.Checked
        timeLunchStartTuesday.Enabled = chkTuesday.Checked
        timeLunchFinTuesday.Enabled = chkTuesday.Checked
        timeFlexStartTuesday.Enabled = chkTuesday.Checked
        timeFlexFinTuesday.Enabled = chkTuesday.Checked
        timeStartWednesday.Enabled = chkWednesday.Checked
        timeFinWednesday.Enabled = chkWednesday.Checked
        timeLunchStartWednesday.Enabled = chkWednesday.Checked
        timeLunchFinWednesday.Enabled = chkWednesday.Checked
        timeFlexStartWednesday.Enabled = chkWednesday.Checked
        timeFlexFinWednesday.Enabled = chkWednesday.Checked
        timeStartThursday.Enabled = chkThursday.Checked
        timeFinThursday.Enabled = chkThursday.Checked
        timeLunchStartThursday.Enabled = chkThursday.Checked
        timeLunchFinThursday.Enabled = chkThursday.Checked
        timeFlexStartThursday.Enabled = chkThursday.Checked
        timeFlexFinThursday.Enabled = chkThursday.Checked
        timeStartFriday.Enabled = chkFriday.Checked
        timeFinFriday.Enabled = chkFriday.Checked
        timeLunchStartFriday.Enabled = chkFriday.Checked
        timeLunchFinFriday.Enabled = chkFriday.Checked
        timeFlexStartFriday.Enabled = chkFriday.Checked
        timeFlexFinFriday.Enabled = chkFriday.Checked
        timeStartSaturday.Enabled = chkSaturday.Checked
        timeFinSaturday.Enabled = chkSaturday.Checked
        timeLunchStartSaturday.Enabled = chkSaturday.Checked
        timeLunchFinSaturday.Enabled = chkSaturday.Checked
        timeFlexStartSaturday.Enabled = chkSaturday.Checked
        timeFlexFinSaturday.Enabled = chkSaturday.Checked
        timeStartSunday.Enabled = chkSunday.Checked
        timeFinSunday.Enabled = chkSunday.Checked
        timeLunchStartSunday.Enabled = chkSunday.Checked
        timeLunchFinSunday.Enabled = chkSunday.Checked
        timeFlexStartSunday.Enabled = chkSunday.Checked
        timeFlexFinSunday.Enabled = chkSunday.Checked
    End Sub

End Class
