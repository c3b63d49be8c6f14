' Loads one staff member's stored working hours into this form. PopStaffHourSchedAndTimes builds
' an escaped staff filter, fills the week combo, sets dateWeek, picks the week and then calls
' GetStaffTimes with a filter for that week. GetStaffTimes reads the first matching agHRSTAFFHOURS
' row and handles each weekday the same way: it sets the day's check box, its start, finish and
' lunch editors and, when the flex panel is shown, its flex editors. It also places two scheduler
' appointments for each worked day on a fixed date. The form fields blnLoading, mySQLString,
' myExec, myStaffID and mySelectedWeek are shared with the rest of the class.
Option Strict Off
Option Explicit On

Imports ADODB
Imports DevExpress.XtraScheduler

Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' myWhere is appended to the SELECT exactly as given, so callers must escape any quoted values
    ''' first. Only the first returned row is read, and blnLoading stays True until the Finally
    ''' block, even when an error occurs.
    ''' </summary>
    Private Sub GetStaffTimes(ByVal myWhere As String)
        Dim AdoRs As New ADODB.Recordset

        Try

            blnLoading = True

            ' Clearing first means a reload for another week replaces the scheduler's blocks
            ' instead of adding to them.
            schedStoreStaffHours.Appointments.Clear()

            mySQLString = "SELECT * FROM agHRSTAFFHOURS WHERE " & myWhere

            Dim myStartMon, myStartTue, myStartWed, myStartThu, myStartFri, myStartSat, myStartSun As Appointment
            Dim myEndMon, myEndTue, myEndWed, myEndThu, myEndFri, myEndSat, myEndSun As Appointment

            ' Cursor type 1 is a keyset cursor and lock type -1 leaves locking unspecified. A
            ' keyset cursor gives a real RecordCount, which the next line depends on; a
            ' forward-only cursor would report -1.
            AdoRs.Open(mySQLString, myDad.myConnection, 1, -1)

            ' With zero rows every day is unchecked. The time editors keep whatever they last
            ' showed, and the scheduler stays empty because it was cleared above.
            If AdoRs.RecordCount > 0 Then
                AdoRs.MoveFirst()

                ' Only the START column decides whether a day is worked. The finish, lunch and
                ' flex columns are read without their own null test.
                If AdoRs.Fields("dMONSTART").Value Is DBNull.Value = False Then

                    ' Each worked day becomes two blocks: the first runs from start to lunch start
                    ' and the second from lunch finish to finish, so the lunch break shows as a
                    ' gap.
                    myStartMon = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndMon = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkMonday.Checked = True

                    timeStartMonday.EditValue = AdoRs.Fields("dMONSTART").Value
                    timeFinMonday.EditValue = AdoRs.Fields("dMONFIN").Value
                    timeLunchStartMonday.EditValue = AdoRs.Fields("dMONLUNCHSTART").Value
                    timeLunchFinMonday.EditValue = AdoRs.Fields("dMONLUNCHFIN").Value

                    ' Mid(...,11) drops the first ten characters of the value's text and keeps the
                    ' rest, which is the time. For example, a value that renders as a
                    ' ten-character date, a space and "08:30:00" yields " 08:30:00", which is
                    ' joined to the fixed date for this weekday. CDate reads the result using the
                    ' current culture.
                    myStartMon.Start = CDate("01/10/2007 " & Mid(AdoRs.Fields("dMONSTART").Value, 11))
                    myStartMon.End = CDate("01/10/2007 " & Mid(AdoRs.Fields("dMONLUNCHSTART").Value, 11))

                    myEndMon.Start = CDate("01/10/2007 " & Mid(AdoRs.Fields("dMONLUNCHFIN").Value, 11))
                    myEndMon.End = CDate("01/10/2007 " & Mid(AdoRs.Fields("dMONFIN").Value, 11))

                    schedStoreStaffHours.Appointments.Add(myStartMon)
                    schedStoreStaffHours.Appointments.Add(myEndMon)

                    ' Flex times load only when pnlFlex is visible and the flex start is not null;
                    ' otherwise the flex editors keep their earlier values. `And` evaluates both
                    ' sides, so the flex column is read even when the panel is hidden.
                    If pnlFlex.Visible = True And AdoRs.Fields("dMONFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartMonday.EditValue = AdoRs.Fields("dMONFLEXSTART").Value
                        timeFlexFinMonday.EditValue = AdoRs.Fields("dMONFLEXFIN").Value
                    End If
                Else
                    chkMonday.Checked = False
                End If

                ' Tuesday repeats Monday's steps with its own columns and editors.
                If AdoRs.Fields("dTUESTART").Value Is DBNull.Value = False Then

                    myStartTue = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndTue = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkTuesday.Checked = True

                    timeStartTuesday.EditValue = AdoRs.Fields("dTUESTART").Value
                    timeFinTuesday.EditValue = AdoRs.Fields("dTUEFIN").Value
                    timeLunchStartTuesday.EditValue = AdoRs.Fields("dTUELUNCHSTART").Value
                    timeLunchFinTuesday.EditValue = AdoRs.Fields("dTUELUNCHFIN").Value

                    ' The fixed date strings differ only in their first two digits, 01 through 07,
                    ' one per weekday from Monday to Sunday, so each day's blocks land on a
                    ' separate scheduler day.
                    myStartTue.Start = CDate("02/10/2007 " & Mid(AdoRs.Fields("dTUESTART").Value, 11))
                    myStartTue.End = CDate("02/10/2007 " & Mid(AdoRs.Fields("dTUELUNCHSTART").Value, 11))

                    myEndTue.Start = CDate("02/10/2007 " & Mid(AdoRs.Fields("dTUELUNCHFIN").Value, 11))
                    myEndTue.End = CDate("02/10/2007 " & Mid(AdoRs.Fields("dTUEFIN").Value, 11))

                    schedStoreStaffHours.Appointments.Add(myStartTue)
                    schedStoreStaffHours.Appointments.Add(myEndTue)

                    If pnlFlex.Visible = True And AdoRs.Fields("dTUEFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartTuesday.EditValue = AdoRs.Fields("dTUEFLEXSTART").Value
                        timeFlexFinTuesday.EditValue = AdoRs.Fields("dTUEFLEXFIN").Value
                    End If

                Else
                    chkTuesday.Checked = False
                End If

                ' Wednesday uses the same pattern, with 03 as its date prefix.
                If AdoRs.Fields("dWEDSTART").Value Is DBNull.Value = False Then

                    myStartWed = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndWed = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkWednesday.Checked = True

                    timeStartWednesday.EditValue = AdoRs.Fields("dWEDSTART").Value
                    timeFinWednesday.EditValue = AdoRs.Fields("dWEDFIN").Value
                    timeLunchStartWednesday.EditValue = AdoRs.Fields("dWEDLUNCHSTART").Value
                    timeLunchFinWednesday.EditValue = AdoRs.Fields("dWEDLUNCHFIN").Value

                    myStartWed.Start = CDate("03/10/2007 " & Mid(AdoRs.Fields("dWEDSTART").Value, 11))
                    myStartWed.End = CDate("03/10/2007 " & Mid(AdoRs.Fields("dWEDLUNCHSTART").Value, 11))

                    myEndWed.Start = CDate("03/10/2007 " & Mid(AdoRs.Fields("dWEDLUNCHFIN").Value, 11))
                    myEndWed.End = CDate("03/10/2007 " & Mid(AdoRs.Fields("dWEDFIN").Value, 11))


                    schedStoreStaffHours.Appointments.Add(myStartWed)
                    schedStoreStaffHours.Appointments.Add(myEndWed)

                    If pnlFlex.Visible = True And AdoRs.Fields("dWEDFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartWednesday.EditValue = AdoRs.Fields("dWEDFLEXSTART").Value
                        timeFlexFinWednesday.EditValue = AdoRs.Fields("dWEDFLEXFIN").Value
                    End If

                Else
                    chkWednesday.Checked = False
                End If

                ' Thursday uses the same pattern, with 04 as its date prefix.
                If AdoRs.Fields("dTHUSTART").Value Is DBNull.Value = False Then

                    myStartThu = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndThu = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkThursday.Checked = True

                    timeStartThursday.EditValue = AdoRs.Fields("dTHUSTART").Value
                    timeFinThursday.EditValue = AdoRs.Fields("dTHUFIN").Value
                    timeLunchStartThursday.EditValue = AdoRs.Fields("dTHULUNCHSTART").Value
                    timeLunchFinThursday.EditValue = AdoRs.Fields("dTHULUNCHFIN").Value

                    myStartThu.Start = CDate("04/10/2007 " & Mid(AdoRs.Fields("dTHUSTART").Value, 11))
                    myStartThu.End = CDate("04/10/2007 " & Mid(AdoRs.Fields("dTHULUNCHSTART").Value, 11))

                    myEndThu.Start = CDate("04/10/2007 " & Mid(AdoRs.Fields("dTHULUNCHFIN").Value, 11))
                    myEndThu.End = CDate("04/10/2007 " & Mid(AdoRs.Fields("dTHUFIN").Value, 11))

                    schedStoreStaffHours.Appointments.Add(myStartThu)
                    schedStoreStaffHours.Appointments.Add(myEndThu)


                    If pnlFlex.Visible = True And AdoRs.Fields("dTHUFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartThursday.EditValue = AdoRs.Fields("dTHUFLEXSTART").Value
                        timeFlexFinThursday.EditValue = AdoRs.Fields("dTHUFLEXFIN").Value
                    End If

                Else
                    chkThursday.Checked = False
                End If

                ' Friday uses the same pattern, with 05 as its date prefix.
                If AdoRs.Fields("dFRISTART").Value Is DBNull.Value = False Then

                    myStartFri = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndFri = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkFriday.Checked = True

                    timeStartFriday.EditValue = AdoRs.Fields("dFRISTART").Value
                    timeFinFriday.EditValue = AdoRs.Fields("dFRIFIN").Value
                    timeLunchStartFriday.EditValue = AdoRs.Fields("dFRILUNCHSTART").Value
                    timeLunchFinFriday.EditValue = AdoRs.Fields("dFRILUNCHFIN").Value

                    myStartFri.Start = CDate("05/10/2007 " & Mid(AdoRs.Fields("dFRISTART").Value, 11))
                    myStartFri.End = CDate("05/10/2007 " & Mid(AdoRs.Fields("dFRILUNCHSTART").Value, 11))

                    myEndFri.Start = CDate("05/10/2007 " & Mid(AdoRs.Fields("dFRILUNCHFIN").Value, 11))
                    myEndFri.End = CDate("05/10/2007 " & Mid(AdoRs.Fields("dFRIFIN").Value, 11))

                    schedStoreStaffHours.Appointments.Add(myStartFri)
                    schedStoreStaffHours.Appointments.Add(myEndFri)

                    If pnlFlex.Visible = True And AdoRs.Fields("dFRIFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartFriday.EditValue = AdoRs.Fields("dFRIFLEXSTART").Value
                        timeFlexFinFriday.EditValue = AdoRs.Fields("dFRIFLEXFIN").Value
                    End If

                Else
                    chkFriday.Checked = False
                End If

                ' Saturday uses the same pattern, with 06 as its date prefix.
                If AdoRs.Fields("dSATSTART").Value Is DBNull.Value = False Then

                    myStartSat = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndSat = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkSaturday.Checked = True

                    timeStartSaturday.EditValue = AdoRs.Fields("dSATSTART").Value
                    timeFinSaturday.EditValue = AdoRs.Fields("dSATFIN").Value
                    timeLunchStartSaturday.EditValue = AdoRs.Fields("dSATLUNCHSTART").Value
                    timeLunchFinSaturday.EditValue = AdoRs.Fields("dSATLUNCHFIN").Value

                    myStartSat.Start = CDate("06/10/2007 " & Mid(AdoRs.Fields("dSATSTART").Value, 11))
                    myStartSat.End = CDate("06/10/2007 " & Mid(AdoRs.Fields("dSATLUNCHSTART").Value, 11))

                    myEndSat.Start = CDate("06/10/2007 " & Mid(AdoRs.Fields("dSATLUNCHFIN").Value, 11))
                    myEndSat.End = CDate("06/10/2007 " & Mid(AdoRs.Fields("dSATFIN").Value, 11))

                    schedStoreStaffHours.Appointments.Add(myStartSat)
                    schedStoreStaffHours.Appointments.Add(myEndSat)

                    If pnlFlex.Visible = True And AdoRs.Fields("dSATFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartSaturday.EditValue = AdoRs.Fields("dSATFLEXSTART").Value
                        timeFlexFinSaturday.EditValue = AdoRs.Fields("dSATFLEXFIN").Value
                    End If

                Else
                    chkSaturday.Checked = False
                End If

                ' Sunday uses the same pattern, with 07 as its date prefix.
                If AdoRs.Fields("dSUNSTART").Value Is DBNull.Value = False Then

                    myStartSun = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)
                    myEndSun = schedStoreStaffHours.CreateAppointment(AppointmentType.Normal)

                    chkSunday.Checked = True

                    timeStartSunday.EditValue = AdoRs.Fields("dSUNSTART").Value
                    timeFinSunday.EditValue = AdoRs.Fields("dSUNFIN").Value
                    timeLunchStartSunday.EditValue = AdoRs.Fields("dSUNLUNCHSTART").Value
                    timeLunchFinSunday.EditValue = AdoRs.Fields("dSUNLUNCHFIN").Value

                    myStartSun.Start = CDate("07/10/2007 " & Mid(AdoRs.Fields("dSUNSTART").Value, 11))
                    myStartSun.End = CDate("07/10/2007 " & Mid(AdoRs.Fields("dSUNLUNCHSTART").Value, 11))

                    myEndSun.Start = CDate("07/10/2007 " & Mid(AdoRs.Fields("dSUNLUNCHFIN").Value, 11))
                    myEndSun.End = CDate("07/10/2007 " & Mid(AdoRs.Fields("dSUNFIN").Value, 11))

                    schedStoreStaffHours.Appointments.Add(myStartSun)
                    schedStoreStaffHours.Appointments.Add(myEndSun)

                    If pnlFlex.Visible = True And AdoRs.Fields("dSUNFLEXSTART").Value Is DBNull.Value = False Then
                        timeFlexStartSunday.EditValue = AdoRs.Fields("dSUNFLEXSTART").Value
                        timeFlexFinSunday.EditValue = AdoRs.Fields("dSUNFLEXFIN").Value
                    End If

                Else
                    chkSunday.Checked = False
                End If

            Else
                ' No row matched the filter, so every day is shown as not worked.
                chkMonday.Checked = False
                chkTuesday.Checked = False
                chkWednesday.Checked = False
                chkThursday.Checked = False
                chkFriday.Checked = False
                chkSaturday.Checked = False
                chkSunday.Checked = False
            End If

            ' This runs after all seven days are set and while blnLoading is still True, before
            ' the Finally block clears it.
            RefreshTimeEdits()

        Catch ex As Exception
            ' Any failure, such as CDate rejecting a time text, ends up here with one generic
            ' message. The editors and appointments set before the failing step remain on the
            ' form.
            cMsgBoxOK("OK", "There Was An Error Populating The Times", "Error", False, False)

        Finally
            ' State is a bit-flag value, so the open bit is tested with And. If Open itself
            ' failed, the recordset is still closed and no Close is attempted.
            If (AdoRs.State And ObjectStateEnum.adStateOpen) <> 0 Then AdoRs.Close()
            blnLoading = False
        End Try


    End Sub

    ''' <summary>
    ''' Sets up the week controls for myStaffID, then loads the selected week through GetStaffTimes
    ''' and shows the current week number.
    ''' </summary>
    Private Sub PopStaffHourSchedAndTimes()
        Dim myWeek As Integer


        Try

            ' Doubling single quotes lets the ID sit inside a SQL string literal; for example AB'C
            ' becomes AB''C. The same escaped value is used in all three queries.
            Dim safeStaffID As String = Replace(myStaffID, "'", "''")

            PopWeekCombo("sSTAFFID='" & safeStaffID & "'")

            ' ExecuteScalar returns the first column of the first row. With no ORDER BY, the
            ' database decides which week's row comes first when a staff member has several.
            myExecString = "SELECT dWEEKSTART FROM agHRSTAFFHOURS WHERE sSTAFFID='" & safeStaffID & "'"
            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection

            Dim myWeekStart As Object = myExec.ExecuteScalar()

            ' When no row exists, ExecuteScalar gives Nothing and dateWeek keeps its current
            ' value.
            If myWeekStart Is Nothing = False Then dateWeek.EditValue = myWeekStart

            ' mySelectedWeek is 1-based and the combo index is 0-based, so week 3 selects index 2.
            ' Zero or less leaves the combo's current selection unchanged.
            If mySelectedWeek > 0 Then comboWeek.SelectedIndex = mySelectedWeek - 1

            ' The index is converted back to a 1-based week number, so index 2 queries iWEEK=3.
            ' With no selection, SelectedIndex is -1 and the query asks for iWEEK=0.
            GetStaffTimes("sSTAFFID='" & safeStaffID & "' AND iWEEK=" & (comboWeek.SelectedIndex + 1).ToString)

            ' The unescaped myStaffID is passed here because it is not concatenated into SQL in
            ' this method.
            myWeek = GetStaffWeek(myStaffID, Now)

            lblCurrWeek.Text = "Current Week: " & (myWeek).ToString

        Catch ex As Exception
            ' Errors raised inside GetStaffTimes are handled there and never reach this handler;
            ' only the week setup, the scalar query and the week-number lookup report here.
            cMsgBoxOK("OK", "There Was An Error Populating Staff Hours", "Error", False, False)

        End Try

    End Sub

End Class
