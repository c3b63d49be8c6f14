' Builds the education section of the staff detail form: it reads the staff member's education
' rows from agHRSTAFFTANDD, groups them by location, and lays out one editable row per subject, a
' blank add-subject row under each location and a blank new-location row at the bottom. Each
' editor's Name and Tag tell the Leave handlers (UpdateText, AddSubject, InsertText) and
' RemoveTandDInfo which location and subject it belongs to. RemoveTandDInfo deletes rows and then
' rebuilds the whole section by calling PopEducationGroup again. The rebuild runs inside a
' control's own event, so the old controls are disposed later through DisposeLater. The form-level
' fields arrEducation, arrayLocation, mySQLString and myStaffID carry state between these steps.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm


    'Passer From Outside

    'Personal Global Vars

    '===============================================================================
    'POPULATE EDUCATION INFORMATION GROUP

    Private Sub PopEducationGroup()

        ' Any failure while querying or building controls ends in one error message, so the panel
        ' can be left partly built.
        Try

            ' The old controls are copied out before Clear so they can still be disposed once they
            ' leave the panel.
            Dim oldControls(scrollEducation.Controls.Count - 1) As System.Windows.Forms.Control
            scrollEducation.Controls.CopyTo(oldControls, 0)
            scrollEducation.Controls.Clear()
            ' Disposal is deferred because this method can run from a Click on one of these very
            ' controls, through RemoveTandDInfo.
            DisposeLater(oldControls)

            ' The four column headings sit at the same x positions as the editor columns laid out
            ' below: 104, 323, 517 and 616.
            Dim lblLabel As New DevExpress.XtraEditors.LabelControl

            lblLabel.Text = "Name Of School/College/University"
            lblLabel.Font = New System.Drawing.Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            lblLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(127, Byte), Integer))
            lblLabel.Location = New System.Drawing.Point(104, 32)
            scrollEducation.Controls.Add(lblLabel)

            lblLabel = New DevExpress.XtraEditors.LabelControl
            lblLabel.Text = "Subject"
            lblLabel.Font = New System.Drawing.Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            lblLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(127, Byte), Integer))
            lblLabel.Location = New System.Drawing.Point(323, 32)
            scrollEducation.Controls.Add(lblLabel)

            lblLabel = New DevExpress.XtraEditors.LabelControl
            lblLabel.Text = "Grade/Level"
            lblLabel.Font = New System.Drawing.Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            lblLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(127, Byte), Integer))
            lblLabel.Location = New System.Drawing.Point(517, 32)
            scrollEducation.Controls.Add(lblLabel)

            lblLabel = New DevExpress.XtraEditors.LabelControl
            lblLabel.Text = "Date Attained"
            lblLabel.Font = New System.Drawing.Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            lblLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(127, Byte), Integer))
            lblLabel.Location = New System.Drawing.Point(616, 32)
            scrollEducation.Controls.Add(lblLabel)

            Dim objRS As New ADODB.Recordset
            Dim strToday As String

            ' Single quotes in the staff ID are doubled so the value stays inside its SQL string
            ' literal. Ordering by sLOCATION is required, because the grouping loop below only
            ' detects a new location when it differs from every location seen so far, and it
            ' places the add-subject row of the previous record.
            mySQLString = "SELECT * FROM agHRSTAFFTANDD " & _
            "WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "' " & _
            "AND sTYPE = 'Education' " & _
            "ORDER BY sLOCATION"
            ' A keyset cursor is used so RecordCount gives the row count needed to size the array
            ' before reading.
            objRS.Open(mySQLString, myDad.myConnection, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockUnspecified)

            ' With zero records this becomes ReDim arr(-1), an empty array, so the Length checks
            ' below see 0.
            ReDim arrEducation(objRS.RecordCount - 1)

            If Not objRS.RecordCount <= 0 Then
                objRS.MoveFirst()

                For iAloop = 0 To objRS.RecordCount - 1

                    arrEducation(iAloop).Location = FixNull(objRS.Fields("sLOCATION").Value)
                    arrEducation(iAloop).Subject = FixNull(objRS.Fields("sSUBJECT").Value)
                    arrEducation(iAloop).Level = FixNull(objRS.Fields("sLEVEL").Value)
                    ' The date goes through a string so that a null field becomes "" and the
                    ' default DateAttained is left in place instead of failing in CDate.
                    strToday = FixNull(objRS.Fields("dDATEATTAINED").Value)
                    If strToday <> "" Then
                        arrEducation(iAloop).DateAttained = CDate(strToday)
                    End If

                    objRS.MoveNext()

                Next
            End If
            objRS.Close()

            Dim lblLocation As System.Drawing.Point
            Dim txtLocation As System.Drawing.Point
            Dim txtSubject As System.Drawing.Point
            Dim txtLevel As System.Drawing.Point
            Dim dateAttain As System.Drawing.Point
            Dim bttnRemove As System.Drawing.Point

            ' Each row is 26 pixels below the last. The button positions (x 5 and 709) sit 3
            ' pixels above the 52-pixel text row because buttons are taller (23) than text boxes
            ' (20).
            lblLocation = New Point(5, 49)
            txtLocation = New Point(104, 52)
            txtSubject = New Point(323, 52)
            txtLevel = New Point(517, 52)
            dateAttain = New Point(616, 52)
            bttnRemove = New Point(709, 49)


            ' arrayLocation holds each distinct location once, in query order. Other members of
            ' the form can read it after this method returns.
            arrayLocation.Clear()
            If arrEducation.Length > 0 Then

                For iAloop = 0 To arrEducation.Length - 1

                    ' The scan is linear over the locations seen so far. With sorted input, only
                    ' the last entry can match.
                    Dim myVal As Boolean = False

                    'compare to see if at least a single entry present in arrayLocation ArrayList (ie. if the location exists)
                    For iBloop = 0 To arrayLocation.Count - 1
                        If arrayLocation(iBloop).ToString = arrEducation(iAloop).Location.ToString Then
                            myVal = True
                        End If
                    Next

                    'Populate ArrayList List (arrayLocation) if myVal is False
                    If myVal = False Then

                        ' A new location starts a group. For example, with records A/Maths,
                        ' A/Physics and B/Art, the group starts at indexes 0 and 2, and at index 2
                        ' an add-subject row for A is placed before B's header row.
                        arrayLocation.Add(arrEducation(iAloop).Location.ToString)

                        'for every location after the first, add a new subject entry row to the previous location
                        If iAloop <> 0 Then

                            ' This blank row belongs to the previous location (index iAloop - 1).
                            ' Its Tag is that location and its Leave handler is AddSubject. Level
                            ' and date start read-only.
                            Dim txtxNewSubject As New DevExpress.XtraEditors.TextEdit
                            Dim txtNewLevel As New DevExpress.XtraEditors.TextEdit
                            Dim dateEntry As New DevExpress.XtraEditors.DateEdit

                            txtxNewSubject.Name = "txtSubject" & arrEducation(iAloop - 1).Location.ToString & arrEducation(iAloop - 1).Subject.ToString
                            txtxNewSubject.Size = New System.Drawing.Size(188, 20)
                            txtxNewSubject.Location = txtSubject
                            txtxNewSubject.Tag = arrEducation(iAloop - 1).Location
                            scrollEducation.Controls.Add(txtxNewSubject)
                            AddHandler txtxNewSubject.EditValueChanged, AddressOf EditValueChanged
                            AddHandler txtxNewSubject.Leave, AddressOf AddSubject

                            txtNewLevel.Name = "txtLevel" & arrEducation(iAloop - 1).Location.ToString & arrEducation(iAloop - 1).Subject.ToString
                            txtNewLevel.Size = New System.Drawing.Size(93, 20)
                            txtNewLevel.Location = txtLevel
                            txtNewLevel.Properties.ReadOnly = True
                            txtNewLevel.Tag = arrEducation(iAloop - 1).Location
                            scrollEducation.Controls.Add(txtNewLevel)
                            AddHandler txtNewLevel.EditValueChanged, AddressOf EditValueChanged
                            AddHandler txtNewLevel.Leave, AddressOf AddSubject

                            dateEntry.Name = "dateAttain" & arrEducation(iAloop - 1).Location.ToString & arrEducation(iAloop - 1).Subject.ToString
                            dateEntry.Size = New System.Drawing.Size(87, 20)
                            dateEntry.Location = dateAttain
                            dateEntry.Properties.ReadOnly = True
                            dateEntry.Tag = arrEducation(iAloop - 1).Location
                            scrollEducation.Controls.Add(dateEntry)
                            AddHandler dateEntry.EditValueChanged, AddressOf EditValueChanged
                            AddHandler dateEntry.Leave, AddressOf AddSubject

                            ' Moves down past the add-subject row, so the next location's header
                            ' lands on a fresh line.
                            lblLocation += New Point(0, 26)
                            txtLocation += New Point(0, 26)
                            txtSubject += New Point(0, 26)
                            txtLevel += New Point(0, 26)
                            dateAttain += New Point(0, 26)
                            bttnRemove += New Point(0, 26)

                        End If


                        ' The button sits in the label column (x 5) on the same line as the
                        ' location's first subject. Its name is "bttnRemove" followed by the
                        ' location, and RemoveTandDInfo reads the location back from that name.
                        Dim bttnRemove1 As New DevExpress.XtraEditors.SimpleButton
                        bttnRemove1.Name = "bttnRemove" & arrEducation(iAloop).Location.ToString
                        bttnRemove1.Size = New System.Drawing.Size(93, 23)
                        bttnRemove1.Location = lblLocation
                        bttnRemove1.Text = "Remove Location"
                        scrollEducation.Controls.Add(bttnRemove1)
                        AddHandler bttnRemove1.Click, AddressOf RemoveTandDInfo

                        ' The location text is shown read-only. Changing a location means removing
                        ' it and adding it again.
                        Dim txtLoc As New DevExpress.XtraEditors.TextEdit
                        txtLoc.Name = "txtLoc" & arrEducation(iAloop).Location.ToString
                        txtLoc.Size = New System.Drawing.Size(213, 20)
                        txtLoc.Location = txtLocation
                        txtLoc.Text = arrEducation(iAloop).Location
                        txtLoc.Properties.ReadOnly = True
                        scrollEducation.Controls.Add(txtLoc)

                    End If

                    ' Every subject row at one location shares this name. The Tag holds the
                    ' subject, which RemoveTandDInfo uses to tell the rows apart.
                    Dim bttnSubRemove As New DevExpress.XtraEditors.SimpleButton
                    bttnSubRemove.Name = "bttnRemove" & arrEducation(iAloop).Location.ToString
                    bttnSubRemove.Size = New System.Drawing.Size(93, 23)
                    bttnSubRemove.Location = bttnRemove
                    bttnSubRemove.Tag = arrEducation(iAloop).Subject
                    bttnSubRemove.Text = "Remove Subject"
                    scrollEducation.Controls.Add(bttnSubRemove)
                    AddHandler bttnSubRemove.Click, AddressOf RemoveTandDInfo

                    ' The subject, level and date editors of an existing row all carry the subject
                    ' in Tag and the location in Name, and they save through UpdateText on Leave.
                    Dim txtSubjectEnter As New DevExpress.XtraEditors.TextEdit
                    txtSubjectEnter.Name = "txtSubject" & arrEducation(iAloop).Location.ToString
                    txtSubjectEnter.Size = New System.Drawing.Size(188, 20)
                    txtSubjectEnter.Location = txtSubject
                    txtSubjectEnter.Tag = arrEducation(iAloop).Subject
                    txtSubjectEnter.Text = arrEducation(iAloop).Subject
                    scrollEducation.Controls.Add(txtSubjectEnter)
                    AddHandler txtSubjectEnter.EditValueChanged, AddressOf EditValueChanged
                    AddHandler txtSubjectEnter.Leave, AddressOf UpdateText

                    Dim txtLevelEnter As New DevExpress.XtraEditors.TextEdit
                    txtLevelEnter.Name = "txtLevel" & arrEducation(iAloop).Location.ToString
                    txtLevelEnter.Size = New System.Drawing.Size(93, 20)
                    txtLevelEnter.Location = txtLevel
                    txtLevelEnter.Tag = arrEducation(iAloop).Subject
                    txtLevelEnter.Text = arrEducation(iAloop).Level
                    scrollEducation.Controls.Add(txtLevelEnter)
                    AddHandler txtLevelEnter.EditValueChanged, AddressOf EditValueChanged
                    AddHandler txtLevelEnter.Leave, AddressOf UpdateText


                    Dim dateAttainEnter As New DevExpress.XtraEditors.DateEdit
                    dateAttainEnter.Name = "dateAttain" & arrEducation(iAloop).Location.ToString
                    dateAttainEnter.Size = New System.Drawing.Size(87, 20)
                    dateAttainEnter.Location = dateAttain
                    dateAttainEnter.Tag = arrEducation(iAloop).Subject
                    dateAttainEnter.Text = arrEducation(iAloop).DateAttained
                    scrollEducation.Controls.Add(dateAttainEnter)
                    AddHandler dateAttainEnter.EditValueChanged, AddressOf EditValueChanged
                    AddHandler dateAttainEnter.Leave, AddressOf UpdateText

                    lblLocation += New Point(0, 26)
                    txtLocation += New Point(0, 26)
                    txtSubject += New Point(0, 26)
                    txtLevel += New Point(0, 26)
                    dateAttain += New Point(0, 26)
                    bttnRemove += New Point(0, 26)
                Next

                ' After a completed VB For loop the counter is one past its limit. With 3 records
                ' iAloop ends at 3, so index iAloop - 1 = 2 is the last record. That makes this
                ' the add-subject row for the last location, which the loop itself never places.
                Dim txtxNewSubjectFinal As New DevExpress.XtraEditors.TextEdit
                Dim txtNewLevelFinal As New DevExpress.XtraEditors.TextEdit
                Dim dateEntryFinal As New DevExpress.XtraEditors.DateEdit

                txtxNewSubjectFinal.Name = "txtSubject" & arrEducation(iAloop - 1).Location.ToString & arrEducation(iAloop - 1).Subject.ToString
                txtxNewSubjectFinal.Size = New System.Drawing.Size(188, 20)
                txtxNewSubjectFinal.Location = txtSubject
                txtxNewSubjectFinal.Tag = arrEducation(iAloop - 1).Location
                scrollEducation.Controls.Add(txtxNewSubjectFinal)
                AddHandler txtxNewSubjectFinal.EditValueChanged, AddressOf EditValueChanged
                AddHandler txtxNewSubjectFinal.Leave, AddressOf AddSubject

                txtNewLevelFinal.Name = "txtLevel" & arrEducation(iAloop - 1).Location.ToString & arrEducation(iAloop - 1).Level.ToString
                txtNewLevelFinal.Size = New System.Drawing.Size(93, 20)
                txtNewLevelFinal.Location = txtLevel
                txtNewLevelFinal.Properties.ReadOnly = True
                txtNewLevelFinal.Tag = arrEducation(iAloop - 1).Location
                scrollEducation.Controls.Add(txtNewLevelFinal)
                AddHandler txtNewLevelFinal.EditValueChanged, AddressOf EditValueChanged
                AddHandler txtNewLevelFinal.Leave, AddressOf AddSubject

                dateEntryFinal.Name = "dateAttain" & arrEducation(iAloop - 1).Location.ToString & arrEducation(iAloop - 1).DateAttained.ToString
                dateEntryFinal.Size = New System.Drawing.Size(87, 20)
                dateEntryFinal.Location = dateAttain
                dateEntryFinal.Properties.ReadOnly = True
                dateEntryFinal.Tag = arrEducation(iAloop - 1).Location
                scrollEducation.Controls.Add(dateEntryFinal)
                AddHandler dateEntryFinal.EditValueChanged, AddressOf EditValueChanged
                AddHandler dateEntryFinal.Leave, AddressOf AddSubject

                lblLocation += New Point(0, 26)
                txtLocation += New Point(0, 26)
                txtSubject += New Point(0, 26)
                txtLevel += New Point(0, 26)
                dateAttain += New Point(0, 26)
                bttnRemove += New Point(0, 26)
            End If


            ' The bottom row starts a new location. Only the location box is editable at first,
            ' and all four editors go to InsertText on Leave.
            Dim txtSubjectNew As New DevExpress.XtraEditors.TextEdit
            Dim txtLevelNew As New DevExpress.XtraEditors.TextEdit
            Dim txtLocationNew As New DevExpress.XtraEditors.TextEdit
            Dim dateEntryNew As New DevExpress.XtraEditors.DateEdit

            txtLocationNew.Name = "txtNewLocation"
            txtLocationNew.Size = New System.Drawing.Size(213, 20)
            txtLocationNew.Location = txtLocation
            scrollEducation.Controls.Add(txtLocationNew)
            AddHandler txtLocationNew.EditValueChanged, AddressOf EditValueChanged
            AddHandler txtLocationNew.Leave, AddressOf InsertText

            txtSubjectNew.Name = "txtNewSubject"
            txtSubjectNew.Size = New System.Drawing.Size(188, 20)
            txtSubjectNew.Location = txtSubject
            txtSubjectNew.Properties.ReadOnly = True
            scrollEducation.Controls.Add(txtSubjectNew)
            AddHandler txtSubjectNew.EditValueChanged, AddressOf EditValueChanged
            AddHandler txtSubjectNew.Leave, AddressOf InsertText

            txtLevelNew.Name = "txtNewLevel"
            txtLevelNew.Size = New System.Drawing.Size(93, 20)
            txtLevelNew.Location = txtLevel
            txtLevelNew.Properties.ReadOnly = True
            scrollEducation.Controls.Add(txtLevelNew)
            AddHandler txtLevelNew.EditValueChanged, AddressOf EditValueChanged
            AddHandler txtLevelNew.Leave, AddressOf InsertText

            dateEntryNew.Name = "dateNewAttain"
            dateEntryNew.Size = New System.Drawing.Size(87, 20)
            dateEntryNew.Location = dateAttain
            dateEntryNew.Properties.ReadOnly = True
            scrollEducation.Controls.Add(dateEntryNew)
            AddHandler dateEntryNew.EditValueChanged, AddressOf EditValueChanged
            AddHandler dateEntryNew.Leave, AddressOf InsertText

            lblLocation += New Point(0, 26)
            txtLocation += New Point(0, 26)
            txtSubject += New Point(0, 26)
            txtLevel += New Point(0, 26)
            dateAttain += New Point(0, 26)
            bttnRemove += New Point(0, 26)


        Catch ex As Exception

            ' Arguments follow cMsgBoxOK's own signature: button text, message, title and two
            ' flags.
            cMsgBoxOK("OK", "There Was An Error Populating The Staff Member's Qualifications", "Error", False, False)

        End Try

    End Sub

    ''' <summary>Disposes controls taken out of a panel once the event under way has finished.</summary>
    Private Sub DisposeLater(ByVal oldControls As System.Windows.Forms.Control())
        ' BeginInvoke needs a window handle. It queues disposal until after the current event
        ' handler returns. Without a handle there is no message loop to queue on, so disposal
        ' happens at once.
        If Me.IsHandleCreated Then
            Me.BeginInvoke(New Action(Of System.Windows.Forms.Control())(AddressOf DisposeControls), New Object() {oldControls})
        Else
            DisposeControls(oldControls)
        End If
    End Sub

    Private Sub DisposeControls(ByVal oldControls As System.Windows.Forms.Control())
        ' Each control passed in is disposed. The caller has already taken them out of the panel,
        ' so nothing still displays them.
        For Each ctl As System.Windows.Forms.Control In oldControls
            ctl.Dispose()
        Next
    End Sub

    'Remove TRAIN AND DEVELOP ENTRY
    Private Sub RemoveTandDInfo(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The button's caption picks the action. Both kinds of remove button are handled here, and
        ' the property is read through late binding on sender.
        Dim myValue As String = sender.text.ToString

        If myValue = "Remove Location" Then

            ' Removing a location matches on location and staff ID alone, so every row of that
            ' staff member at that location is deleted.
            mySQLString = "DELETE FROM agHRSTAFFTANDD " & _
            "WHERE sLOCATION = ? AND sSTAFFID = ?"

        ElseIf myValue = "Remove Subject" Then

            ' Removing a subject also matches the subject, so only that one row at the location
            ' goes.
            mySQLString = "DELETE FROM agHRSTAFFTANDD " & _
            "WHERE sLOCATION = ? AND sSUBJECT = ? " & _
            "AND sSTAFFID = ?"
        End If

        ' OLE DB "?" placeholders are bound by position, not by name. The parameters must
        ' therefore be added in the order location, subject (only when removing a subject), then
        ' staff ID.
        With myExec
            .CommandText = mySQLString
            .Connection = myDad.myOleConnection
            .Parameters.Clear()
            ' "bttnRemove" is 10 characters long, so Mid from position 11 returns the location.
            ' For example, "bttnRemoveAB" gives "AB".
            .Parameters.AddWithValue("sLOCATION", Mid(sender.name, 11))
            ' The Tag of a Remove Subject button holds the subject that was set when the row was
            ' built.
            If myValue = "Remove Subject" Then .Parameters.AddWithValue("sSUBJECT", Convert.ToString(sender.TAG))
            .Parameters.AddWithValue("sSTAFFID", myStaffID)
            .ExecuteNonQuery()
            ' Parameters are cleared after the call as well, so this shared command object carries
            ' no values into its next use.
            .Parameters.Clear()
        End With

        ' The whole section is rebuilt from the database, so the removed rows disappear and the
        ' layout closes up. The clicked button is among the controls handed to DisposeLater.
        PopEducationGroup()

    End Sub

End Class
