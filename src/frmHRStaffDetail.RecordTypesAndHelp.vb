' This partial form holds small record types for departments, outlets, training entries, staff
' details and education, plus handlers for third-party training, hover help and flex-time panels.
' For third-party training, the end-time handler keeps the end at or after the start and decides
' whether the half-day radio is visible. The save handler then reads that radio and writes four
' linked rows through the shared myExec command on myDad's connection. On load, every control gets
' a MouseHover handler that opens help. BuildCalendarTable defines the columns of tableCalendar
' and must run only once, since DataTable rejects duplicate column names.
Imports System.Data.OleDb
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    'create a retail object that can be accessed by all sub/functions

    'create a variable to use as a loop counter

    Private Structure Departments
        Friend Name As String
        Friend SYSID As Long
    End Structure
    'create a retail object for each table.
    Private Structure RetailOutlet
        Friend SYSID As Long
        Friend Name As String
    End Structure
    ''' <summary>
    ''' An immutable training entry: values are set only in the constructor and exposed through
    ''' read-only properties. In VB, Date and DateTime are the same type, so the constructor's
    ''' DateTime arguments are stored without conversion.
    ''' </summary>
    Public Class TrainingRecord
        Private _SYSID As Long
        Private _Name As String
        Private _StartDate As Date
        Private _EndDate As Date
        Public Sub New(ByVal SYSID As Long, ByVal Name As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime)
            _SYSID = SYSID
            _Name = Name
            _StartDate = StartDate
            _EndDate = EndDate
        End Sub
        ReadOnly Property SYSID() As Long
            Get
                SYSID = _SYSID
            End Get
        End Property
        ReadOnly Property Name() As String
            Get
                Name = _Name
            End Get
        End Property
        ReadOnly Property StartDate() As Date
            Get
                StartDate = _StartDate
            End Get
        End Property
        ReadOnly Property EndDate() As Date
            Get
                EndDate = _EndDate
            End Get
        End Property
    End Class
    Public Structure StaffGeneralInfo
        Friend Title As String
        Friend Forename As String
        Friend Surname As String
        Friend Address1 As String
        Friend Address2 As String
        Friend Address3 As String
        Friend Address4 As String
        Friend PostCode As String
        Friend HomePhone As Integer
        Friend MobilePhone As Integer
        Friend EMail As String
        Friend Role As String
        Friend JobTitle As String
        Friend EContact As String
        Friend EAddress1 As String
        Friend EAddress2 As String
        Friend EAddress3 As String
        Friend EAddress4 As String
        Friend EPostCode As String
        Friend ERelationship As String
        Friend Enabled As Boolean
        Friend CanSell As Boolean
        Friend NINumber As String
        Friend Department As String
        Friend Division As String
        Friend LineManager As String
        Friend DOB As String
        Friend Salary As Long
        Friend TimeType As String
        Friend Rate As String
        Friend EmpType As String
        Friend LeaveEntitlement As Integer
        Friend ID As String
        Friend Notes As String
        Friend FlexTime As Boolean
        Friend HoursAWeek As Integer
        Friend OverTimeLimit As Integer
    End Structure
    Public Structure EducationInfo
        Friend Type As String
        Friend Location As String
        Friend Subject As String
        Friend Level As String
        Friend DateAttained As Date
    End Structure
    Private Sub time3rdEnd_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles time3rdEnd.EditValueChanged
        ' Each date editor supplies the day and its time editor the clock, joined into one
        ' DateTime. If the start falls after the end, the end is moved to the start. Should that
        ' assignment raise this handler again, the start no longer exceeds the end, so nothing
        ' changes a second time.
        If CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")) > CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss")) Then
            date3rdEnd.DateTime = date3rdStart.DateTime
            time3rdEnd.Time = time3rdStart.Time
        End If
        ' DateDiff with Day counts calendar-day boundaries crossed, not 24-hour spans. For
        ' example, Mon 09:00 to Tue 17:00 gives 1 and shows the radio, a same-day range gives 0
        ' and also shows it, and Mon to Wed gives 2 and hides it.
        If DateDiff(DateInterval.Day, CDate(Format(date3rdStart.EditValue, "yyyy-MM-dd") & " " & Format(time3rdStart.EditValue, "HH:mm:ss")), CDate(Format(date3rdEnd.EditValue, "yyyy-MM-dd") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss"))) <= 1 Then
            'its a half day, so show the day parameter stuff
            radio3rdDay.Visible = True
        Else
            'not a half day .. dont show day radio
            radio3rdDay.Visible = False
        End If
    End Sub
    Private Sub bttnSave3rdParty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnSave3rdParty.Click

        'save a given training event for a given staff member.
        Dim myHalfDay As Boolean
        Dim seedID As Long
        Dim seedID2 As Long
        Try
            myHalfDay = False
            ' And evaluates both sides. Index 1 means a half day, and a choice left on a hidden
            ' radio is ignored.
            If radio3rdDay.Visible = True And radio3rdDay.SelectedIndex = 1 Then
                myHalfDay = True
            End If
            '1st create a basic training course record, then a training event, then link this to the student
            'all will have to be created as "3rd party"
            seedID = GetNewSeed(myDad)
            ' The course row gets a fresh seed as its key. Levels are -1 and days, hours and
            ' minutes are 0. CInt of a Boolean gives -1 for True and 0 for False, so bPAYED and
            ' bHALFDAY store -1 or 0.
            myExecString = "INSERT INTO agHRTRAININGCOURSES " & _
                    "(SYSHRTRAININGCOURSES,sCOURSENAME,iLEVELS,iDAYS,iHOURS,iMINS, " & _
                    "bPAYED,bHALFDAY) " & _
                    "VALUES (" & seedID.ToString & ",?,-1,0,0,0," & CInt(chk3rdPayed.Checked) & "," & CInt(myHalfDay) & ")"
            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.Parameters.Clear()
            ' OleDb placeholders are positional. The "?" name is ignored, and the order of
            ' AddWithValue calls must match the order of the ? marks.
            myExec.Parameters.AddWithValue("?", txt3rdName.Text)
            myExec.ExecuteNonQuery()
            myExec.Parameters.Clear()

            seedID2 = GetNewSeed(myDad)
            ' The event row points to the course through seedID and stores the dates as MM/dd/yyyy
            ' text in quotes. It needs no parameters because the earlier Clear left none.
            myExecString = "INSERT INTO agHRTRAININGEVENTS (SYSHRTRAININGEVENTS, iCOURSEID,dSTART,dEND,iOCCURENCE) VALUES (" & seedID2.ToString & "," & seedID.ToString & ",'" & Format(date3rdStart.EditValue, "MM/dd/yyyy") & " " & Format(time3rdStart.EditValue, "HH:mm:ss") & "','" & Format(date3rdEnd.EditValue, "MM/dd/yyyy") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss") & "',1)"
            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.ExecuteNonQuery()

            ' This row links the event to the staff member with level -1. If() turns a Nothing
            ' myStaffID into an empty string.
            myExecString = "INSERT INTO agHRSTAFFTRAINING (SYSHRSTAFFTRAINING, iEVENTID, sSTAFFID, iLEVELID) VALUES (" & GetNewSeed(myDad).ToString & "," & seedID2.ToString & ",?,-1)"
            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.Parameters.Clear()
            myExec.Parameters.AddWithValue("?", If(myStaffID, ""))
            myExec.ExecuteNonQuery()
            myExec.Parameters.Clear()

            ' The attendance row is typed 'Training'. Its three placeholders are filled in order:
            ' staff ID, authoriser name, course name.
            myExecString = "INSERT INTO agHRSTAFFATTENDANCE (SYSHRSTAFFATTENDANCE, sSTAFFID, dSTART, dEND, sTYPE, sAUTHORISEDBY, sNAME, bPAYED, bHALFDAY) VALUES (" & GetNewSeed(myDad).ToString & ",?,'" & Format(date3rdStart.EditValue, "MM/dd/yyyy") & " " & Format(time3rdStart.EditValue, "HH:mm:ss") & "','" & Format(date3rdEnd.EditValue, "MM/dd/yyyy") & " " & Format(time3rdEnd.EditValue, "HH:mm:ss") & "','Training',?,?," & CInt(chk3rdPayed.Checked) & "," & CInt(myHalfDay) & ")"
            ' The authoriser is the current user's forename and surname, joined with no separator.
            Dim myAuthName As String = GetDataField("s3STAFF", "FORENAME", "USERID=" & myDad.UserId.ToString) & GetDataField("s3STAFF", "SURNAME", "USERID=" & myDad.UserId.ToString)
            myExec.CommandText = myExecString
            myExec.Connection = myDad.myOleConnection
            myExec.Parameters.Clear()
            myExec.Parameters.AddWithValue("?", If(myStaffID, ""))
            myExec.Parameters.AddWithValue("?", myAuthName)
            myExec.Parameters.AddWithValue("?", txt3rdName.Text)
            myExec.ExecuteNonQuery()
            myExec.Parameters.Clear()
            ' The name is cleared and the course list refreshed only after all four inserts
            ' succeed. On an error the typed name stays in place.
            txt3rdName.Text = ""
            Call PopStaffCurrentCourses()


        Catch ex As Exception
            ' Leftover parameters are cleared so they don't carry into the next use of the shared
            ' myExec.
            If myExec IsNot Nothing Then
                myExec.Parameters.Clear()
            End If
            cMsgBoxOK("OK", "There was an error saving the third party training", "Error", False, False)
        End Try

    End Sub
    ''' <summary>
    ''' sender is Object, so Text and Name are read late-bound. A sender with no Text, or an empty
    ''' one, falls back to "Help" as the title.
    ''' </summary>
    Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strText As String
        Try
            strText = sender.text
        Catch ex As Exception
            strText = "Help"
        End Try
        If strText = "" Then
            strText = "Help"
        End If
        ShowHelp(Me.Name, sender.Name, myDad, strText, Nothing)
    End Sub
    ''' <summary>
    ''' This walks depth-first, reaching nested children before attaching the handler to each
    ''' control, so every nesting level gets hover help. Calling it twice would attach DoHelp twice,
    ''' and help would then run twice per hover.
    ''' </summary>
    Private Sub ItterateControls(ByVal ParentCont As Control)
        'Shortcuts to docs
        'add a handler to every control on the screen.


        Dim ctrl As Control
        Dim ex As Exception

        For Each ctrl In ParentCont.Controls

            If ctrl.Controls.Count > 0 Then
                ItterateControls(ctrl)
            End If
            Try
                AddHandler ctrl.MouseHover, AddressOf DoHelp
            Catch ex
            End Try
        Next

    End Sub
    Private Sub frmGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ItterateControls(Me)
    End Sub
    ''' <summary>
    ''' The table has a DateTime "Date" column, then string columns "1" through "31" (one per
    ''' possible day of a month), then a Boolean "IsNewYear", for 33 columns in all.
    ''' </summary>
    Private Sub BuildCalendarTable()
        Dim separatorLine As DataColumn
        separatorLine = New DataColumn
        With separatorLine
            .Caption = "Date"
            .ColumnName = "Date"
            .DataType = System.Type.GetType("System.DateTime")
        End With
        tableCalendar.Columns.Add(separatorLine)
        For iAloop = 1 To 31
            separatorLine = New DataColumn
            With separatorLine
                .Caption = iAloop.ToString
                .ColumnName = iAloop.ToString
                .DataType = System.Type.GetType("System.String")
            End With
            tableCalendar.Columns.Add(separatorLine)
        Next
        separatorLine = New DataColumn
        With separatorLine
            .Caption = "IsNewYear"
            .ColumnName = "IsNewYear"
            .DataType = System.Type.GetType("System.Boolean")
        End With
        tableCalendar.Columns.Add(separatorLine)
    End Sub

    ''' <summary>
    ''' Both flex panels show or hide together, following the checkbox.
    ''' </summary>
    Private Sub chkFlex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFlex.CheckedChanged

        'show the appropriate stuff if there is flex time.

        pnlFlex.Visible = chkFlex.Checked
        pnlReqFlex.Visible = chkFlex.Checked
    End Sub
End Class
