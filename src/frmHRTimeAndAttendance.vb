' Runs a staff attendance board with two tabs: a card grid of who is expected or signed in now,
' and an editable log of sign-in and sign-out records. On load, the attendance table's columns are
' built once, then PopAttendanceGrid fills one card per selected staff member. Each card shows the
' latest status, the time and a photo 50 pixels high, greyed unless the status is IN. Card
' captions are painted by colour from the status, any absence record covering now, or the expected
' start time. The movements tab loads agHRINOUT rows through a WHERE fragment built from the
' filter controls, and time or date edits are checked against the same person's neighbouring rows
' before they are written back. One shared OleDbCommand, the mySQLString text, the iAloop counter
' and the myDay weekday code are reused across these methods.
Imports System.Drawing.Imaging
Imports System.Data.OleDb
Imports System.IO
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing.Drawing2D

Imports ADODB

Public Class frmHRTimeAndAttendance
    ''' <summary>
    ''' Holds one card's staff ID, display name and rota week while PopAttendanceGrid gathers who to
    ''' show. CurrentWeek stays 0 for people added only because their last record is IN.
    ''' </summary>
    Private Structure StaffDetail
        Friend StaffID As String
        Friend Name As String
        Friend CurrentWeek As Integer
    End Structure

    ''' <summary>
    ''' Builds a new bitmap of the same size by reading and writing each pixel in turn. Every output
    ''' pixel is opaque, because Color.FromArgb with three arguments sets alpha to 255, so any
    ''' transparency in the source is lost.
    ''' </summary>
    Public Function ConvertToGrayscale(ByVal source As System.Drawing.Bitmap) As Bitmap

        Dim bm As New System.Drawing.Bitmap(source.Width, source.Height)

        Dim x As Integer
        Dim y As Integer
        Dim pixel As Color

        Dim avg As Integer

        For y = 0 To bm.Height - 1
            For x = 0 To bm.Width - 1
                pixel = source.GetPixel(x, y)

                ' Weighted luminance whose weights sum to 1, so the result stays within 0 to 255.
                ' For example, pure green (0,255,0) gives 255 * 0.59 = 150.45, which becomes grey
                ' 150.
                avg = CInt(pixel.R * 0.3 + pixel.G * 0.59 + pixel.B * 0.11)

                bm.SetPixel(x, y, Color.FromArgb(avg, avg, avg))

            Next
        Next

        Return bm
    End Function
    ''' <summary>
    ''' Parent form that supplies the ADODB connection (myConnection), the OleDb connection
    ''' (myOleConnection) and the UserId used when stamping edits.
    ''' </summary>
    Public myDad As frmBellerophon
    Private mySQLString As String
    ''' <summary>
    ''' Single command object shared by every query in the form. Each use sets CommandText and
    ''' Connection again just before executing.
    ''' </summary>
    Private myExec As New OleDbCommand
    Private myExecString As String
    ''' <summary>
    ''' Loop counter shared by PopAttendanceGrid, GetStaffWeek and the movement edit handler. Any
    ''' method that changes it while one of those loops is running changes that loop's position.
    ''' </summary>
    Private iAloop As Integer
    ''' <summary>
    ''' Three-letter code for today, e.g. "MON", spliced into column names such as dMONSTART. It is
    ''' set by PopAttendanceGrid and read later by the caption painter, so captions use the weekday
    ''' of the last grid refresh.
    ''' </summary>
    Private myDay As String
    ''' <summary>
    ''' Backing table for the card grid. PopAttendtable adds its columns once, and every refresh
    ''' clears and refills its rows.
    ''' </summary>
    Private myAttendTable As DataTable = New DataTable("Staff Attendance")
    Private myMovementTable As DataTable = New DataTable("Staff Movements")
    ''' <summary>
    ''' Text of extra "AND ..." conditions appended to the movements query. It is emptied after a
    ''' filtered load and by the Clear button.
    ''' </summary>
    Private myFilter As String = ""
    Private blnFilter As Boolean = False
    ''' <summary>
    ''' Staff IDs stored at the same index as the names in comboStaff, so the selected name's index
    ''' gives its ID.
    ''' </summary>
    Private arrStaffID As New ArrayList
    Private arrStaffOther As New ArrayList
    ''' <summary>
    ''' True while the movements grid is being reloaded, so CellValueChanged does not treat
    ''' rebinding as a user edit.
    ''' </summary>
    Private blnInOutLoading As Boolean = False

    ''' <summary>
    ''' Prepares a value for use inside a quoted SQL literal. Nothing or DBNull becomes an empty
    ''' string, and each single quote is doubled, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value.ToString.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Chooses whom to show, then builds one card row per person. Enabled staff whose current rota
    ''' week has today's start before now and finish after now come first. Any other enabled staff
    ''' member is added only if their latest in/out record is IN. The status, time and photo for
    ''' every card come from that person's latest agHRINOUT row.
    ''' </summary>
    Private Sub PopAttendanceGrid()
        Try
            Select Case Today.DayOfWeek
                Case DayOfWeek.Monday
                    myDay = "MON"
                Case DayOfWeek.Tuesday
                    myDay = "TUE"
                Case DayOfWeek.Wednesday
                    myDay = "WED"
                Case DayOfWeek.Thursday
                    myDay = "THU"
                Case DayOfWeek.Friday
                    myDay = "FRI"
                Case DayOfWeek.Saturday
                    myDay = "SAT"
                Case DayOfWeek.Sunday
                    myDay = "SUN"
            End Select
            ' Rows are cleared but the columns stay, so the grid's column setup below still
            ' matches.
            myAttendTable.Clear()
            arrStaffOther.Clear()
            mySQLString = "SELECT agHRSTAFFHOURS.sSTAFFID as [Staff ID], s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME as [Name] " & _
                          "FROM agHRSTAFFHOURS " & _
                          " INNER JOIN s3STAFF ON agHRSTAFFHOURS.sSTAFFID = s3STAFF.STAFFID WHERE d" & myDay & "START <'" & Format(Now, "HH:mm:ss") & "' AND d" & myDay & "FIN >'" & Format(Now, "HH:mm:ss") & "'"
            Dim arrStaffDetail As New System.Collections.ArrayList()
            Dim recStaff As New ADODB.Recordset
            Dim intCurrentWeek As Integer
            Dim objWeek As Object
            Dim strSignInOut As String
            ' Only enabled staff who also have an agHRSTAFFDETAIL row are considered at all.
            mySQLString = "SELECT STAFFID FROM s3STAFF INNER JOIN agHRSTAFFDETAIL ON s3STAFF.STAFFID = agHRSTAFFDETAIL.sSTAFFID WHERE s3STAFF.ENABLED = 'True' "
            ' A keyset cursor is used so that RecordCount holds the real row count before the
            ' loop.
            recStaff.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            If recStaff.RecordCount > 0 Then
                recStaff.MoveFirst()
                While recStaff.EOF = False
                    ' Works out today's rota week for this person. It is 0 when they have no
                    ' week-1 hours row.
                    intCurrentWeek = s3GBCode.FixNullDbl(GetStaffWeek(recStaff.Fields("STAFFID").Value, Now))

                    ' Matches this person's hours row for the current week where today's start and
                    ' finish bracket the current time. The times are compared as "HH:mm:ss" text,
                    ' which sorts in time order for zero-padded 24-hour values.
                    mySQLString = "SELECT s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS Name, s3STAFF.STAFFID " & _
                                        "FROM s3STAFF INNER JOIN agHRSTAFFDETAIL ON s3STAFF.STAFFID = agHRSTAFFDETAIL.sSTAFFID RIGHT OUTER JOIN agHRSTAFFHOURS ON agHRSTAFFDETAIL.sSTAFFID = agHRSTAFFHOURS.sSTAFFID " & _
                                        " WHERE agHRSTAFFHOURS.sSTAFFID='" & SqlText(recStaff.Fields("STAFFID").Value) & "' AND iWEEK=" & intCurrentWeek.ToString & "AND d" & myDay & "START <'" & _
                                        Format(Now, "HH:mm:ss") & "' AND d" & myDay & "FIN >'" & Format(Now, "HH:mm:ss") & "' "
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    ' ExecuteScalar returns the first column (the name) of the first match, or
                    ' Nothing when no row matches. A matched row whose name is NULL comes back as
                    ' DBNull rather than Nothing, so it still counts as on shift and gets an empty
                    ' name.
                    objWeek = myExec.ExecuteScalar()

                    If Not objWeek Is Nothing Then

                        With arrStaffDetail
                            Dim objStaff As New StaffDetail
                            objStaff.Name = objWeek.ToString
                            objStaff.StaffID = recStaff.Fields("STAFFID").Value
                            objStaff.CurrentWeek = intCurrentWeek
                            arrStaffDetail.Add(objStaff)

                        End With

                    Else
                        ' People not rostered now are set aside and shown only if they are still
                        ' signed in.
                        arrStaffOther.Add(recStaff.Fields("STAFFID").Value)

                    End If
                    recStaff.MoveNext()
                End While
            End If

            ' The recordset is closed here so the same object can be reopened for each person in
            ' the loop below.
            recStaff.Close()

            For iAloop = 0 To arrStaffOther.Count - 1
                ' GetDataField splices its third argument after WHERE, so the ORDER BY makes TOP 1
                ' return the record with the highest SYSHRINOUT. When the person has no records
                ' the result is Nothing, which does not equal "IN", so they are skipped.
                strSignInOut = GetDataField("agHRINOUT", "bSTATUS", "sSTAFFID='" & SqlText(arrStaffOther.Item(iAloop)) & "' ORDER BY SYSHRINOUT DESC")
                If strSignInOut = "IN" Then

                    Dim objStaff As New StaffDetail
                    mySQLString = "SELECT FORENAME + ' ' + SURNAME AS [Name] FROM s3STAFF WHERE STAFFID='" & SqlText(arrStaffOther.Item(iAloop)) & "'"
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    objStaff.Name = myExec.ExecuteScalar()
                    objStaff.StaffID = arrStaffOther.Item(iAloop)
                    arrStaffDetail.Add(objStaff)
                End If
            Next

            ' Exactly one card row is added for each collected person, whatever branch below
            ' applies.
            For iAloop = 0 To arrStaffDetail.Count - 1
                Dim objStaffDetail As New StaffDetail
                With objStaffDetail
                    objStaffDetail = arrStaffDetail.Item(iAloop)
                End With

                ' The record with the highest SYSHRINOUT is treated as the person's most recent
                ' movement.
                mySQLString = "SELECT TOP 1 bSTATUS, dTIME, dDATE FROM agHRINOUT WHERE sSTAFFID = '" & SqlText(objStaffDetail.StaffID) & "' ORDER BY SYSHRINOUT DESC"
                recStaff.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)


                If recStaff.RecordCount > 0 Then
                    Dim rowAttend As DataRow
                    'Get most recent in out entry
                    recStaff.MoveFirst()
                    ' The date and time fields are joined as "dd/MM/yyyy HH:mm:ss" text and parsed
                    ' back with CDate. For example, someone signed IN at 08:00 the previous day,
                    ' viewed at 09:00 today, is 25 hours back, earlier than Now minus 20 hours, so
                    ' they are signed out automatically. Because And evaluates both sides, the
                    ' date parse also runs for OUT records.
                    If recStaff.Fields("bSTATUS").Value = "IN" And CDate(Format(recStaff.Fields("dDATE").Value, "dd/MM/yyyy") & " " & Format(recStaff.Fields("dTIME").Value, "HH:mm:ss")) < Now.AddHours(-20) Then
                        'Assume that if the most recent status was 20 or more hours ago, the user has forgotten to sign out and the system should sign out automatically
                        Dim dteOut As Date = recStaff.Fields("dDATE").Value
                        Dim strWkDay As String = ""
                        Select Case dteOut.DayOfWeek
                            Case DayOfWeek.Monday
                                strWkDay = "MON"
                            Case DayOfWeek.Tuesday
                                strWkDay = "TUE"
                            Case DayOfWeek.Wednesday
                                strWkDay = "WED"
                            Case DayOfWeek.Thursday
                                strWkDay = "THU"
                            Case DayOfWeek.Friday
                                strWkDay = "FRI"
                            Case DayOfWeek.Saturday
                                strWkDay = "SAT"
                            Case DayOfWeek.Sunday
                                strWkDay = "SUN"
                        End Select
                        ' There is no iWEEK condition here, so the finish time comes from
                        ' whichever of the person's hours rows the query returns first.
                        mySQLString = "SELECT d" & strWkDay & "FIN FROM agHRSTAFFHOURS WHERE sSTAFFID='" & SqlText(objStaffDetail.StaffID) & "'"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        Dim myReturn As String = FixNull(myExec.ExecuteScalar).ToString
                        ' When no finish time is stored, 17:00:00 is used as the sign-out time.
                        If myReturn = "" Then
                            myReturn = "17:00:00"
                        End If
                        'sign them out
                        Dim SYSHRINOUT As Long = GetNewSeed(myDad)
                        ' The OUT record is dated on the original sign-in day and timed at that
                        ' day's scheduled finish. For example, IN on a Monday with dMONFIN 17:30
                        ' gives OUT at 17:30 that Monday. The date is written as MM/dd/yyyy.
                        mySQLString = "INSERT INTO agHRINOUT (SYSHRINOUT,sSTAFFID,bSTATUS,dTIME,dDATE) VALUES (" & _
                        SYSHRINOUT.ToString & ",'" & SqlText(objStaffDetail.StaffID) & "','OUT','" & _
                        Format(CDate(myReturn), "HH:mm:ss") & "','" & _
                        Format(recStaff.Fields("dDATE").Value, "MM/dd/yyyy") & "')"
                        myExec.CommandText = mySQLString
                        myExec.Connection = myDad.myOleConnection
                        myExec.ExecuteNonQuery()

                        ' This card shows the generated OUT status and its finish time, with a
                        ' greyed photo.
                        rowAttend = myAttendTable.NewRow
                        rowAttend("Staff ID") = objStaffDetail.StaffID
                        rowAttend("Name") = objStaffDetail.Name
                        rowAttend("Week") = objStaffDetail.CurrentWeek
                        rowAttend("Time") = Format(CDate(myReturn), "HH:mm:ss")
                        rowAttend("Status") = "OUT"
                        Dim imgStaff As Image = GetStaffPic(objStaffDetail.StaffID)
                        If imgStaff Is Nothing Then
                            ' People without a stored photo get the first image in
                            ' ImageCollection1 instead.
                            imgStaff = ImageCollection1.Images.Item(0)
                        End If
                        ' The photo is scaled to 50 pixels high with its aspect ratio kept, e.g.
                        ' 200×400 becomes 25×50.
                        Dim imgStaffPic As New System.Drawing.Bitmap(imgStaff, CInt(imgStaff.Width * (50 / imgStaff.Height)), 50)

                        rowAttend("Staff Picture") = ConvertToGrayscale(imgStaffPic)
                        myAttendTable.Rows.Add(rowAttend)
                    Else
                        rowAttend = myAttendTable.NewRow
                        rowAttend("Staff ID") = objStaffDetail.StaffID
                        rowAttend("Name") = objStaffDetail.Name
                        rowAttend("Week") = objStaffDetail.CurrentWeek
                        ' Time and status are copied straight from the latest record.
                        rowAttend("Time") = Format(recStaff.Fields("dTIME").Value, "HH:mm:ss")
                        rowAttend("Status") = recStaff.Fields("bSTATUS").Value
                        Dim imgStaff As Image = GetStaffPic(objStaffDetail.StaffID)
                        If imgStaff Is Nothing Then
                            imgStaff = ImageCollection1.Images.Item(0)
                        End If
                        Dim imgStaffPic As New System.Drawing.Bitmap(imgStaff, CInt(imgStaff.Width * (50 / imgStaff.Height)), 50)

                        ' Only cards whose status is IN keep a colour photo; every other status is
                        ' greyed.
                        If rowAttend("Status") <> "IN" Then
                            rowAttend("Staff Picture") = ConvertToGrayscale(imgStaffPic)
                        Else
                            rowAttend("Staff Picture") = imgStaffPic
                        End If
                        myAttendTable.Rows.Add(rowAttend)
                    End If
                Else
                    ' Someone with no in/out history is shown as OUT with an empty Time and a
                    ' greyed photo.
                    Dim rowAttend As DataRow
                    rowAttend = myAttendTable.NewRow
                    Dim imgStaff As Image = GetStaffPic(objStaffDetail.StaffID)
                    If imgStaff Is Nothing Then
                        imgStaff = ImageCollection1.Images.Item(0)
                    End If
                    Dim imgStaffPic As New System.Drawing.Bitmap(imgStaff, CInt(imgStaff.Width * (50 / imgStaff.Height)), 50)

                    rowAttend("Staff Picture") = ConvertToGrayscale(imgStaffPic)

                    rowAttend("Staff ID") = objStaffDetail.StaffID
                    rowAttend("Name") = objStaffDetail.Name
                    rowAttend("Week") = objStaffDetail.CurrentWeek
                    rowAttend("Status") = "OUT"
                    myAttendTable.Rows.Add(rowAttend)
                End If


                ' The recordset is closed on every pass so that Open can reuse it for the next
                ' person.
                recStaff.Close()
            Next
            ' Columns(0) is the picture column because PopAttendtable adds "Staff Picture" first,
            ' so repoPic renders the images. The grid only has columns once a data source has
            ' produced them, which is what the count check tests.
            gridAttend.DataSource = myAttendTable
            If gridviewAttend.Columns.Count > 0 Then
                gridviewAttend.Columns(0).ColumnEdit = repoPic
                gridviewAttend.Columns("Name").Visible = False
                gridviewAttend.Columns("Staff ID").Visible = False
            End If
        Catch ex As Exception
            ' Any failure stops the refresh where it happened and shows one message. Rows added
            ' before the failure stay in the table.
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Populating The Attendance Screen", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns which week of a person's repeating rota contains myDate. The rota length is their
    ''' number of agHRSTAFFHOURS rows, and its origin is dWEEKSTART on their iWEEK=1 row. The result
    ''' is 0 when no week-1 row exists, which also covers a person with no hours rows, so the Mod
    ''' below is never reached with a length of 0.
    ''' </summary>
    Public Function GetStaffWeek(ByVal StaffID As String, ByVal myDate As Date) As Integer
        'NB: Assume attendance is always on a monday with a start date of the monday at the start of the week
        Dim iVal As Integer
        Dim lngNumDays As Long = 0
        myExecString = "SELECT COUNT(sSTAFFID) FROM agHRSTAFFHOURS WHERE sSTAFFID='" & SqlText(StaffID) & "'"
        myExec.CommandText = myExecString
        myExec.Connection = myDad.myOleConnection

        ' The number of hours rows is taken as the rota length, e.g. two rows mean a two-week
        ' rota.
        Dim intNumWeeks As Integer = FixNullDbl(myExec.ExecuteScalar)

        myExecString = "SELECT dWEEKSTART FROM agHRSTAFFHOURS WHERE sSTAFFID='" & SqlText(StaffID) & "' AND iWEEK=1"
        myExec.CommandText = myExecString
        myExec.Connection = myDad.myOleConnection

        ' The result is late-bound, so the AddYears calls below resolve at run time. It is Nothing
        ' when there is no week-1 row.
        Dim dteStartDate = myExec.ExecuteScalar
        Dim dteMonday As Object = Nothing

        ' Steps back to the Monday of myDate's week. Any time of day in myDate is kept.
        Select Case myDate.DayOfWeek

            Case DayOfWeek.Monday
                dteMonday = myDate
            Case DayOfWeek.Tuesday
                dteMonday = myDate.AddDays(-1)
            Case DayOfWeek.Wednesday
                dteMonday = myDate.AddDays(-2)
            Case DayOfWeek.Thursday
                dteMonday = myDate.AddDays(-3)
            Case DayOfWeek.Friday
                dteMonday = myDate.AddDays(-4)
            Case DayOfWeek.Saturday
                dteMonday = myDate.AddDays(-5)
            Case DayOfWeek.Sunday
                dteMonday = myDate.AddDays(-6)
        End Select

        If Not dteStartDate Is Nothing And Not dteMonday Is Nothing Then
            iAloop = 1
            ' Adds up the days one anniversary at a time, so each year contributes its own length
            ' of 365 or 366. The remainder from the last anniversary to dteMonday is added after
            ' the loop. For example, a start 400 days back in a 365-day year adds 365 in the loop
            ' and 35 after it, giving 400.
            While dteStartDate.AddYears(iAloop) < dteMonday

                'Get Number of days between start date and how many weeks after start date the current day would be

                lngNumDays += DateDiff(DateInterval.DayOfYear, dteStartDate.AddYears(iAloop - 1), dteStartDate.AddYears(iAloop), , )

                iAloop += 1
            End While
            lngNumDays += DateDiff(DateInterval.DayOfYear, dteStartDate.AddYears(iAloop - 1), dteMonday, , )

            Dim intNumOccurences As Integer
            ' Example for a two-week rota: 21 days from the start gives 21 / 7 + 1 = 4 weeks,
            ' and (4 - 1) Mod 2 + 1 = 2, i.e. week 2. When dWEEKSTART
            ' is a Monday the day count is a multiple of 7, so the division is exact.
            Dim lngNumWeeks As Long = lngNumDays / 7 + 1

            intNumOccurences = Math.Round(lngNumWeeks / intNumWeeks, 0, MidpointRounding.AwayFromZero)


            ' Maps the running week count onto 1 to intNumWeeks, e.g. count 5 on a two-week rota
            ' gives (4 Mod 2) + 1 = 1. VB's Mod keeps the sign of its left operand, so a count of
            ' 0 gives (-1 Mod 2) + 1 = 0.
            iVal = (lngNumWeeks - 1) Mod intNumWeeks + 1
        Else
            iVal = 0
        End If
        Return iVal
    End Function
    ''' <summary>
    ''' Finds a person's photo by joining s3STAFF.SYSID to s3STAFFIMAGES.STAFFID and uses only the
    ''' first matching record. The IMAGE field is written through a binary ADODB stream to a file in
    ''' the working directory, then read back with GDI+. Returns Nothing when there is no image row,
    ''' and callers then use a default picture.
    ''' </summary>
    Private Function GetStaffPic(ByVal StaffID As String) As Image
        Dim rec As New Recordset
        Dim Stream As New ADODB.Stream()
        Dim g As System.Drawing.Image = Nothing
        mySQLString = "SELECT a.*,b.* FROM s3STAFF a INNER JOIN s3STAFFIMAGES b ON a.SYSID=b.STAFFID where a.STAFFID='" & SqlText(StaffID) & "'"
        rec.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)

        If rec.RecordCount > 0 Then

            With Stream
                .Type = StreamTypeEnum.adTypeBinary
                .Open()

                .Write(rec.Fields("IMAGE"))
                ' Every call overwrites the same file name, so two loads must not run at the same
                ' time.
                .SaveToFile("newtempPrint12345.jpg", SaveOptionsEnum.adSaveCreateOverWrite)
                .Close()
            End With
            Using bytImage As FileStream = New FileStream("newtempPrint12345.jpg", FileMode.Open, FileAccess.Read)
                Using tmpImage As Image = System.Drawing.Image.FromStream(bytImage)
                    ' The image is copied into a new Bitmap before the Using blocks end. A GDI+
                    ' image loaded from a stream needs that stream for its lifetime, so the copy
                    ' lets the file and the source image be released.
                    g = New Bitmap(tmpImage)
                End Using
            End Using
        End If
        rec.Close()

        Return g


    End Function

    ''' <summary>
    ''' Runs "SELECT TOP 1 field FROM table WHERE where", inserting each argument exactly as given.
    ''' Callers can therefore append ORDER BY to choose which row comes first. Returns Nothing when
    ''' no row matches.
    ''' </summary>
    Public Function GetDataField(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As String
        Dim mReturn As String = ""

        mySQLString = "SELECT TOP 1 " & myField & " FROM " & myTable & " WHERE " & myWhere
        myExec.CommandText = mySQLString
        myExec.Connection = myDad.myOleConnection
        mReturn = myExec.ExecuteScalar
        Return mReturn

    End Function

    ''' <summary>
    ''' Defines the attendance columns only if the table has none, so repeated calls add nothing.
    ''' The picture column must stay first because PopAttendanceGrid attaches the image editor to
    ''' Columns(0). Time is captioned "Start".
    ''' </summary>
    Private Sub PopAttendtable()
        If myAttendTable.Columns.Count = 0 Then


            Dim Column As New DataColumn
            Column.ColumnName = "Staff Picture"
            Column.DataType = GetType(System.Drawing.Image)
            Column.Caption = "Staff Picture"
            myAttendTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "Staff ID"
            Column.DataType = GetType(System.String)
            Column.Caption = "Staff ID"
            myAttendTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "Name"
            Column.DataType = GetType(System.String)
            Column.Caption = "Name"
            myAttendTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "Status"
            Column.DataType = GetType(System.String)
            Column.Caption = "Status"
            myAttendTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "Time"
            Column.DataType = GetType(System.String)
            Column.Caption = "Start"
            myAttendTable.Columns.Add(Column)

            Column = New DataColumn
            Column.ColumnName = "Week"
            Column.DataType = GetType(System.Int32)
            Column.Caption = "Week"
            myAttendTable.Columns.Add(Column)

        End If
    End Sub
    ''' <summary>
    ''' The columns must exist before PopAttendanceGrid assigns row values by column name.
    ''' </summary>
    Private Sub frmHRTimeAndAttendance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopAttendtable()
        PopAttendanceGrid()
    End Sub


    ''' <summary>
    ''' Shows the Status field in bold on every card; the match is on the column caption.
    ''' </summary>
    Private Sub gridviewAttend_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gridviewAttend.CustomDrawCardFieldValue
        If e.Column.Caption = "Status" Then
            e.Appearance.Font = New Font("Tahoma", 9, FontStyle.Bold, GraphicsUnit.Point)
        End If
    End Sub

    ''' <summary>
    ''' Paints each card's caption with a vertical gradient. Green means IN. Otherwise, an
    ''' agHRSTAFFATTENDANCE record covering now (the person's own or one with sSTAFFID '-1') colours
    ''' the card by absence type. With no such record, the expected start time decides between red
    ''' and grey. The person's name is then drawn over the gradient.
    ''' </summary>
    Private Sub gridviewAttend_CustomDrawCardCaption(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Card.CardCaptionCustomDrawEventArgs) Handles gridviewAttend.CustomDrawCardCaption
        Try
            Dim brushBack As Brush = Nothing

            If gridviewAttend.GetDataRow(e.RowHandle).Item("Status").ToString = "IN" Then
                brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Green, Color.White, Drawing2D.LinearGradientMode.Vertical)
            Else
                ' Between a personal record and a '-1' record, TOP 1 with ORDER BY sSTAFFID picks
                ' whichever ID sorts first as text.
                mySQLString = "SELECT TOP 1 sTYPE FROM agHRSTAFFATTENDANCE WHERE (sSTAFFID='" & SqlText(gridviewAttend.GetDataRow(e.RowHandle).Item("Staff ID")) & "' OR sSTAFFID='-1') " & _
                "AND dSTART <'" & Format(Now, "MM/dd/yyyy HH:mm:ss") & "' AND dEND >'" & Format(Now, "MM/dd/yyyy HH:mm:ss") & "' ORDER BY sSTAFFID"
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                Dim strAttend As String = myExec.ExecuteScalar()
                ' VB treats Nothing and "" as equal here, so a missing or empty type falls through
                ' to the expected-start check.
                If strAttend <> Nothing Then
                    Dim strType As String = strAttend
                    Select Case strType
                        Case "Holiday"
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Blue, Color.White, Drawing2D.LinearGradientMode.Vertical)
                        Case "Illness"
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Yellow, Color.White, Drawing2D.LinearGradientMode.Vertical)
                        Case "Training"
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Brown, Color.White, Drawing2D.LinearGradientMode.Vertical)
                        Case "Maternity/Paternity"
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Pink, Color.White, Drawing2D.LinearGradientMode.Vertical)
                        Case "Unauthorised"
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Red, Color.White, Drawing2D.LinearGradientMode.Vertical)
                    End Select

                Else
                    ' The column is built from myDay, the weekday code from the most recent grid
                    ' refresh.
                    mySQLString = "SELECT TOP 1 d" & myDay & "START FROM agHRSTAFFHOURS WHERE (sSTAFFID='" & SqlText(gridviewAttend.GetDataRow(e.RowHandle).Item("Staff ID")) & "' OR sSTAFFID='-1') " & _
                "AND dSTART <'" & Format(Now, "MM/dd/yyyy HH:mm:ss") & "' AND dEND >'" & Format(Now, "MM/dd/yyyy HH:mm:ss") & "' ORDER BY sSTAFFID"
                    myExec.CommandText = mySQLString
                    myExec.Connection = myDad.myOleConnection
                    Dim strExpectedIN As String = FixNull(myExec.ExecuteScalar)
                    If strExpectedIN <> "" Then
                        ' Red when the expected start is more than an hour ago, judged on
                        ' "HH:mm:ss" text. With a start of 08:00:00, at 09:30 the comparison is
                        ' against 08:30:00, giving red. At 08:45 it is against 07:45:00, giving
                        ' grey.
                        If Format(CDate(strExpectedIN), "HH:mm:ss") < Format(Now.AddHours(-1), "HH:mm:ss") Then
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Red, Color.White, Drawing2D.LinearGradientMode.Vertical)
                        Else
                            brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Gray, Color.White, Drawing2D.LinearGradientMode.Vertical)
                        End If
                    Else
                        ' Red when no expected start time is found.
                        brushBack = e.Cache.GetGradientBrush(e.Bounds, Color.Red, Color.White, Drawing2D.LinearGradientMode.Vertical)
                    End If
                End If
            End If
            ' Draws a raised border, fills the area one pixel inside it, then narrows the text
            ' area by two pixels on each side.
            Dim bound As Rectangle = e.Bounds
            ControlPaint.DrawBorder3D(e.Graphics, bound, Border3DStyle.RaisedInner)
            bound.Inflate(-1, -1)
            e.Graphics.FillRectangle(brushBack, bound)
            bound.Inflate(-2, 0)
            Dim isSelected As Boolean = (e.RowHandle = gridviewAttend.FocusedRowHandle)
            Dim brush As Brush = CType(IIf(isSelected, Brushes.Black, Brushes.Black), Brush)
            e.Appearance.DrawString(e.Cache, gridviewAttend.GetDataRow(e.RowHandle).Item("Name").ToString, bound, brush)
            ' Marking the event handled stops the grid from drawing its own caption over this one.
            e.Handled = True
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Drawing An Attendance Card", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Pages are matched by their tab text. Opening Staff Movements sets the filter controls to
    ''' today, from five hours ago until now. It then reloads both combos and shows the log with
    ''' whatever is left in myFilter, which is empty unless a filter load failed.
    ''' </summary>
    Private Sub tabAttend_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabAttend.SelectedPageChanged
        Dim page As String = e.Page.Text
        Select Case page
            Case "Current Staff"
                PopAttendanceGrid()
            Case "Staff Movements"
                timeeditFrom.EditValue = Format(Now.AddHours(-5), "HH:mm:ss")
                timeeditTo.EditValue = Format(Now, "HH:mm:ss")
                dateeditFrom.EditValue = Format(Now, "dd/MM/yyyy")
                dateeditTo.EditValue = Format(Now, "dd/MM/yyyy")
                PopMovementCombos()
                PopStaffMovements()
        End Select
    End Sub
    ''' <summary>
    ''' Loads in/out records joined to staff and department, plus any conditions in myFilter. The
    ''' RIGHT OUTER JOIN keeps movements that have no matching staff or department, and those rows
    ''' show empty Name and Department.
    ''' </summary>
    Private Sub PopStaffMovements()
        Try
            ' The flag stays set during rebinding and is cleared in Finally even when loading
            ' fails.
            blnInOutLoading = True
            myMovementTable.Clear()
            Dim mySQLString As String = "SELECT agHRINOUT.SYSHRINOUT, s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS Name, agHRINOUT.sSTAFFID AS [Staff ID], agHRINOUT.bSTATUS " & _
            "AS Status, s3STAFFDEPARTMENTS.DEPARTMENT AS Department, agHRINOUT.dTIME AS Time, agHRINOUT.dDATE AS Date, agHRINOUT.sMODIFIEDBY AS [Modified By]" & _
            "FROM s3STAFFDEPARTMENTS INNER JOIN s3STAFF ON s3STAFFDEPARTMENTS.SYSID = s3STAFF.DEPARTMENT RIGHT OUTER JOIN agHRINOUT ON s3STAFF.STAFFID = agHRINOUT.sSTAFFID " & _
            " WHERE sSTAFFID IS NOT NULL " & myFilter

            Dim sqlDA As New OleDb.OleDbDataAdapter(mySQLString, myDad.myOleConnection)
            ' The table was cleared first, so Fill does not duplicate rows. Its columns come from
            ' the first Fill.
            sqlDA.Fill(myMovementTable)

            gridMovement.DataSource = myMovementTable
            ' Hides the key columns and shows Time and Date through editors using the standard "T"
            ' (long time) and "d" (short date) formats. New editor items are created on every
            ' reload.
            If gridviewMovement.Columns.Count > 0 Then
                gridviewMovement.Columns("Staff ID").Visible = False
                gridviewMovement.Columns("SYSHRINOUT").Visible = False
                Dim repoItemTimeEdit As New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
                repoItemTimeEdit.Mask.EditMask = "T"
                repoItemTimeEdit.DisplayFormat.FormatString = "T"
                repoItemTimeEdit.EditFormat.FormatString = "T"
                repoItemTimeEdit.Mask.UseMaskAsDisplayFormat = True
                gridviewMovement.Columns("Time").ColumnEdit = repoItemTimeEdit

                Dim repoItemDateEdit As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
                repoItemDateEdit.Mask.EditMask = "d"
                repoItemDateEdit.DisplayFormat.FormatString = "d"
                repoItemDateEdit.EditFormat.FormatString = "d"
                repoItemDateEdit.Mask.UseMaskAsDisplayFormat = True
                gridviewMovement.Columns("Date").ColumnEdit = repoItemDateEdit

            End If

        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Populating Staff Movements", "Error", False, False)

        Finally
            blnInOutLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Refills both filter combos from the database. The department list comes first. The second
    ''' query reuses the same recordset, adding each staff name to comboStaff and its ID to
    ''' arrStaffID in the same order. Each part has its own error message, so a failed department
    ''' load still lets the staff list load.
    ''' </summary>
    Private Sub PopMovementCombos()
        Dim mySQLString As String = "SELECT DEPARTMENT FROM s3STAFFDEPARTMENTS"
        Dim recDepts As New ADODB.Recordset
        Try
            comboDepts.Properties.Items.Clear()
            comboStaff.Properties.Items.Clear()
            recDepts.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            If recDepts.RecordCount > 0 Then
                recDepts.MoveFirst()
                While recDepts.EOF = False
                    comboDepts.Properties.Items.Add(recDepts.Fields("DEPARTMENT").Value)
                    recDepts.MoveNext()
                End While
            End If
            recDepts.Close()
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Retrieving Staff Departments", "Error", False, False)
        End Try

        mySQLString = "SELECT STAFFID, FORENAME + ' ' +  SURNAME AS [Name] FROM s3STAFF WHERE ENABLED= 'True'"
        Try
            arrStaffID.Clear()
            recDepts.Open(mySQLString, myDad.myConnection, ADODB.CursorTypeEnum.adOpenKeyset)
            If recDepts.RecordCount > 0 Then
                recDepts.MoveFirst()
                While recDepts.EOF = False
                    comboStaff.Properties.Items.Add(recDepts.Fields("Name").Value)
                    arrStaffID.Add(recDepts.Fields("STAFFID").Value)
                    recDepts.MoveNext()
                End While
            End If
            recDepts.Close()
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Retrieving Staff Information", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the From/To range is not reversed, then builds myFilter from every control that
    ''' has a value. The movements log is reloaded only if at least one condition was added, after
    ''' which the flag and filter text are reset so the next click starts fresh.
    ''' </summary>
    Private Sub bttnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnFilter.Click
        If dateeditTo.EditValue < dateeditFrom.EditValue Then
            s3GBCode.cMsgBoxOK("OK", "Date To cannot be earlier than Date From", "Error", False, False)
            Exit Sub
        ElseIf dateeditTo.EditValue = dateeditFrom.EditValue And timeeditTo.EditValue < timeeditFrom.EditValue Then
            s3GBCode.cMsgBoxOK("OK", "Time To cannot be earlier than Time From", "Error", False, False)
            Exit Sub
        End If
        Try
            If comboStaff.EditValue <> "" Then
                blnFilter = True
                ' The selected index of the staff combo gives the ID from arrStaffID.
                myFilter += "AND sSTAFFID ='" & SqlText(arrStaffID.Item(comboStaff.SelectedIndex)) & "' "
            End If
            If comboDepts.EditValue <> "" Then
                blnFilter = True
                myFilter += "AND s3STAFFDEPARTMENTS.DEPARTMENT ='" & SqlText(comboDepts.EditValue) & "' "
            End If
            If Not timeeditTo.EditValue Is Nothing And Not dateeditTo.EditValue Is Nothing Then
                blnFilter = True
                ' The bound is written as "HH:mm:ss MM/dd/yyyy" text and compared against the
                ' dTIME + ' ' + dDATE concatenation as text.
                myFilter += "AND dTIME + ' ' + dDATE <='" & Format(CDate(timeeditTo.EditValue), "HH:mm:ss") & " " & Format(CDate(dateeditTo.EditValue), "MM/dd/yyyy") & "' "
            End If
            If Not timeeditFrom.EditValue Is Nothing And Not dateeditFrom.EditValue Is Nothing Then
                blnFilter = True
                myFilter += "AND dTIME + ' ' + dDATE >='" & Format(CDate(timeeditFrom.EditValue), "HH:mm:ss") & " " & Format(CDate(dateeditFrom.EditValue), "MM/dd/yyyy") & "' "
            End If
            If comboStatus.EditValue <> "" Then
                blnFilter = True
                myFilter += "AND bSTATUS ='" & SqlText(comboStatus.EditValue) & "' "
            End If
            If blnFilter = True Then
                PopStaffMovements()
                blnFilter = False
                myFilter = ""
            End If


        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Filtering Staff Movements", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the combos, sets the range to the last hour up to now, and reloads the whole log with
    ''' no conditions. The new control values only take effect when Filter is pressed.
    ''' </summary>
    Private Sub bttnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnClear.Click
        comboStaff.Text = ""
        comboDepts.Text = ""
        comboStatus.Text = ""
        timeeditFrom.EditValue = Format(Now.AddHours(-1), "HH:mm:ss")
        dateeditFrom.EditValue = Now
        timeeditTo.EditValue = Now
        dateeditTo.EditValue = Now
        myFilter = ""
        PopStaffMovements()
    End Sub

    ''' <summary>
    ''' Accepts an edited Time or Date only if it falls between the nearest rows above and below for
    ''' the same person. If it does, UpdateMovement saves it; otherwise an error is shown and the
    ''' grid is reloaded, which drops the edit. Neighbours are found by grid position, so the check
    ''' reflects time order only when the view lists each person's records in time order.
    ''' </summary>
    Private Sub gridviewMovement_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gridviewMovement.CellValueChanged
        Try

            If blnInOutLoading = False Then
                ' A value of Nothing (the minimum Date) marks that no earlier row for this person
                ' was found.
                Dim dblBefore As Date = Nothing

                iAloop = e.RowHandle - 1
                While iAloop >= 0 And dblBefore = Nothing
                    If gridviewMovement.GetDataRow(iAloop).Item("Staff ID") = gridviewMovement.GetDataRow(e.RowHandle).Item("Staff ID") Then
                        dblBefore = Format(CDate(gridviewMovement.GetDataRow(iAloop).Item("Date")), "dd/MM/yyyy") & " " & Format(CDate(gridviewMovement.GetDataRow(iAloop).Item("Time")), "HH:mm:ss")
                    End If
                    iAloop -= 1
                End While

                iAloop = e.RowHandle + 1
                Dim dblAfter As Date = Nothing
                While iAloop < gridviewMovement.RowCount And dblAfter = Nothing
                    If gridviewMovement.GetDataRow(iAloop).Item("Staff ID") = gridviewMovement.GetDataRow(e.RowHandle).Item("Staff ID") Then
                        dblAfter = Format(CDate(gridviewMovement.GetDataRow(iAloop).Item("Date")), "dd/MM/yyyy") & " " & Format(CDate(gridviewMovement.GetDataRow(iAloop).Item("Time")), "HH:mm:ss")
                    End If
                    iAloop += 1
                End While
                If dblBefore <> Nothing Then
                    If dblAfter <> Nothing Then
                        If Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Date")), "dd/MM/yyyy") & " " & Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Time")), "HH:mm:ss") >= dblBefore Then
                            If Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Date")), "dd/MM/yyyy") & " " & Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Time")), "HH:mm:ss") <= dblAfter Then
                                UpdateMovement(e.RowHandle)
                            Else
                                s3GBCode.cMsgBoxOK("OK", "Cannot Modify To A Time After A Later Sign In/Out", "Error", False, False)
                                PopStaffMovements()
                            End If
                        Else
                            s3GBCode.cMsgBoxOK("OK", "Cannot Modify To A Time Before A Previous Sign In/Out", "Error", False, False)
                            PopStaffMovements()
                        End If
                    Else
                        If Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Date")), "dd/MM/yyyy") & " " & Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Time")), "HH:mm:ss") >= dblBefore Then
                            UpdateMovement(e.RowHandle)
                        Else
                            s3GBCode.cMsgBoxOK("OK", "Cannot Modify To A Time Before A Previous Sign In/Out", "Error", False, False)
                            PopStaffMovements()
                        End If
                    End If
                ElseIf dblAfter <> Nothing Then
                    If Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Date")), "dd/MM/yyyy") & " " & Format(CDate(gridviewMovement.GetDataRow(e.RowHandle).Item("Time")), "HH:mm:ss") <= dblAfter Then
                        UpdateMovement(e.RowHandle)
                    Else
                        s3GBCode.cMsgBoxOK("OK", "Cannot Modify To A Time After A Later Sign In/Out", "Error", False, False)
                        PopStaffMovements()
                    End If
                Else
                    ' With no other rows for this person in the grid, the edit is saved without
                    ' any check.
                    UpdateMovement(e.RowHandle)
                End If
            End If
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There Was An Error Modifying The Staff Movement Information", "Error", False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the edited time and date to the database and stamps sMODIFIEDBY with the current
    ''' user's name. The name is built from two GetDataField lookups on USERID, and the same name is
    ''' copied into the grid's Modified By cell.
    ''' </summary>
    Private Sub UpdateMovement(ByVal RowHandle As Integer)
        Dim strSignedInBy As String = GetDataField("s3STAFF", "FORENAME", "USERID=" & myDad.UserId.ToString) & " " & GetDataField("s3STAFF", "SURNAME", "USERID=" & myDad.UserId.ToString)
        myExecString = "UPDATE agHRINOUT SET sMODIFIEDBY='" & SqlText(strSignedInBy) & "', dTIME='" & Format(gridviewMovement.GetDataRow(RowHandle).Item("Time"), "HH:mm:ss") & "', dDATE='" & Format(gridviewMovement.GetDataRow(RowHandle).Item("Date"), "MM/dd/yyyy") & "' WHERE SYSHRINOUT=" & gridviewMovement.GetDataRow(RowHandle).Item("SYSHRINOUT").ToString
        myExec.CommandText = myExecString
        myExec.Connection = myDad.myOleConnection
        myExec.ExecuteNonQuery()
        ' RowHandle is used as the table row index, which refers to the same row only while the
        ' view's row order matches the table's.
        myMovementTable.Rows(RowHandle).Item("Modified By") = strSignedInBy
    End Sub

    ''' <summary>
    ''' Only the Time and Date columns can be edited; the view's Editable flag is switched as focus
    ''' moves between columns.
    ''' </summary>
    Private Sub gridviewMovement_FocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles gridviewMovement.FocusedColumnChanged
        If e.FocusedColumn.Caption = "Time" Or e.FocusedColumn.Caption = "Date" Then
            gridviewMovement.OptionsBehavior.Editable = True
        Else
            gridviewMovement.OptionsBehavior.Editable = False
        End If
    End Sub

    ''' <summary>
    ''' Opens help for the hovered control, using its Text as the topic. The topic falls back to
    ''' "Help" when the text is empty or cannot be read.
    ''' </summary>
    Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strHelp As String
        Try
            strHelp = sender.text
        Catch ex As Exception
            strHelp = "Help"
        End Try
        If strHelp = "" Then strHelp = "Help"
        ShowHelp(Me.Name, sender.Name, myDad, strHelp, Nothing)
    End Sub

    ''' <summary>
    ''' Walks the control tree recursively and attaches DoHelp to every control's MouseHover. Each
    ''' call adds the handler again, so a second pass would attach it twice.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As Control)
        For Each cont As Control In ParentCont.Controls

            If cont.Controls.Count > 0 Then ItterateControls(cont)
            Try
                AddHandler cont.MouseHover, AddressOf DoHelp
            Catch excErr As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' A second Load handler that wires up the hover help for every control on the form.
    ''' </summary>
    Private Sub frmGen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ItterateControls(Me)
    End Sub

End Class
