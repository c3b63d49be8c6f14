' Shows and saves a staff member's professional and vocational qualifications in two scrollable
' panels, and stamps who last updated the staff record. PopProfessionalAndVocationalGroups
' rebuilds a panel from agHRSTAFFTANDD with one row of three editors per record, plus a blank row.
' Each editor's name carries the subject and its Tag carries the qualification type. Leaving an
' edited row editor runs UpdateQualification, and leaving the blank name box runs
' AddQualification. Both act only while blnTxtChanged is set, clear it after writing, and rebuild
' the panel. All writes share the myExec command with positional ? parameters, so parameters must
' be added in placeholder order.
Partial Public Class frmHRStaffDetail

    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub Audit()

        Dim myAuditSQL As String

        ' The timestamp is written into the SQL text as a month-first literal, while the logged-by
        ' name and staff id are bound to the two ? placeholders.
        myAuditSQL = "UPDATE agHRSTAFFDETAIL SET sLOGGEDBY = ?, dLASTUPDATE='" & Format(Now(), "MM/dd/yyyy HH:mm:ss") & "' WHERE sSTAFFID=?"

        ' The name is looked up first: the lookup itself runs through myExec.
        Dim myLoggedBy As String = If(GetDataField("s3STAFF", "FORENAME + ' ' + SURNAME AS [Name]", "USERID=" & myDad.UserId.ToString), "")
        myExec.CommandText = myAuditSQL
        myExec.Connection = myDad.myOleConnection
        myExec.Parameters.Clear()
        ' OLE DB matches ? placeholders by position, not by the names given here, so these must
        ' stay in the order logged-by, then staff id.
        myExec.Parameters.AddWithValue("@sLOGGEDBY", myLoggedBy)
        myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID.ToString)
        myExec.ExecuteNonQuery()
        ' Clearing afterwards leaves myExec empty for the next use; the other methods here also
        ' clear parameters before adding their own.
        myExec.Parameters.Clear()

    End Sub

    ''' <summary>
    ''' Builds one panel: header labels, one editable row per stored qualification of this staff
    ''' member and panel type, then a blank row for adding a new one.
    ''' </summary>
    Private Sub PopProfessionalAndVocationalGroups(ByVal myGroup As DevExpress.XtraEditors.XtraScrollableControl)

        Try

            ' When the panel is empty the upper bound is -1, which gives a zero-length array, so
            ' CopyTo and DisposeLater receive an empty array.
            Dim myOldControls(myGroup.Controls.Count - 1) As System.Windows.Forms.Control
            myGroup.Controls.CopyTo(myOldControls, 0)
            myGroup.Controls.Clear()
            ' The rebuild runs inside a Leave of one of these boxes, while focus is still moving to
            ' another: they are disposed once that has finished.
            DisposeLater(myOldControls)

            'Qualification Type
            Dim myQualType As String = Mid(myGroup.Name, 7)
            ' myQualType drops the first six characters of the panel name, so scrollProfessional
            ' gives Professional and scrollVocational gives Vocational. That value filters the
            ' query and becomes each editor's Tag.
            Dim mylabel As New DevExpress.XtraEditors.LabelControl
            ' Rows start at y=52 under headers at y=32 and step down 26 pixels per record. With
            ' three records the rows sit at 52, 78 and 104, and the blank row at 130.
            Dim myQualInitialLocation As New Point(104, 52)
            Dim myLevInitialLocation As New Point(323, 52)
            Dim myDateInitialLocation As New Point(422, 52)

            mylabel.Text = "Qualification Name"
            mylabel.Font = New Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            mylabel.ForeColor = Color.FromArgb(16, 37, 127)
            mylabel.Location = New Point(104, 32)
            myGroup.Controls.Add(mylabel)

            mylabel = New DevExpress.XtraEditors.LabelControl
            mylabel.Font = New Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            mylabel.Text = "Grade/Level"
            mylabel.Location = New Point(322, 32)
            mylabel.ForeColor = Color.FromArgb(16, 37, 127)
            myGroup.Controls.Add(mylabel)

            mylabel = New DevExpress.XtraEditors.LabelControl
            mylabel.Font = New Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
            mylabel.ForeColor = Color.FromArgb(16, 37, 127)
            mylabel.Text = "Date Attained"
            mylabel.Location = New Point(422, 32)
            myGroup.Controls.Add(mylabel)

            ' Staff id and type are quoted here by doubling single quotes rather than being bound
            ' as parameters.
            mySQLString = "SELECT sSUBJECT, sLEVEL, dDATEATTAINED FROM agHRSTAFFTANDD WHERE sSTAFFID='" & Replace(myStaffID, "'", "''") & "' AND sTYPE = '" & Replace(myQualType, "'", "''") & "'"
            Dim myRS As New ADODB.Recordset
            ' A keyset cursor is used so RecordCount returns a real count; a forward-only cursor
            ' would report -1, and the loop would be skipped.
            myRS.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockUnspecified)

            If myRS.RecordCount > 0 Then
                myRS.MoveFirst()
                Dim myQualText As DevExpress.XtraEditors.TextEdit
                Dim myLevText As DevExpress.XtraEditors.TextEdit
                Dim myDateText As DevExpress.XtraEditors.DateEdit
                While Not myRS.EOF
                    'Qaulification Name
                    myQualText = New DevExpress.XtraEditors.TextEdit
                    myLevText = New DevExpress.XtraEditors.TextEdit
                    myDateText = New DevExpress.XtraEditors.DateEdit

                    myQualText.Text = FixNull(myRS.Fields("sSUBJECT").Value)
                    myQualText.Location = myQualInitialLocation
                    ' The subject goes into all three editors' names, and UpdateQualification cuts
                    ' it back out to find the row. These prefixes and their lengths must stay in
                    ' step with the Mid offsets there.
                    myQualText.Name = "txtQual" & FixNull(myRS.Fields("sSUBJECT").Value)
                    myQualText.Size = New Size(213, 20)
                    myQualText.Tag = myQualType
                    myGroup.Controls.Add(myQualText)
                    AddHandler myQualText.EditValueChanged, AddressOf EditValueChanged
                    AddHandler myQualText.Leave, AddressOf UpdateQualification

                    'Level
                    myLevText.Text = FixNull(myRS.Fields("sLEVEL").Value)
                    myLevText.Location = myLevInitialLocation
                    myLevText.Name = "txtLevel" & FixNull(myRS.Fields("sSUBJECT").Value)
                    myLevText.Tag = myQualType
                    myLevText.Size = New Size(93, 20)
                    myGroup.Controls.Add(myLevText)
                    AddHandler myLevText.EditValueChanged, AddressOf EditValueChanged
                    AddHandler myLevText.Leave, AddressOf UpdateQualification

                    'Date Attained
                    If myRS.Fields("dDATEATTAINED").Value Is DBNull.Value Then
                        myDateText.Text = ""
                    Else
                        ' Dates are shown as day/month/year, the first format UpdateQualification
                        ' parses back.
                        myDateText.Text = Format(CDate(myRS.Fields("dDATEATTAINED").Value), "dd/MM/yyyy")

                    End If
                    myDateText.Location = myDateInitialLocation
                    myDateText.Name = "dateeditAttain" & FixNull(myRS.Fields("sSUBJECT").Value)
                    myDateText.Tag = myQualType
                    myDateText.Size = New Size(87, 20)
                    myGroup.Controls.Add(myDateText)
                    AddHandler myDateText.EditValueChanged, AddressOf EditValueChanged
                    AddHandler myDateText.Leave, AddressOf UpdateQualification

                    myQualInitialLocation += New Point(0, 26)
                    myLevInitialLocation += New Point(0, 26)
                    myDateInitialLocation += New Point(0, 26)
                    myRS.MoveNext()
                End While
            End If
            myRS.Close()

            'Add Blank one
            Dim myQual As New DevExpress.XtraEditors.TextEdit
            Dim myLev As New DevExpress.XtraEditors.TextEdit
            Dim myDate As New DevExpress.XtraEditors.DateEdit

            ' Only the blank row's name box is editable and wired up. Leaving it inserts a record,
            ' and the rebuild then gives the new row its own level and date boxes.
            myQual.Location = myQualInitialLocation
            myQual.Name = "txtQualNew"
            myQual.Tag = myQualType
            myQual.Size = New Size(213, 20)
            myGroup.Controls.Add(myQual)
            AddHandler myQual.EditValueChanged, AddressOf EditValueChanged
            AddHandler myQual.Leave, AddressOf AddQualification

            myLev.Location = myLevInitialLocation
            myLev.Name = "txtLevelNew"
            myLev.Tag = myQualType
            myLev.Properties.ReadOnly = True
            myLev.Size = New Size(93, 20)
            myGroup.Controls.Add(myLev)

            myDate.Location = myDateInitialLocation
            myDate.Name = "dateeditAttainNew"
            myDate.Tag = myQualType
            myDate.Properties.ReadOnly = True
            myDate.Size = New Size(87, 20)
            myGroup.Controls.Add(myDate)

        Catch ex As Exception
            ' Any failure, including the query, leaves the panel partly built and shows only this
            ' message.
            cMsgBoxOK("OK", "There Was An Error Populating Staff Member's Qualifications", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the qualification typed into the blank row under a key from GetNewSeed, then
    ''' rebuilds the panel it came from.
    ''' </summary>
    Private Sub AddQualification(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrl As DevExpress.XtraEditors.XtraScrollableControl = Nothing
        ' Runs only when blnTxtChanged is set, so tabbing out of an unchanged blank box writes
        ' nothing.
        If blnTxtChanged Then

            Try
                Dim myNewSeed As Long = GetNewSeed(myDad)
                'Create a new record with myExec
                mySQLString = "INSERT INTO agHRSTAFFTANDD (SYSHRSTAFFTANDD, sSUBJECT, sSTAFFID, sTYPE) VALUES (" & myNewSeed.ToString & ",?,?,?)"
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                myExec.Parameters.Clear()
                myExec.Parameters.AddWithValue("@sSUBJECT", CStr(sender.text))
                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID)
                myExec.Parameters.AddWithValue("@sTYPE", CStr(sender.tag))
                myExec.ExecuteNonQuery()
                myExec.Parameters.Clear()
                blnTxtChanged = False

                ' Tag Professional picks the professional panel, and any other tag picks the
                ' vocational one. ctrl is set only after a successful insert, so a failure shows
                ' the message, skips the rebuild and leaves blnTxtChanged set.
                If sender.tag = "Professional" Then
                    ctrl = scrollProfessional
                Else
                    ctrl = scrollVocational
                End If

            Catch ex As Exception
                cMsgBoxOK("OK", "There Was An Error Adding The Qualification", "Error", False, False)
            End Try
            If Not (ctrl Is Nothing) Then
                PopProfessionalAndVocationalGroups(ctrl)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saves one edited field back to its agHRSTAFFTANDD row, matched by subject, staff id and
    ''' type, then rebuilds the panel.
    ''' </summary>
    Private Sub UpdateQualification(ByVal Sender As Object, ByVal e As EventArgs)
        Dim ctrl As DevExpress.XtraEditors.XtraScrollableControl = Nothing
        If blnTxtChanged Then
            Try
                'Update record
                Dim MyUpdateField As String = Mid(Sender.name.ToString, 4, 4)
                Dim mySubject As String
                Dim myValue As Object = CStr(Sender.TEXT)
                Dim myAttained As Date

                If MyUpdateField = "Qual" Then
                    mySQLString = "UPDATE agHRSTAFFTANDD SET sSUBJECT=? WHERE sSUBJECT =? AND sSTAFFID=? AND sTYPE=?"
                    ' The subject comes from the name set at build time, taken after the prefix:
                    ' txtQual is 7 characters so Mid starts at 8, txtLevel at 9, dateeditAttain at
                    ' 15. For example, txtLevelFirst Aid gives First Aid.
                    mySubject = Mid(Sender.NAME, 8)
                ElseIf MyUpdateField = "Leve" Then
                    mySQLString = "UPDATE agHRSTAFFTANDD SET sLEVEL=? WHERE sSUBJECT =? AND sSTAFFID=? AND sTYPE=?"
                    mySubject = Mid(Sender.NAME, 9)
                Else
                    mySQLString = "UPDATE agHRSTAFFTANDD SET dDATEATTAINED=? WHERE sSUBJECT =? AND sSTAFFID=? AND sTYPE=?"
                    mySubject = Mid(Sender.NAME, 15)
                    ' Text that parses as day/month/year is bound as a Date; otherwise the raw
                    ' text is passed as a string.
                    If Date.TryParseExact(CStr(myValue), New String() {"dd/MM/yyyy", "d/M/yyyy"}, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, myAttained) Then
                        myValue = myAttained
                    End If
                End If
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                myExec.Parameters.Clear()
                ' Placeholder order is value, subject, staff id, type, matching the four ? in each
                ' statement.
                myExec.Parameters.AddWithValue("@VALUE", myValue)
                myExec.Parameters.AddWithValue("@sSUBJECT", mySubject)
                myExec.Parameters.AddWithValue("@sSTAFFID", myStaffID)
                myExec.Parameters.AddWithValue("@sTYPE", CStr(Sender.TAG))
                myExec.ExecuteNonQuery()
                myExec.Parameters.Clear()

                ' The rebuild renames the editors after the stored subject, so a renamed
                ' qualification is matched by its new name on the next edit. A failed update skips
                ' the rebuild and keeps blnTxtChanged set.
                If Sender.tag = "Professional" Then
                    ctrl = scrollProfessional
                Else
                    ctrl = scrollVocational
                End If
                blnTxtChanged = False

            Catch ex As Exception
                cMsgBoxOK("OK", "There Was An Error Updating The Qualification", "Error", False, False)
            End Try
            If Not (ctrl Is Nothing) Then
                PopProfessionalAndVocationalGroups(ctrl)
            End If

        End If
    End Sub
End Class
