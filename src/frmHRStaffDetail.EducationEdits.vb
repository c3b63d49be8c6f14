' Saves a staff member's education rows in agHRSTAFFTANDD as the user edits controls on the form's
' education panel. EditValueChanged raises the shared blnTxtChanged flag, and the three save
' handlers do nothing unless it is set, so only an edit reaches the database. Each handler picks
' its column from the sender's name, binds values to the shared myExec command as positional ?
' parameters, and runs it on myDad's OLE DB connection. After a save it clears the flag and calls
' PopEducationGroup to rebuild the panel. Inserts take their key from s3GBCode.GetNewSeed, while
' updates find their row by staff ID, location and old subject.
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Inserts a new education row from one edited control whose Tag holds the location. Only the
    ''' column that control stands for gets the typed value, and the others are written as empty
    ''' strings.
    ''' </summary>
    Private Sub AddSubject(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnTxtChanged = True Then
            Dim strSQL As String
            Dim strType As String
            Dim iNewSeed As Long
            Try
                strSQL = ""
                ' Characters 4 to 8 of the control name pick the column. A name starting
                ' "txtSubject" gives "Subje" and one starting "txtLevel" gives "Level", and any
                ' other name is treated as the date column.
                strType = Mid(sender.name, 4, 5)
                iNewSeed = s3GBCode.GetNewSeed(myDad)
                myExec.Parameters.Clear()
                Select Case strType
                    Case "Subje"
                        ' The new key is concatenated into the SQL text, and the remaining values
                        ' bind to the ? placeholders in the order they are added.
                        strSQL = "INSERT INTO agHRSTAFFTANDD (SYSHRSTAFFTANDD, sLOCATION, sSUBJECT, sSTAFFID, sTYPE) VALUES (" & _
                               iNewSeed.ToString & ",?,?,?, 'Education')"
                        myExec.Parameters.AddWithValue("?", sender.TAG.ToString)
                        myExec.Parameters.AddWithValue("?", If(CStr(sender.text), ""))
                        myExec.Parameters.AddWithValue("?", If(myStaffID, ""))

                    Case "Level"
                        strSQL = "INSERT INTO agHRSTAFFTANDD (SYSHRSTAFFTANDD, sLOCATION, sSUBJECT, sLEVEL, dDATEATTAINED, sSTAFFID, sTYPE) VALUES (" & _
                               iNewSeed.ToString & ",?,'',?,?,?, 'Education')"
                        myExec.Parameters.AddWithValue("?", sender.TAG.ToString)
                        myExec.Parameters.AddWithValue("?", If(CStr(sender.text), ""))
                        ' A level added on its own is stamped with today's date as its attained
                        ' date.
                        myExec.Parameters.AddWithValue("?", Now().Date)
                        myExec.Parameters.AddWithValue("?", If(myStaffID, ""))

                    Case Else
                        strSQL = "INSERT INTO agHRSTAFFTANDD (SYSHRSTAFFTANDD, sLOCATION, sSUBJECT, sLEVEL, dDATEATTAINED, sSTAFFID, sTYPE) VALUES (" & _
                               iNewSeed.ToString & ",?,'','',?,?, 'Education')"
                        myExec.Parameters.AddWithValue("?", sender.TAG.ToString)
                        ' CDate throws on text that is not a date, so the Catch below shows the
                        ' error message and nothing is inserted.
                        myExec.Parameters.AddWithValue("?", CDate(sender.text).Date)
                        myExec.Parameters.AddWithValue("?", If(myStaffID, ""))

                End Select


                myExec.CommandText = strSQL
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()
                ' The flag is cleared only when the insert succeeded.
                blnTxtChanged = False
            Catch ex As Exception
                s3GBCode.cMsgBoxOK("OK", "There Was An Error Adding The Qualification", "Error", False, False)
            End Try
            ' The panel is rebuilt whether the insert succeeded or failed.
            Call PopEducationGroup()
        End If
    End Sub
    ''' <summary>
    ''' Changes one column of an existing row, matched by staff ID, the location cut from the
    ''' control name, and the old subject held in the sender's Tag.
    ''' </summary>
    Private Sub UpdateText(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnTxtChanged = True Then
            Dim strType As String
            Dim strSQL As String
            Dim dtAttained As DateTime
            strSQL = ""
            strType = Mid(sender.name, 4, 5)
            myExec.Parameters.Clear()
            Select Case strType
                Case "Subje"
                    strSQL = "UPDATE agHRSTAFFTANDD SET sSUBJECT = ? WHERE sTYPE = 'Education' AND sSTAFFID=? AND sLOCATION = ? AND sSUBJECT=?"
                    myExec.Parameters.AddWithValue("?", If(CStr(sender.TEXT), ""))
                    myExec.Parameters.AddWithValue("?", If(myStaffID, ""))
                    ' Mid from character 11 drops the 10-character prefix, so a name like
                    ' "txtSubjectMain" gives the location "Main".
                    myExec.Parameters.AddWithValue("?", Mid(sender.name, 11))
                    myExec.Parameters.AddWithValue("?", If(CStr(sender.tag), ""))

                Case "Level"
                    strSQL = "UPDATE agHRSTAFFTANDD SET sLEVEL = ? WHERE sTYPE = 'Education' AND sSTAFFID=? AND sLOCATION = ? AND sSUBJECT=?"
                    myExec.Parameters.AddWithValue("?", If(CStr(sender.TEXT), ""))
                    myExec.Parameters.AddWithValue("?", If(myStaffID, ""))
                    ' The level prefix is 8 characters long, so the location starts at character
                    ' 9; "txtLevelMain" gives "Main".
                    myExec.Parameters.AddWithValue("?", Mid(sender.name, 9))
                    myExec.Parameters.AddWithValue("?", If(CStr(sender.tag), ""))

                Case Else
                    ' Text that is not a date saves nothing, and the rebuild shows the stored date
                    ' again.
                    If Not IsDate(sender.text) Then
                        blnTxtChanged = False
                        Call PopEducationGroup()
                        Exit Sub
                    End If
                    dtAttained = CDate(sender.text)
                    strSQL = "UPDATE agHRSTAFFTANDD SET dDATEATTAINED = ? WHERE sTYPE = 'Education' AND sSTAFFID=? AND sLOCATION = ? AND sSUBJECT=?"
                    myExec.Parameters.AddWithValue("?", dtAttained.Date)
                    myExec.Parameters.AddWithValue("?", If(myStaffID, ""))
                    ' The date control's location is cut after the first 10 characters, the same
                    ' rule the subject control uses.
                    myExec.Parameters.AddWithValue("?", Mid(sender.NAME, 11))
                    myExec.Parameters.AddWithValue("?", If(CStr(sender.tag), ""))

            End Select

            myExec.CommandText = strSQL
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()
            blnTxtChanged = False
            Call PopEducationGroup()
        End If
    End Sub
    ''' <summary>
    ''' Saves the blank entry row by reading the four entry controls by exact name from
    ''' scrollEducation and inserting them as one complete row.
    ''' </summary>
    Private Sub InsertText(ByVal sender As Object, ByVal e As System.EventArgs)
        If blnTxtChanged = True Then

            Dim strLocation As String
            Dim strSubject As String
            Dim strLevel As String
            Dim dtAttained As DateTime
            Dim iNewSeed As Long
            Dim strSQL As String
            Dim strName As String
            strLocation = ""
            strSubject = ""
            strLevel = ""
            ' The attained date defaults to now and keeps that value when the date box text is not
            ' a valid date; only the date part is stored.
            dtAttained = Now()

            ' Controls with other names are skipped, and a value whose control is not found stays
            ' an empty string.
            For iAloop = 0 To scrollEducation.Controls.Count - 1
                strName = scrollEducation.Controls.Item(iAloop).Name.ToString
                Select Case scrollEducation.Controls.Item(iAloop).Name

                    Case "txtNewLocation"
                        strLocation = scrollEducation.Controls.Item(iAloop).Text
                    Case "txtNewSubject"
                        strSubject = scrollEducation.Controls.Item(iAloop).Text
                    Case "txtNewLevel"
                        strLevel = scrollEducation.Controls.Item(iAloop).Text
                    Case "dateNewAttain"
                        If IsDate(scrollEducation.Controls.Item(iAloop).Text) Then dtAttained = CType(scrollEducation.Controls.Item(iAloop).Text, Date)
                End Select

            Next

            iNewSeed = s3GBCode.GetNewSeed(myDad)
            strSQL = "INSERT INTO agHRSTAFFTANDD (SYSHRSTAFFTANDD, sLOCATION, sSUBJECT, sLEVEL, dDATEATTAINED, sSTAFFID, sTYPE) VALUES (" & iNewSeed.ToString & ",?,?,?,?,?,'Education')"
            myExec.Parameters.Clear()
            myExec.Parameters.AddWithValue("?", If(strLocation, ""))
            myExec.Parameters.AddWithValue("?", If(strSubject, ""))
            myExec.Parameters.AddWithValue("?", If(strLevel, ""))
            myExec.Parameters.AddWithValue("?", dtAttained.Date)
            myExec.Parameters.AddWithValue("?", If(myStaffID, ""))
            myExec.CommandText = strSQL
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()
            blnTxtChanged = False
            Call PopEducationGroup()
        End If

    End Sub
    ''' <summary>
    ''' All edit controls share this flag, so a save handler writes only after a change, and each
    ''' handler clears the flag once it has saved.
    ''' </summary>
    Private Sub EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        blnTxtChanged = True
    End Sub


End Class
