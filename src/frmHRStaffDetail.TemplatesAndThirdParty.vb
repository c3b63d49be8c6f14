' Handlers on the staff detail form that copy a named hours template onto the current staff
' member, keep a week-start date on a Monday and store it, save a training level, switch between
' course panels and third-party training entry, and keep a third-party start and end date-time in
' order. Applying a template first deletes the staff member's hour rows, then reads the template
' rows through an ADODB recordset on myDad.myConnection. It inserts one row per template week and
' then runs one UPDATE per day that has a start time. Every write reuses the shared myExec command
' on myDad.myOleConnection, with single quotes doubled in embedded text.
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub bttnApplyTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnApplyTemplate.Click

        Try

            ' The rest of the method runs only when cMsgBox returns 1. Any other result leaves the
            ' stored hours untouched.
            If cMsgBox("Yes", "No", _
                       "This Will Overwrite Any Current Saved Data. Continue?", "Appl Template", False, False) = 1 Then

                ' Doubling quotes keeps the ID a single SQL literal. The escaped value is reused
                ' by the DELETE, every INSERT and every per-day UPDATE.
                Dim safeStaffID As String = Replace(myStaffID, "'", "''")

                ' The staff member's rows are deleted before the template is read. If the chosen
                ' template has no rows, the staff member ends with no hour rows at all.
                myExecString = "DELETE FROM aGHRSTAFFHOURS " & _
                               "WHERE sSTAFFID='" & safeStaffID & "'"

                myExec.CommandText = myExecString
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()

                ' Template rows are the ones stored under staff ID '-1', chosen by matching sDESC
                ' to the text in comboTemplates.
                mySQLString = "SELECT  * FROM agHRSTAFFHOURS WHERE sSTAFFID='-1' " & _
                            "AND sDESC='" & Replace(comboTemplates.Text, "'", "''") & "'"

                Dim myRst As New ADODB.Recordset
                ' A keyset cursor makes RecordCount report the real row count, which the loop
                ' below uses as its bound. A forward-only cursor would report -1.
                myRst.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
                ' Finally closes the recordset even when a statement fails. The exception then
                ' reaches the outer Catch, and writes that already ran stay in the database.
                Try
                If myRst.RecordCount > 0 Then

                    myRst.MoveFirst()

                    ' The counter only counts passes. The current row is advanced by MoveNext at
                    ' the end of each pass.
                    For iAloop = 0 To myRst.RecordCount - 1

                        ' Each template week becomes a new row with a key from s3GBCode.GetNewSeed
                        ' and the template's iWEEK. Every inserted row gets the same dWEEKSTART,
                        ' the dateWeek date as MM/dd/yyyy. The day columns are filled by the
                        ' UPDATEs that follow.
                        myExecString = "INSERT INTO agHRSTAFFHOURS " & _
                                        "(SYSHRSTAFFHOURS, sSTAFFID, iWEEK, dWEEKSTART) VALUES (" & _
                                        s3GBCode.GetNewSeed(myDad).ToString & ",'" & safeStaffID & "'," & _
                                        myRst.Fields("iWEEK").Value.ToString & ",'" & _
                                        Format(dateWeek.DateTime, "MM/dd/yyyy") & "')"

                        myExec.CommandText = myExecString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()

                        ' A day is copied only when its START value is not null, and its FIN and
                        ' two lunch columns are copied with it without their own check. Rows are
                        ' matched by staff ID and iWEEK. If a template holds two rows with iWEEK
                        ' 2, each UPDATE writes both inserted week-2 rows, and the later template
                        ' row wins.
                        If Not myRst.Fields("dMONSTART").Value Is System.DBNull.Value Then
                            ' Times are written month-first with a 24-hour clock. For example,
                            ' half past two in the afternoon ends in 14:30:00 after the MM/dd/yyyy
                            ' date part.
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dMONSTART='" & Format(myRst.Fields("dMONSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dMONFIN='" & Format(myRst.Fields("dMONFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dMONLUNCHSTART='" & Format(myRst.Fields("dMONLUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dMONLUNCHFIN='" & Format(myRst.Fields("dMONLUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        ' Tuesday through Sunday repeat the Monday block with only the column
                        ' prefix changed. A change to the column list or format must be made in
                        ' all seven blocks.
                        If Not myRst.Fields("dTUESTART").Value Is System.DBNull.Value Then
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dTUESTART='" & Format(myRst.Fields("dTUESTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dTUEFIN='" & Format(myRst.Fields("dTUEFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dTUELUNCHSTART='" & Format(myRst.Fields("dTUELUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dTUELUNCHFIN='" & Format(myRst.Fields("dTUELUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        If Not myRst.Fields("dWEDSTART").Value Is System.DBNull.Value Then
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dWEDSTART='" & Format(myRst.Fields("dWEDSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dWEDFIN='" & Format(myRst.Fields("dWEDFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dWEDLUNCHSTART='" & Format(myRst.Fields("dWEDLUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dWEDLUNCHFIN='" & Format(myRst.Fields("dWEDLUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        If Not myRst.Fields("dTHUSTART").Value Is System.DBNull.Value Then
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dTHUSTART='" & Format(myRst.Fields("dTHUSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dTHUFIN='" & Format(myRst.Fields("dTHUFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dTHULUNCHSTART='" & Format(myRst.Fields("dTHULUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dTHULUNCHFIN='" & Format(myRst.Fields("dTHULUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        If Not myRst.Fields("dFRISTART").Value Is System.DBNull.Value Then
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dFRISTART='" & Format(myRst.Fields("dFRISTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dFRIFIN='" & Format(myRst.Fields("dFRIFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dFRILUNCHSTART='" & Format(myRst.Fields("dFRILUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dFRILUNCHFIN='" & Format(myRst.Fields("dFRILUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        If Not myRst.Fields("dSATSTART").Value Is System.DBNull.Value Then
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dSATSTART='" & Format(myRst.Fields("dSATSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dSATFIN='" & Format(myRst.Fields("dSATFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dSATLUNCHSTART='" & Format(myRst.Fields("dSATLUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dSATLUNCHFIN='" & Format(myRst.Fields("dSATLUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        If Not myRst.Fields("dSUNSTART").Value Is System.DBNull.Value Then
                            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                                           "dSUNSTART='" & Format(myRst.Fields("dSUNSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dSUNFIN='" & Format(myRst.Fields("dSUNFIN").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dSUNLUNCHSTART='" & Format(myRst.Fields("dSUNLUNCHSTART").Value, "MM/dd/yyyy HH:mm:ss") & "', " & _
                                           "dSUNLUNCHFIN='" & Format(myRst.Fields("dSUNLUNCHFIN").Value, "MM/dd/yyyy HH:mm:ss") & _
                                           "' WHERE sSTAFFID='" & safeStaffID & "' AND iWEEK = " & myRst.Fields("iWEEK").Value.ToString

                            myExec.CommandText = myExecString
                            myExec.Connection = myDad.myOleConnection
                            myExec.ExecuteNonQuery()
                        End If

                        ' Without this step every pass would reread the first template row.
                        myRst.MoveNext()
                    Next
                End If
                Finally
                    myRst.Close()
                End Try

                ' This is reached only after every template row has been processed. It hides the
                ' template and apply panels, shows the main panel and restores the view button
                ' caption.
                cMsgBoxOK("OK", "Template Applied Successfully", "Template Applied", False, False)
                Me.pnlTemplateHour.Visible = False
                panelcontrol.Visible = True
                pnlApply.Visible = False
                bttnHourView.Text = "View Templates"
            End If

        Catch ex As Exception
            ' Every failure in the method, including the DELETE, seed generation or formatting,
            ' ends here with one generic message.
            cMsgBoxOK("OK", _
           "There Was An Error Applying The Template", "Error", False, False)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Moves the chosen date back to the Monday of its week and stores it as the start of week 1.
    ''' The blnLoading check stops the form's own loading from writing to the database.
    ''' </summary>
    Private Sub dateWeek_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dateWeek.EditValueChanged
        If Not blnLoading Then
            Dim iday As Integer
            ' A future date is replaced by the current date and time. Only the date part is
            ' written below.
            If dateWeek.DateTime > Now Then dateWeek.DateTime = Now

            ' Weeks run Monday to Sunday. A Thursday gives iday -3, which lands on the Monday
            ' three days earlier. A Sunday gives -6, the Monday before it.
            If Not dateWeek.DateTime.DayOfWeek = DayOfWeek.Monday Then
                Select Case dateWeek.DateTime.DayOfWeek
                    Case DayOfWeek.Monday
                        iday = 0
                    Case DayOfWeek.Tuesday
                        iday = -1
                    Case DayOfWeek.Wednesday
                        iday = -2
                    Case DayOfWeek.Thursday
                        iday = -3
                    Case DayOfWeek.Friday
                        iday = -4
                    Case DayOfWeek.Saturday
                        iday = -5
                    Case DayOfWeek.Sunday
                        iday = -6
                End Select
                dateWeek.DateTime = dateWeek.DateTime.AddDays(iday)
            End If

            ' Only the iWEEK = 1 row is updated. Other weeks keep the dWEEKSTART that template
            ' application gave them.
            myExecString = "UPDATE agHRSTAFFHOURS SET " & _
                           "dWEEKSTART='" & Format(dateWeek.DateTime, "MM/dd/yyyy") & _
                           "' WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND iWEEK = 1"

            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()
        End If

    End Sub
    Private Sub tabStaffDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabStaffDetail.Click

    End Sub

    ''' <summary>
    ''' The level is saved only when the glyph-kind button is pressed. It goes into sNOTES of every
    ''' training attendance row for this staff member whose sNAME equals the focused grid row's
    ''' Course Name.
    ''' </summary>
    Private Sub comboCurrLvl_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles comboCurrLvl.ButtonClick

        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph Then

            myExecString = "UPDATE agHRSTAFFATTENDANCE SET " & _
                           "sNOTES='" & Replace(comboCurrLvl.Text, "'", "''") & "' WHERE " & _
                           "sSTAFFID='" & Replace(myStaffID, "'", "''") & _
                           "' AND sNAME='" & _
                           Replace(Convert.ToString(gridviewTraining.GetDataRow(gridviewTraining.FocusedRowHandle)("Course Name")), "'", "''") & "' AND sTYPE='Training'"

            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()

            ' The level is copied into the focused row so the grid shows the saved value
            ' without reloading.
            gridviewTraining.GetDataRow(gridviewTraining.FocusedRowHandle)("Level") = comboCurrLvl.Text

        End If
    End Sub

    Private Sub bttnEditCourseAdd_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)

    End Sub

    Private Sub bttnEditCourseAdd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then

        End If
    End Sub

    ''' <summary>
    ''' The button's caption is the only record of which mode is showing. Each click checks it and
    ''' swaps it, so changing either caption text breaks the toggle.
    ''' </summary>
    Private Sub bttnTypeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnTypeChange.Click

        If bttnTypeChange.Text = "Add 3rd Party Training" Then
            pnl3rdParty.Visible = True
            pnlPlans.Visible = False
            pnlCourses.Visible = False
            pnlBttnView.Visible = False
            bttnTypeChange.Text = "Add Pre-Defined Course(s)"

        Else

            pnl3rdParty.Visible = False
            pnlPlans.Visible = True
            pnlCourses.Visible = True
            pnlBttnView.Visible = True
            bttnTypeChange.Text = "Add 3rd Party Training"

        End If
    End Sub

    Private Sub date3rdStart_DateTimeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles date3rdStart.DateTimeChanged
        ' The date part is formatted year-first and joined with the time, and CDate parses the
        ' result using the current culture.
        If CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")) > _
                CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss")) Then

            ' The start is pulled back to the end, so the field just edited is the one corrected
            ' and the end stays as entered.
            date3rdStart.DateTime = date3rdEnd.DateTime
            time3rdStart.Time = time3rdEnd.Time

        End If

        ' DateDiff by day counts whole days and drops the remainder. For example, 09:00 on one day
        ' to 08:00 two days later is 1.96 days, which counts as 1 and shows radio3rdDay. Ending at
        ' 17:00 instead counts as 2 and hides it.
        If DateDiff(DateInterval.Day, CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")), _
                CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss"))) <= 1 Then
            radio3rdDay.Visible = True
        Else
            radio3rdDay.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' This mirrors the start handler, except that the end is pushed forward to the start when it
    ''' falls before it.
    ''' </summary>
    Private Sub date3rdEnd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles date3rdEnd.EditValueChanged
        If CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")) > _
                CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss")) Then

            ' Both the date and the time are copied, so the end becomes exactly equal to the
            ' start.
            date3rdEnd.DateTime = date3rdStart.DateTime
            time3rdEnd.Time = time3rdStart.Time

        End If

        ' The check is repeated after any correction, so the radio visibility reflects the final
        ' pair of values.
        If DateDiff(DateInterval.Day, CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")), _
               CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss"))) <= 1 Then
            radio3rdDay.Visible = True
        Else
            radio3rdDay.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' This runs the same check as the start-date handler when only the start time changes. A later
    ''' start time on the same day as the end can still pull the start back to the end.
    ''' </summary>
    Private Sub time3rdStart_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles time3rdStart.EditValueChanged
        If CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")) > _
                CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss")) Then

            date3rdStart.DateTime = date3rdEnd.DateTime
            time3rdStart.Time = time3rdEnd.Time

        End If

        ' Start and end are each rebuilt from their separate date and time editors. The date part
        ' is formatted year-first, so CDate reads it the same way in any culture before the day
        ' count is taken.
        If DateDiff(DateInterval.Day, CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")), _
          CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss"))) <= 1 Then
            radio3rdDay.Visible = True
        Else
            radio3rdDay.Visible = False
        End If

    End Sub

End Class
