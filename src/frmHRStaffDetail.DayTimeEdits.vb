Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared handler for all 42 day time editors. The field kind and the day are read from fixed
    ''' positions in the control name, so editor names must keep the pattern
    ''' time&lt;Kind&gt;&lt;Day&gt;, for example timeLunchStartMonday.
    ''' </summary>
    Private Sub timeStartMonday_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    timeStartMonday.EditValueChanged, timeStartTuesday.EditValueChanged, timeStartWednesday.EditValueChanged, _
    timeStartThursday.EditValueChanged, timeStartFriday.EditValueChanged, timeStartSaturday.EditValueChanged, timeStartSunday.EditValueChanged, _
    timeFinMonday.EditValueChanged, timeFinTuesday.EditValueChanged, timeFinWednesday.EditValueChanged, _
    timeFinThursday.EditValueChanged, timeFinFriday.EditValueChanged, timeFinSaturday.EditValueChanged, timeFinSunday.EditValueChanged, _
    timeLunchStartMonday.EditValueChanged, timeLunchStartTuesday.EditValueChanged, timeLunchStartWednesday.EditValueChanged, _
    timeLunchStartThursday.EditValueChanged, timeLunchStartFriday.EditValueChanged, timeLunchStartSaturday.EditValueChanged, _
    timeLunchStartSunday.EditValueChanged, _
    timeLunchFinMonday.EditValueChanged, timeLunchFinTuesday.EditValueChanged, timeLunchFinWednesday.EditValueChanged, _
    timeLunchFinThursday.EditValueChanged, timeLunchFinFriday.EditValueChanged, timeLunchFinSaturday.EditValueChanged, timeLunchFinSunday.EditValueChanged, _
    timeFlexStartMonday.EditValueChanged, timeFlexStartTuesday.EditValueChanged, timeFlexStartWednesday.EditValueChanged, _
    timeFlexStartThursday.EditValueChanged, timeFlexStartFriday.EditValueChanged, timeFlexStartSaturday.EditValueChanged, _
    timeFlexStartSunday.EditValueChanged, _
    timeFlexFinMonday.EditValueChanged, timeFlexFinTuesday.EditValueChanged, timeFlexFinWednesday.EditValueChanged, _
    timeFlexFinThursday.EditValueChanged, timeFlexFinFriday.EditValueChanged, timeFlexFinSaturday.EditValueChanged, timeFlexFinSunday.EditValueChanged

        ' blnLoading is True while PopStaffHourSchedAndTimes fills the editors, so values set by
        ' the reload do not re-enter this handler.
        If blnLoading = False Then
            ' Checks and saves run for every change made outside a reload, whether or not the
            ' changed editor still has focus. The reload below runs after them.
            'this control has been clicked by the user. Now, update time.

            'Checking for staff mistakes and preventing them from entering incorrect timings
            'Timing 1 - 1st Set of times
            'Timing 2 - 2nd set of times
            Dim strTiming As String
            Dim timeLunch As DevExpress.XtraEditors.TimeEdit
            Dim timeFin As DevExpress.XtraEditors.TimeEdit
            Dim timeStart As DevExpress.XtraEditors.TimeEdit
            Dim timeLunchFin As DevExpress.XtraEditors.TimeEdit
            Dim timeFlexStart As DevExpress.XtraEditors.TimeEdit
            Dim timeFlexFin As DevExpress.XtraEditors.TimeEdit
            ' Any exception in the lookups or updates below is caught and shows one general
            ' message. A week combo with no selection makes SelectedItem Nothing and ends up
            ' here too.
            Try
                'Checking if 1 or 2
                strTiming = Mid(sender.Name, 5, 3)
                ' Mid is 1-based, so characters 5 to 7 give "Sta", "Fin", "Lun" or "Fle", as
                ' in timeStartMonday giving "Sta". Other values fall through with no save.
                Select Case strTiming
                    ' For timeStartMonday, Mid(name, 10) is "Monday" and Mid(name, 10, 3) is
                    ' "Mon", so the column is dMONSTART. Times are compared through HH:mm:ss
                    ' so any date part is ignored, and equal times are accepted.
                    Case "Sta"

                        'timeFinish
                        'get associated timeFin
                        timeFin = pnlTimes.Controls("timeFin" & Mid(sender.name, 10))
                        'check time of timeFin (must be after start)
                        If CDate(Format(timeFin.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) < 0 Then
                            'if it is after, give error.
                            cMsgBoxOK("Ok", "Finishing time cannot be before start time.", "Error", False, False)
                        Else

                            'Update StaffHour Field
                            UpdateField("agHRSTAFFHOURS", "d" & UCase(Mid(sender.name, 10, 3)) & "START", "'" & Format(sender.EditValue, "HH:mm") & "'", "sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)

                            'timeLunchStart
                            'get associated timeLunchStart
                            timeLunch = pnlTimes.Controls("timeLunchStart" & Mid(sender.name, 10))
                            'check time of timeLunchStart (must not be before start)
                            If CDate(Format(timeLunch.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) < 0 Then
                                'if it is before, make lunchStart equal start
                                timeLunch.EditValue = sender.editvalue
                            End If
                        End If
                    ' For timeFinMonday the day starts at position 8. Setting timeLunchFin's
                    ' EditValue raises its own EditValueChanged, which checks and saves that
                    ' editor through this handler after this save runs.
                    Case "Fin"
                        'get associated timeStart
                        timeStart = pnlTimes.Controls("timeStart" & Mid(sender.name, 8))
                        'check time of timeStart (must be before finish)
                        If CDate(Format(timeStart.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) > 0 Then
                            'if it is after, give error.
                            cMsgBoxOK("Ok", "Start time cannot be after finishing time.", "Error", False, False)
                        Else
                            'Update StaffHour Field
                            UpdateField("agHRSTAFFHOURS", "d" & UCase(Mid(sender.name, 8, 3)) & "FIN", "'" & Format(sender.EditValue, "HH:mm") & "'", "sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                            'get associated Lunchfin
                            timeLunchFin = pnlTimes.Controls("timeLunchFin" & Mid(sender.name, 8))
                            'check time of timeLunchFin (must not be after finish)
                            If CDate(Format(timeLunchFin.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) > 0 Then
                                'if it is after, make timeLunchFin equal finish
                                timeLunchFin.EditValue = sender.editvalue
                            End If
                        End If
                    ' In timeLunchStartMonday the day starts at 15, and in timeLunchFinMonday
                    ' at 13. Characters 10 to 12 tell the two apart.
                    Case "Lun"
                        ' Setting sender.EditValue here raises this handler again for the same
                        ' editor before the update below. That saves the clamped value.
                        If Mid(sender.name, 10, 3) = "Sta" Then
                            'get associated timeLunchfin
                            timeLunchFin = pnlTimes.Controls("timeLunchFin" & Mid(sender.name, 15))
                            'check time of timeLunchFin (must be after lunchstart)
                            If CDate(Format(timeLunchFin.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) < 0 Then
                                'if it is before, give error.
                                cMsgBoxOK("Ok", "Start time cannot be after finishing time.", "Error", False, False)
                            Else
                                'get associated timeStart
                                timeStart = pnlTimes.Controls("timeStart" & Mid(sender.name, 15))
                                'check time of timeStart (must not be after lunchStart)
                                If CDate(Format(timeStart.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) > 0 Then
                                    'if lunchStart is before timeStart, make it equal timeStart
                                    sender.EditValue = timeStart.EditValue
                                End If
                                'Update StaffHour Field
                                UpdateField("agHRSTAFFHOURS", "d" & UCase(Mid(sender.name, 15, 3)) & "LUNCHSTART", "'" & Format(sender.EditValue, "HH:mm") & "'", "sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                            End If
                        Else
                            'get associated timeLunchStart
                            timeLunch = pnlTimes.Controls("timeLunchStart" & Mid(sender.name, 13))
                            'check time of timeLunchStart (must be before lunchfin)
                            If CDate(Format(timeLunch.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) > 0 Then
                                'if it is after, give error.
                                cMsgBoxOK("Ok", "Start time cannot be after finishing time.", "Error", False, False)
                            Else
                                'get associated timeFin
                                timeFin = pnlTimes.Controls("timeFin" & Mid(sender.name, 13))
                                'check time of timeFin (must not be before lunchFin)
                                If CDate(Format(timeFin.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) < 0 Then
                                    'if lunchFin is after timeFin, make it equal timeFin
                                    sender.EditValue = timeFin.EditValue
                                End If
                                'Update StaffHour Field
                                UpdateField("agHRSTAFFHOURS", "d" & UCase(Mid(sender.name, 13, 3)) & "LUNCHFIN", "'" & Format(sender.EditValue, "HH:mm") & "'", "sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)

                            End If
                        End If
                    ' Flex editors live in pnlFlex, not pnlTimes. They are checked only
                    ' against each other, never against start, finish or lunch.
                    Case "Fle"
                        ' In timeFlexStartMonday the day starts at 14, and in
                        ' timeFlexFinMonday at 12. The value is stored as HH:mm, so seconds
                        ' are dropped.
                        If Mid(sender.name, 9, 3) = "Sta" Then
                            'get associated FlexFin 
                            timeFlexFin = pnlFlex.Controls("timeFlexFin" & Mid(sender.name, 14))
                            'check times (flexFin must be after Start)
                            If CDate(Format(timeFlexFin.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) < 0 Then
                                'give error.
                                cMsgBoxOK("Ok", "Start time cannot be after finishing time.", "Error", False, False)
                            Else
                                'if fine, update field.
                                UpdateField("agHRSTAFFHOURS", "d" & UCase(Mid(sender.name, 14, 3)) & "FLEXSTART", _
                                "'" & Format(sender.EditValue, "HH:mm") & "'", "sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                            End If
                        Else
                            'get associated flexStart 
                            timeFlexStart = pnlFlex.Controls("timeFlexStart" & Mid(sender.name, 12))
                            'check times (flexFin must be after Start)
                            If CDate(Format(timeFlexStart.Time, "HH:mm:ss")).CompareTo(CDate(Format(sender.time, "HH:mm:ss"))) > 0 Then
                                'give error.
                                cMsgBoxOK("Ok", "Start time cannot be after finishing time.", "Error", False, False)
                            Else
                                'if fine, update field.
                                UpdateField("agHRSTAFFHOURS", "d" & UCase(Mid(sender.name, 12, 3)) & "FLEXFIN", _
                                "'" & Format(sender.EditValue, "HH:mm") & "'", "sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK=" & comboWeek.SelectedItem.ToString)
                            End If
                        End If
                End Select

            Catch ex As Exception
                ' Nothing is saved on this path, but the reload below still runs.
                cMsgBoxOK("OK", "There Was An Error Updating Staff Hours", "Error", False, False)
            End Try

            'End Checking




            'when the user selects a default time it loads the time.....
            mySelectedWeek = comboWeek.SelectedIndex + 1
            ' mySelectedWeek is 1-based: the first week item, index 0, gives week 1.
            blnLoading = True
            ' The reload runs even after a refused change or an error, so the editors show what
            ' PopStaffHourSchedAndTimes loads.
            PopStaffHourSchedAndTimes()
            blnLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Only switches panels. blnUpdateAttendance is left as it was.
    ''' </summary>
    Private Sub bttnViewAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnViewAdd.Click
        scrollView.Visible = False
        scrollEdit.Visible = True
    End Sub

    Private Sub bttnViewUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnViewUpdate.Click
        Dim drvGrid As DataRowView
        ' A row must be focused. With none, GetRow gives Nothing and the handler returns
        ' before the edit panel opens in update mode.
        drvGrid = gridviewStaffAttendance.GetRow(gridviewStaffAttendance.FocusedRowHandle)
        If drvGrid Is Nothing Then Exit Sub
        ' Set only here, and this button does not reset it.
        blnUpdateAttendance = True
        scrollView.Visible = False
        scrollEdit.Visible = True

        comboType.EditValue = drvGrid("Type")
        comboDateStart.EditValue = drvGrid("Start Date")
        comboDateEnd.EditValue = drvGrid("End Date")
        txtEditNotes.Text = FixNull(drvGrid("Notes"))
        ' Assigned as is, so a DBNull value goes straight to the check editor, unlike Payed below.
        chkDoctorsNote.EditValue = drvGrid("Doctors Note")
        ' A DBNull Payed value shows as unchecked rather than being cast to Boolean.
        If Not drvGrid("Payed") Is DBNull.Value Then
            chkPayed.Checked = drvGrid("Payed")
        Else
            chkPayed.Checked = False
        End If
    End Sub

End Class
