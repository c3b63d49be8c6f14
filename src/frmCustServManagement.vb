' Shows a help desk department's job completion performance as a per-user grid and a chart,
' reading job, status and staff tables through ADO recordsets and OleDb scalar commands. On load
' it looks up the completed status key, prepares the chart's bound table, reads the department's
' users into arrDeptUsers and builds one UserRecord per user for the grid. After that, grid
' selection changes redraw the chart for the selected users, and the caller can switch to a
' department-wide view. Most counts come from opening a recordset and reading RecordCount, and
' most job queries get a shared exclusion clause of status keys appended. Much state lives in
' shared fields (the date range, the running counts, the iAloop counter and the command object),
' so call order matters; for example, the completed status key must be set before any grid or
' chart query runs.
Option Explicit On 

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports ADODB
''' <summary>
''' Grid rows come from arrDeptUsers in query order, and GetFocusedRowSYSID maps the focused row
''' handle straight back to that array, so the grid has to be unsorted and ungrouped while that
''' lookup runs.
''' </summary>
Public Class frmCustServManagement

#Region "variables and properties"
    ''' <summary>
    ''' Department key appended to nearly every job query; it is also used to look up the department
    ''' name and its target percentage.
    ''' </summary>
    Public myDeptID As Long

    ''' <summary>
    ''' Supplies the ADO connection (myConnection) used to open recordsets and the OleDb connection
    ''' (myOleConnection) used for scalar commands; the load handler uses both, so this must be set
    ''' before the form loads.
    ''' </summary>
    Public myDad As frmBellerophon
    ''' <summary>
    ''' One command object reused by GetDataField, PopChart and PopDeptInfo; each use overwrites
    ''' CommandText and Connection before executing.
    ''' </summary>
    Private myExec As New System.Data.OleDb.OleDbCommand
    Private mySqlString As String
    Private myUserCount As Integer
    ''' <summary>
    ''' Filled by GetUsers; its index order is the order of rows in arrayUsers, and so of grid row
    ''' handles while the grid is unsorted.
    ''' </summary>
    Private arrDeptUsers() As DeptUsers
    ''' <summary>
    ''' Loop counter shared by GetUsers, PopUserGrid, PopChart and UpdateUserChart; a method that
    ''' loops on it must not call another method that also loops on it.
    ''' </summary>
    Private iAloop As Integer
    ''' <summary>
    ''' Key of the status whose sSTATUS is COMPLETED; every completed and not-completed split
    ''' compares iSTATUS with it.
    ''' </summary>
    Private myCompSYSID As Integer
    ''' <summary>
    ''' Extra WHERE text of the form AND iSTATUS &lt;&gt; 'key', once for each excluded status, or a
    ''' single space when there are none; rebuilt by GetDoNotIncludeID.
    ''' </summary>
    Private DoNotIncludeSQLStr As String

    Private Structure CompOnTime
        Friend Value As Double
        Friend Argument As DateTime
    End Structure
    ''' <summary>
    ''' Staff key and names of one department user, as read by GetUsers.
    ''' </summary>
    Private Structure DeptUsers
        Friend SYSID As Long
        Friend Forename As String
        Friend Surname As String
    End Structure
    ''' <summary>
    ''' Date range used by PopUserGrid and PopChart and set by the caller; queries treat myDateTo as
    ''' inclusive by comparing against the day after it.
    ''' </summary>
    Public myDateFrom As DateTime
    Public myDateTo As DateTime
    Private myForename As String
    Private mySurname As String
    ''' <summary>
    ''' Scratch results of the latest count queries; PopUserGrid, PopChart, PopDeptInfo and
    ''' GetUserTotals each overwrite them, so they hold only the last values computed.
    ''' </summary>
    Private myTotal As Integer
    Private myTotalComp As Integer
    Private myTotalNotComp As Integer
    Private myTotalOver As Integer
    Private myCompOntime As Double
    Private myOver As Double
    Private myCompOnChange As Double
    ''' <summary>
    ''' Data source of the user grid, holding one UserRecord per department user, or a single
    ''' placeholder when there are none.
    ''' </summary>
    Private arrayUsers As New ArrayList
    Private arrayChart As New ArrayList
    ''' <summary>
    ''' Stays False until the load sequence finishes, so selection events raised while the grid is
    ''' being filled do not redraw the chart.
    ''' </summary>
    Private blnLoaded As Boolean = False
    ''' <summary>
    ''' True between the grid's StartSorting and EndSorting events; selection changes are ignored
    ''' during that time.
    ''' </summary>
    Private blnSorting As Boolean = False
    ''' <summary>
    ''' Group indexes of the first eight grid columns, saved by UpdateUserChart and put back after
    ''' the chart is rebuilt.
    ''' </summary>
    Private myGroupArray As New ArrayList
    ''' <summary>
    ''' Chooses the series views in PopChart, either Line or Area; any other value leaves the series
    ''' in their default view.
    ''' </summary>
    Public myChartType As String


    ''' <summary>
    ''' Read-only grid row for one staff member. The percentage fields are text already formatted as
    ''' 000.00 followed by %, and the zero padding makes text order match numeric order, so 075.00%
    ''' sorts before 100.00%.
    ''' </summary>
    Public Class UserRecord
        Private _Name As String
        Private _StaffID As Long
        Private _TotalJobs As Integer
        Private _TotalComplete As Integer
        Private _TotalNotComplete As Integer
        Private _TotalOverdue As Integer
        Private _PCompleteOnTime As String
        Private _POverdue As String
        Private _PCompleteOnChange As String

        ''' <summary>
        ''' Stores the values unchanged; PopUserGrid passes Nothing for the name and the percentages
        ''' when it adds the placeholder row.
        ''' </summary>
        Public Sub New(ByVal StaffID As Long, ByVal Name As String, ByVal TotalJobs As Integer, ByVal TotalComplete As Integer, ByVal TotalNotComplete As Integer, ByVal TotalOverdue As Integer, ByVal PCompleteOnTime As String, ByVal POverdue As String, ByVal PCompleteOnChange As String)
            _StaffID = StaffID
            _Name = Name
            _TotalJobs = TotalJobs
            _TotalComplete = TotalComplete
            _TotalNotComplete = TotalNotComplete
            _TotalOverdue = TotalOverdue
            _PCompleteOnTime = PCompleteOnTime
            _POverdue = POverdue
            _PCompleteOnChange = PCompleteOnChange
        End Sub

        Public ReadOnly Property StaffID() As Long
            Get
                Return _StaffID
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property TotalJobs() As Integer
            Get
                Return _TotalJobs
            End Get
        End Property

        Public ReadOnly Property TotalComplete() As Integer
            Get
                Return _TotalComplete
            End Get
        End Property

        Public ReadOnly Property TotalNotComplete() As Integer
            Get
                Return _TotalNotComplete
            End Get
        End Property

        Public ReadOnly Property TotalOverdue() As Integer
            Get
                Return _TotalOverdue
            End Get
        End Property

        Public ReadOnly Property PCompleteOnTime() As String
            Get
                Return _PCompleteOnTime
            End Get
        End Property

        Public ReadOnly Property POverdue() As String
            Get
                Return _POverdue
            End Get
        End Property

        Public ReadOnly Property PCompleteOnChange() As String
            Get
                Return _PCompleteOnChange
            End Get
        End Property
    End Class
#End Region


#Region "Load Event"
    ''' <summary>
    ''' Order matters here. Every grid query needs the completed status key. The chart table must be
    ''' bound before rows are added. Users must be read before the grid is built from them. The
    ''' chart reads the grid's selection, so it comes last.
    ''' </summary>
    Private Sub frmCustServManagement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If no status row matches, GetDataField returns Nothing, which converts to 0.
        myCompSYSID = CType(GetDataField("agHELPDESKSTATUS", "SYSHELPDESKSTATUS", "sSTATUS = 'COMPLETED'"), Integer)

        BuildChartTable()

        GetUsers()
        PopUserGrid()
        UpdateUserChart()

        ' Only from this point do selection changes start redrawing the chart.
        blnLoaded = True
    End Sub
#End Region

#Region "Chart Data Table"
    ''' <summary>
    ''' Bound to chartUser; PopChartForUsers clears and refills it with one row per completion date,
    ''' each holding cumulative percentages.
    ''' </summary>
    Private tableChart As DataTable
    ''' <summary>
    ''' Supplies the date editors dateFromNotNull and dateToNotNull, whose values PopChartForUsers
    ''' uses as its range.
    ''' </summary>
    Public myMum As frmCustServ
    ''' <summary>
    ''' Creates the four columns the chart series bind to and connects each series to its column by
    ''' name. The column names here must stay in step with PopChartForUsers, which fills the columns
    ''' using the same names.
    ''' </summary>
    Private Sub BuildChartTable()
        tableChart = New DataTable

        Dim colDate As New DataColumn
        colDate.DataType = GetType(System.DateTime)
        colDate.ColumnName = "Date"
        tableChart.Columns.Add(colDate)

        Dim colCompOnTime As New DataColumn
        colCompOnTime.DataType = GetType(System.Double)
        colCompOnTime.ColumnName = "CompOnTime"
        tableChart.Columns.Add(colCompOnTime)

        Dim colCompOnChange As New DataColumn
        colCompOnChange.DataType = GetType(System.Double)
        colCompOnChange.ColumnName = "CompOnChange"
        tableChart.Columns.Add(colCompOnChange)

        Dim colCompOver As New DataColumn
        colCompOver.DataType = GetType(System.Double)
        colCompOver.ColumnName = "CompOver"
        tableChart.Columns.Add(colCompOver)
        chartUser.DataSource = tableChart

        chartUser.Series("Completed On Time").ArgumentDataMember = "Date"
        ' Building a new String from the character array gives the same text, so the value member
        ' is simply the column name.
        chartUser.Series("Completed On Time").ValueDataMembers.AddRange(New String() {New String("CompOnTime".ToCharArray)})
        chartUser.Series("Completed On Time").ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime

        chartUser.Series("Completed On Change").ArgumentDataMember = "Date"
        chartUser.Series("Completed On Change").ValueDataMembers.AddRange(New String() {New String("CompOnChange".ToCharArray)})
        chartUser.Series("Completed On Change").ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
        chartUser.Series("Completed Late").ArgumentDataMember = "Date"
        chartUser.Series("Completed Late").ValueDataMembers.AddRange(New String() {New String("CompOver".ToCharArray)})
        chartUser.Series("Completed Late").ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime

    End Sub
#End Region


#Region "Reload Data"
    ''' <summary>
    ''' Re-reads the department's users before rebuilding the grid and chart, for when myDeptID or
    ''' the user list has changed.
    ''' </summary>
    Public Sub Reload()
        GetUsers()
        PopUserGrid()
        UpdateUserChart()
        GridView1.RefreshData()
        gridUsers.RefreshDataSource()
        GridView1.RefreshData()

        UpdateUserChart()
    End Sub
    ''' <summary>
    ''' Keeps the current user list and recomputes the grid and chart, for when only myDateFrom or
    ''' myDateTo has changed.
    ''' </summary>
    Public Sub RefreshDates()
        PopUserGrid()
        GridView1.RefreshData()
        gridUsers.RefreshDataSource()
        UpdateUserChart()
    End Sub

#End Region

    Private Sub GetUsers()
        ' this sub gets the users from the department to populate the grid
        Dim myRec As New ADODB.Recordset
        Try
            ' Selects the staff key and names of every row with a non-null key in the current
            ' department.
            mySqlString = "SELECT iSTAFFSYSID, sFORENAME, sSURNAME FROM agHELPDESKUSERS WHERE SYSHELPDESKUSERS IS NOT NULL AND iDEPTID=" & myDeptID.ToString
            ' Cursor type 1 is a keyset cursor, which lets RecordCount return the actual row count
            ' used to size the array.
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            ' With no rows this gives a zero-length array, so user loops elsewhere run no times
            ' and PopUserGrid falls back to its placeholder row.
            ReDim arrDeptUsers(myRec.RecordCount - 1)
            If myRec.RecordCount > 0 Then
                myRec.MoveFirst()
                For iAloop = 0 To myRec.RecordCount - 1
                    arrDeptUsers(iAloop).SYSID = CType(myRec.Fields("iSTAFFSYSID").Value, Long)
                    arrDeptUsers(iAloop).Forename = CType(myRec.Fields("sFORENAME").Value, String)
                    arrDeptUsers(iAloop).Surname = CType(myRec.Fields("sSURNAME").Value, String)
                    myRec.MoveNext()
                Next
            End If
            myRec.Close()

        Catch ex As Exception
            ' An error is reported and the method returns, leaving arrDeptUsers as far as it got.
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Getting the Department Users.", "Error", False, False)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Builds DoNotIncludeSQLStr from every status flagged DONOTINCLUDE. For keys 4 and 9 the
    ''' result is a leading space followed by AND iSTATUS &lt;&gt; '4' and AND iSTATUS &lt;&gt; '9',
    ''' ready to be appended after the other conditions.
    ''' </summary>
    Private Sub GetDoNotIncludeID()
        Dim myRec As New ADODB.Recordset
        Try
            ' The leading space lets the clause be appended directly after a number such as the
            ' department key.
            DoNotIncludeSQLStr = " "
            Dim mySql As String
            mySql = "select SYSHELPDESKSTATUS from agHELPDESKSTATUS where DONOTINCLUDE = 'True'"
            myRec.ActiveConnection = myDad.myConnection
            myRec.Open(mySql)
            myRec.MoveFirst()
            ' When no status is flagged, the clause stays a single space, either because the loop
            ' never runs or because the Catch resets it, and queries then run with no exclusion.
            While Not myRec.EOF
                DoNotIncludeSQLStr = DoNotIncludeSQLStr & " AND iSTATUS <> '" & myRec.Fields("SYSHELPDESKSTATUS").Value.ToString & "' "
                myRec.MoveNext()
            End While
            myRec.Close()

        Catch ex As Exception
            DoNotIncludeSQLStr = " "
        Finally
            ' Closes the recordset when an error left it open.
            If myRec.State <> ADODB.ObjectStateEnum.adStateClosed Then myRec.Close()


        End Try
    End Sub
    ''' <summary>
    ''' For each department user, runs six count queries and adds one UserRecord. It then binds
    ''' arrayUsers to the grid and lays out the grid columns.
    ''' </summary>
    Private Sub PopUserGrid()
        ' this sub populates the user grid 
        arrayUsers.Clear()
        Dim myRec As New ADODB.Recordset
        Dim myDate As DateTime
        Dim strDate As String
        Try
            For iAloop = 0 To arrDeptUsers.Length - 1
                ' The exclusion clause is re-read on each pass, so each user's counts use the
                ' status flags as they are at that moment.
                GetDoNotIncludeID()
                ' Rebuilds each job's completion moment as text from dLASTDATE's day, month and
                ' year and dLASTTIME's hour, minute and second, then casts it to DATETIME, so the
                ' range test includes the time of day.
                strDate = " CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME) "
                ' Exclusive upper bound one day past myDateTo, so jobs finished at any time on the
                ' last day are counted. For a range ending 10 March, the test is < 11 March.
                myDate = myDateTo.AddDays(1)
                ' Total jobs assigned to the user in this department whose completion moment falls
                ' in [myDateFrom, myDateTo + 1 day); the dates are sent as MM/dd/yyyy text.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & arrDeptUsers(iAloop).SYSID.ToString & " AND " & strDate & " >='" & Format(myDateFrom, "MM/dd/yyyy") & "' AND " & strDate & " <'" & Format(myDate, "MM/dd/yyyy") & "' AND iDEPTID=" & myDeptID.ToString & DoNotIncludeSQLStr
                ' Each count is read from the keyset cursor's RecordCount, then the recordset is
                ' closed so the same object can be reopened for the next query.
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                myTotal = myRec.RecordCount
                myRec.Close()


                ' Completed jobs in the range; this is the divisor for the on-time and date-change
                ' percentages.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & arrDeptUsers(iAloop).SYSID.ToString & " AND iSTATUS=" & myCompSYSID.ToString & " AND " & strDate & " >='" & Format(myDateFrom, "MM/dd/yyyy") & "' AND " & strDate & " <'" & Format(myDate, "MM/dd/yyyy") & "' AND iDEPTID=" & myDeptID.ToString & DoNotIncludeSQLStr
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                myTotalComp = myRec.RecordCount
                myRec.Close()

                ' Jobs in the range whose status is not the completed one.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & arrDeptUsers(iAloop).SYSID.ToString & " AND iSTATUS<>" & myCompSYSID.ToString & " AND " & strDate & " >='" & Format(myDateFrom, "MM/dd/yyyy") & "' AND " & strDate & " <'" & Format(myDate, "MM/dd/yyyy") & "' AND iDEPTID=" & myDeptID.ToString & DoNotIncludeSQLStr
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                myTotalNotComp = myRec.RecordCount
                myRec.Close()


                ' Overdue jobs: not completed and with an estimated completion date before today.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & arrDeptUsers(iAloop).SYSID.ToString & " AND iSTATUS<>" & myCompSYSID.ToString & " AND " & strDate & " >='" & Format(myDateFrom, "MM/dd/yyyy") & "' AND " & strDate & " <'" & Format(myDate, "MM/dd/yyyy") & "' AND dESTCOMPDATE<'" & Format(Now, "MM/dd/yyyy") & "' AND iDEPTID=" & myDeptID.ToString & DoNotIncludeSQLStr
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                myTotalOver = myRec.RecordCount
                myRec.Close()


                ' Completed jobs whose dLASTDATE is on or before dESTCOMPDATE; these are counted
                ' as finished on time.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & arrDeptUsers(iAloop).SYSID.ToString & " AND iSTATUS=" & myCompSYSID.ToString & " AND " & strDate & " >='" & Format(myDateFrom, "MM/dd/yyyy") & "' AND " & strDate & " <'" & Format(myDate, "MM/dd/yyyy") & "' AND (dLASTDATE -dESTCOMPDATE <=0) AND iDEPTID=" & myDeptID.ToString & DoNotIncludeSQLStr
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)

                If myTotalComp = 0 Then
                    myCompOntime = 0
                Else
                    ' For example, 3 on time out of 4 completed gives 75, later formatted as
                    ' 075.00%.
                    myCompOntime = (myRec.RecordCount / myTotalComp) * 100
                End If
                myRec.Close()
                ' The overdue share is taken over all jobs in the range, not only completed ones:
                ' 1 overdue out of 8 gives 12.5, shown as 012.50%.
                If myTotal = 0 Then
                    myOver = 0
                Else
                    myOver = (myTotalOver / myTotal) * 100
                End If
                ' This query bounds the range with < myDateTo plus one day, as the queries
                ' above do. Its count is divided by myTotalComp, which used the
                ' same bound.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & arrDeptUsers(iAloop).SYSID.ToString & " AND iSTATUS=" & myCompSYSID.ToString & " AND " & strDate & " >='" & Format(myDateFrom, "MM/dd/yyyy") & "' AND " & strDate & " <'" & Format(myDate, "MM/dd/yyyy") & "' AND sNOTES LIKE '%Changed the EST COMP DATE%' AND iDEPTID=" & myDeptID.ToString & DoNotIncludeSQLStr
                ' Completed jobs whose notes contain the estimated-completion-date change text.
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)

                If myTotalComp = 0 Then
                    myCompOnChange = 0
                Else
                    myCompOnChange = (myRec.RecordCount / myTotalComp) * 100
                End If
                myRec.Close()
                ' The name joins forename and surname with a space, and the three percentages are
                ' stored as text.
                arrayUsers.Add(New UserRecord(arrDeptUsers(iAloop).SYSID, arrDeptUsers(iAloop).Forename & " " & arrDeptUsers(iAloop).Surname, myTotal, myTotalComp, myTotalNotComp, myTotalOver, Format(myCompOntime, "000.00") & "%", Format(myOver, "000.00") & "%", Format(myCompOnChange, "000.00") & "%"))
            Next iAloop
            ' With no users, a single placeholder row with zero counts keeps something bound to
            ' the grid.
            If arrayUsers.Count = 0 Then
                arrayUsers.Add(New UserRecord(CType(0, Long), Nothing, CType(0, Integer), CType(0, Integer), CType(0, Integer), CType(0, Integer), Nothing, Nothing, Nothing))
            End If
            'makes the grid visible
            gridUsers.DataSource = arrayUsers
            gridUsers.RefreshDataSource()
            gridUsers.Refresh()
            gridUsers.Visible = True
            GridView1.RefreshData()

            ' Column layout runs only once the grid has columns built from UserRecord's
            ' properties. StaffID is hidden, and the remaining columns are placed at positions 0
            ' to 7 with display captions.
            If GridView1.Columns.Count > 1 Then

                GridView1.Columns("StaffID").Visible = False
                GridView1.Columns("Name").AbsoluteIndex = 0
                GridView1.Columns("Name").VisibleIndex = 0
                GridView1.Columns("Name").Caption = "Name"

                GridView1.Columns("TotalJobs").AbsoluteIndex = 1
                GridView1.Columns("TotalJobs").VisibleIndex = 1
                GridView1.Columns("TotalJobs").Caption = "Total Jobs"
                GridView1.Columns("TotalJobs").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                GridView1.Columns("TotalComplete").AbsoluteIndex = 2
                GridView1.Columns("TotalComplete").VisibleIndex = 2
                GridView1.Columns("TotalComplete").Caption = "Total Complete"
                GridView1.Columns("TotalComplete").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                GridView1.Columns("TotalNotComplete").AbsoluteIndex = 3
                GridView1.Columns("TotalNotComplete").VisibleIndex = 3
                GridView1.Columns("TotalNotComplete").Caption = "Total Not Complete"
                GridView1.Columns("TotalNotComplete").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                GridView1.Columns("TotalOverdue").AbsoluteIndex = 4
                GridView1.Columns("TotalOverdue").VisibleIndex = 4
                GridView1.Columns("TotalOverdue").Caption = "Total Overdue"
                GridView1.Columns("TotalOverdue").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

                GridView1.Columns("PCompleteOnTime").DisplayFormat.FormatString = "P"
                GridView1.Columns("PCompleteOnTime").AbsoluteIndex = 5
                GridView1.Columns("PCompleteOnTime").VisibleIndex = 5
                GridView1.Columns("PCompleteOnTime").Caption = "% Completed On Time"

                GridView1.Columns("POverdue").AbsoluteIndex = 6
                GridView1.Columns("POverdue").VisibleIndex = 6
                GridView1.Columns("POverdue").Caption = "% Overdue"

                GridView1.Columns("PCompleteOnChange").AbsoluteIndex = 7
                GridView1.Columns("PCompleteOnChange").VisibleIndex = 7
                GridView1.Columns("PCompleteOnChange").Caption = "% Complete After Est Date Change"

            End If
        Catch ex As Exception
            ' Any failure ends the whole pass; arrayUsers keeps the users added before the error.
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Populating the User Table.", "Error", False, False)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Runs SELECT field FROM table WHERE clause as one scalar command on the OleDb connection and
    ''' returns the first column of the first row, converted to String; the clause is inserted
    ''' exactly as given.
    ''' </summary>
    Public Function GetDataField(ByVal myTable As String, ByVal myField As String, ByVal myWhere As String) As String
        Dim myReturn As String = ""
        myExec.CommandText = "SELECT " & myField & " FROM " & myTable & " WHERE " & myWhere
        myExec.Connection = myDad.myOleConnection
        myReturn = CType(myExec.ExecuteScalar, String)
        Return myReturn
    End Function

    ''' <summary>
    ''' Rebuilds four series for one user from scratch. At evenly spaced dates across the range, it
    ''' computes cumulative on-time, overdue and changed-date fractions of the jobs due by each
    ''' date, adds a flat target line, then fixes the axes to the range.
    ''' </summary>
    Private Sub PopChart(ByVal myUserSYSID As String)
        Dim myRec As New ADODB.Recordset
        Dim CompOnTimeCount As Integer
        Dim CompOnTimeDate As DateTime
        Dim blnDateSet As Boolean = False
        Dim blnExpand As Boolean = True

        Dim myCount As Integer = 0
        Dim sngPercentage As Double

        Dim seriesCompOnTime As New Series
        Dim seriesTarget As New Series
        Dim seriesOverdue As New Series
        Dim seriesChangeDate As New Series
        Try
            ' remove the existing series
            If chartUser.Series.Count > 0 Then
                For iAloop = 0 To chartUser.Series.Count - 1
                    chartUser.Series.Clear()
                Next iAloop
            End If

            '% completed on time series
            seriesCompOnTime.Name = "% Comp On Time"
            seriesCompOnTime.ValueScaleType = ScaleType.Numerical
            seriesCompOnTime.ArgumentScaleType = ScaleType.DateTime
            seriesCompOnTime.Visible = True
            ' Values are fractions between 0 and 1 shown in percent format, unlike the grid's 0 to
            ' 100 figures.
            seriesCompOnTime.PointOptions.ValueNumericOptions.Format = NumericFormat.Percent

            '% Overdue
            seriesOverdue.Name = "% Overdue"
            seriesOverdue.ValueScaleType = ScaleType.Numerical
            seriesOverdue.ArgumentScaleType = ScaleType.DateTime
            seriesOverdue.Visible = True
            seriesOverdue.PointOptions.ValueNumericOptions.Format = NumericFormat.Percent

            '% Completer After Date Change
            seriesChangeDate.Name = "% Comp After Date Change"
            seriesChangeDate.ValueScaleType = ScaleType.Numerical
            seriesChangeDate.ArgumentScaleType = ScaleType.DateTime
            seriesChangeDate.Visible = True
            seriesChangeDate.PointOptions.ValueNumericOptions.Format = NumericFormat.Percent

            Dim target As Double
            Dim myCount2 As Integer
            ' The department target is stored as a whole percentage and divided by 100 when
            ' plotted, so it shares the 0 to 1 scale.
            mySqlString = "SELECT iPERCENT FROM agHELPDESKMAINTENANCE WHERE iDEPTID=" & myDeptID.ToString
            myExec.CommandText = mySqlString
            myExec.Connection = myDad.myOleConnection
            target = s3GBCode.FixNullDbl(myExec.ExecuteScalar)

            seriesTarget.Name = "Completion Target %"
            seriesTarget.ValueScaleType = ScaleType.Numerical
            seriesTarget.ArgumentScaleType = ScaleType.DateTime
            seriesTarget.Visible = True
            seriesTarget.PointOptions.ValueNumericOptions.Format = NumericFormat.Percent


            ' Line gives all four series line views with distinct markers. Area draws the three
            ' measures as spline areas and keeps the target as a line with star markers.
            Select Case myChartType
                Case "Line"
                    seriesCompOnTime.ChangeView(ViewType.Line)
                    seriesCompOnTime.View.Color = Color.FromArgb(133, 206, 89)
                    seriesOverdue.ChangeView(ViewType.Line)
                    seriesOverdue.View.Color = Color.FromArgb(220, 99, 78)
                    seriesChangeDate.ChangeView(ViewType.Line)
                    seriesChangeDate.View.Color = Color.FromArgb(238, 189, 58)
                    seriesTarget.ChangeView(ViewType.Line)
                    seriesTarget.View.Color = Color.FromArgb(136, 130, 255)
                    CType(seriesCompOnTime.View, PointSeriesView).PointMarkerOptions.Kind = MarkerKind.Circle
                    CType(seriesOverdue.View, PointSeriesView).PointMarkerOptions.Kind = MarkerKind.Cross
                    CType(seriesChangeDate.View, PointSeriesView).PointMarkerOptions.Kind = MarkerKind.Diamond
                    CType(seriesTarget.View, PointSeriesView).PointMarkerOptions.Kind = MarkerKind.Star
                Case "Area"
                    seriesCompOnTime.ChangeView(ViewType.SplineArea)
                    seriesCompOnTime.View.Color = Color.FromArgb(133, 206, 89)
                    seriesOverdue.ChangeView(ViewType.SplineArea)
                    seriesOverdue.View.Color = Color.FromArgb(220, 99, 78)
                    seriesChangeDate.ChangeView(ViewType.SplineArea)
                    seriesChangeDate.View.Color = Color.FromArgb(238, 189, 58)
                    seriesTarget.ChangeView(ViewType.Line)
                    seriesTarget.View.Color = Color.FromArgb(136, 130, 255)
                    CType(seriesTarget.View, PointSeriesView).PointMarkerOptions.Kind = MarkerKind.Star

            End Select

            chartUser.Series.Remove(seriesCompOnTime)
            chartUser.Series.Remove(seriesOverdue)
            chartUser.Series.Remove(seriesChangeDate)
            chartUser.Series.Remove(seriesTarget)

            ' myDurationD counts up from minus the range length in days towards 0, while myDateInc
            ' moves forward from myDateFrom by the same step. For 1 to 31 January it starts at -30
            ' with a step of 30 / 12 = 2.5 days, giving steps at day 0, 2.5 and so on up to 30.
            Dim myDurationD As Double = (DateDiff(DateInterval.Day, myDateTo, myDateFrom))
            Dim myDateInc As DateTime = myDateTo
            Dim myWeek As DateTime = myDateFrom
            Dim myIncrement As Double = (DateDiff(DateInterval.Day, myDateFrom, myDateTo)) / 12

            ' Steps are capped at 7 days. Ranges longer than 84 days therefore get weekly steps
            ' and, through blnExpand, no point labels.
            If myIncrement > 7 Then
                myIncrement = 7
                blnExpand = False
            End If


            myDateInc = myDateFrom
            ' Runs while myDurationD is at most 0. The last pass lands exactly on myDateTo, and
            ' the following step makes the value positive, which ends the loop.
            While myDurationD <= 0
                GetDoNotIncludeID()

                ' Jobs whose estimate falls within the current step; blnDateSet records whether
                ' there are any.
                mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & myUserSYSID & _
                              " AND dESTCOMPDATE <='" & Format(myDateInc, "MM/dd/yyyy") & "'" & _
                              " AND dESTCOMPDATE >'" & Format(myDateInc.AddDays(-1 * (myIncrement)), "MM/dd/yyyy") & "'" & DoNotIncludeSQLStr
                myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                If myRec.RecordCount = 0 Then
                    blnDateSet = False
                Else
                    blnDateSet = True
                End If
                myRec.Close()
                ' Compares the step date, as dd/MM/yyyy text, with the current moment, so steps
                ' later than now get no points.
                If Format(myDateInc, "dd/MM/yyyy") <= Now Then
                    ' From here on, each count is cumulative: all of the user's jobs due on or
                    ' before the step date, with no lower bound.
                    mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & myUserSYSID & _
                                  " AND dESTCOMPDATE <='" & Format(myDateInc, "MM/dd/yyyy") & "'" & DoNotIncludeSQLStr
                    myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                    myTotal = myRec.RecordCount
                    myRec.Close()


                    mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & myUserSYSID & _
                                    " AND iSTATUS=" & myCompSYSID.ToString & _
                                    " AND dESTCOMPDATE <='" & Format(myDateInc, "MM/dd/yyyy") & "'" & DoNotIncludeSQLStr
                    myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                    myTotalComp = myRec.RecordCount
                    myRec.Close()

                    ' Overdue at this step means not completed, due by the step date and due
                    ' before today.
                    mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & myUserSYSID & " AND iSTATUS<>" & myCompSYSID.ToString & " AND dESTCOMPDATE <='" & Format(myDateInc, "MM/dd/yyyy") & "' AND dESTCOMPDATE<'" & Format(Now, "MM/dd/yyyy") & "'" & DoNotIncludeSQLStr
                    myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                    myTotalOver = myRec.RecordCount
                    myRec.Close()


                    mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & myUserSYSID & " AND iSTATUS=" & myCompSYSID.ToString & " AND dESTCOMPDATE <='" & Format(myDateInc, "MM/dd/yyyy") & "' AND (dLASTDATE -dESTCOMPDATE <=0)" & DoNotIncludeSQLStr
                    myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                    If myTotalComp = 0 Then
                        myCompOntime = 0
                    Else
                        ' A fraction rather than a percentage: 3 on time out of 4 completed gives
                        ' 0.75.
                        myCompOntime = (myRec.RecordCount / myTotalComp)
                    End If
                    myRec.Close()
                    If myTotal = 0 Then
                        myOver = 0
                    Else
                        myOver = (myTotalOver / myTotal)
                    End If

                    ' Unlike the other step counts, this one only includes jobs due on or after
                    ' myDateFrom. A zero count gives 0; otherwise the count is divided by the
                    ' completed count.
                    mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & myUserSYSID & _
                                  " AND iSTATUS=" & myCompSYSID.ToString & _
                                  " AND dESTCOMPDATE >='" & Format(myDateFrom, "MM/dd/yyyy") & "'" & _
                                  " AND dESTCOMPDATE <='" & Format(myDateInc, "MM/dd/yyyy") & "'" & _
                                  "  AND sNOTES LIKE '%Changed the EST COMP DATE%'" & DoNotIncludeSQLStr
                    myRec.Open(mySqlString, myDad.myConnection, 1, -1)
                    If myRec.RecordCount = 0 Then
                        myCompOnChange = 0
                    Else
                        myCompOnChange = (myRec.RecordCount / myTotalComp)
                    End If
                    myRec.Close()

                    ' The first ten characters of the date's text are parsed back into a date,
                    ' which drops the time part that fractional steps leave behind.
                    seriesCompOnTime.Points.Add(New SeriesPoint(CDate(Mid(myDateInc.ToString, 1, 10)), New Double() {myCompOntime}))
                    seriesOverdue.Points.Add(New SeriesPoint(CDate(Mid(myDateInc.ToString, 1, 10)), New Double() {myOver}))
                    seriesChangeDate.Points.Add(New SeriesPoint(CDate(Mid(myDateInc.ToString, 1, 10)), New Double() {myCompOnChange}))
                    ' A target of 85 is plotted as 0.85 at every step.
                    seriesTarget.Points.Add(New SeriesPoint(CDate(Mid(myDateInc.ToString, 1, 10)), New Double() {target / 100}))
                    chartUser.RefreshData()

                End If

                If blnDateSet Then

                End If


                ' If the next step would carry the value past 0 from below, it snaps to 0 and to
                ' myDateTo, so the final point sits on the end date. From 0 itself, the else
                ' branch takes the value above 0.
                If ((myDurationD + myIncrement) > 0 And myDurationD < 0) Then
                    myDurationD = 0
                    myDateInc = myDateTo
                Else
                    myDurationD = myDurationD + myIncrement
                    myDateInc = myDateInc.AddDays(myIncrement)
                End If

            End While

            ' The order of adding sets the series indexes: 0 is on time, 1 is date change, 2 is
            ' overdue and 3 is target. The label settings below refer to the first three by index.
            chartUser.Series.Add(seriesCompOnTime)
            chartUser.Series.Add(seriesChangeDate)
            chartUser.Series.Add(seriesOverdue)
            chartUser.Series.Add(seriesTarget)
            If chartUser.Series.Count > 0 Then
            End If
            ' The X range is fixed to the selected dates instead of following the data.
            CType(chartUser.Diagram, XYDiagram).AxisX.Range.Auto = False

            ' Whichever bound keeps the minimum no later than the maximum is set first. If the
            ' current minimum lies before the new end date, the maximum moves first; otherwise the
            ' minimum does.
            If CDate(Format(CType(chartUser.Diagram, XYDiagram).AxisX.Range.MinValue, "dd/MM/yyyy")) < CDate(Format(myDateTo, "dd/MM/yyyy")) Then
                CType(chartUser.Diagram, XYDiagram).AxisX.Range.MaxValue = myDateTo
                CType(chartUser.Diagram, XYDiagram).AxisX.Range.MinValue = myDateFrom
            Else
                CType(chartUser.Diagram, XYDiagram).AxisX.Range.MinValue = myDateFrom
                CType(chartUser.Diagram, XYDiagram).AxisX.Range.MaxValue = myDateTo
            End If

            CType(chartUser.Diagram, XYDiagram).AxisX.Range.SideMarginsEnabled = False
            CType(chartUser.Diagram, XYDiagram).AxisX.Label.Staggered = True

            ' Matches the 0 to 1 fractions plotted above.
            CType(chartUser.Diagram, XYDiagram).AxisY.Range.MaxValue = 1
            CType(chartUser.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Percent
            CType(chartUser.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
            ' Long ranges, where blnExpand was cleared by the step cap, hide point labels on the
            ' three measure series; the target keeps its default labels.
            If Not blnExpand Then
                chartUser.Series(0).Label.Visible = False
                chartUser.Series(1).Label.Visible = False
                chartUser.Series(2).Label.Visible = False
            Else
                chartUser.Series(0).Label.Visible = True
                chartUser.Series(1).Label.Visible = True
                chartUser.Series(2).Label.Visible = True

            End If
            chartUser.RefreshData()

        Catch ex As Exception
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Populating the Chart.", "Error", False, False)
        Finally

        End Try
    End Sub

#Region "Change Chart Type"
    ''' <summary>
    ''' Switches every series on the chart to the given view type; a failure on any series stops the
    ''' rest and is reported.
    ''' </summary>
    Public Sub ChangeChartType(ByVal chartType As DevExpress.XtraCharts.ViewType)
        Try
            For i As Integer = 0 To chartUser.Series.Count - 1
                chartUser.Series(i).ChangeView(chartType)
            Next i
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There was an error changing the chart type.", "Error", False, False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Fills tableChart with cumulative completion percentages for the selected grid users, or for
    ''' all department users when blnDeptView is True. It first counts completed jobs finished
    ''' before the start date as a baseline. It then walks the completed jobs in the range in date
    ''' order, adding a row each time the completion date changes.
    ''' </summary>
    Private Sub PopChartForUsers(ByVal blnDeptView As Boolean)
        Try
            ' The wait cursor is set back to default by chartUser_BoundDataChanged once the bound
            ' data changes.
            Cursor.Current = Cursors.WaitCursor

            'blnDeptView determine whether the
            'we will populate with a cumulative view of all the users data. 
            'i.e all the jobs that have been assigned to that user between the dates selected.
            Dim Selected() As Integer
            Dim alSelected As New ArrayList
            Dim row As UserRecord
            Dim iLoop As Integer = 0

            'clear existing data from datatable

            tableChart.Rows.Clear()

            Try
                ' Resets the first constant line on the Y axis before anything else; errors here,
                ' such as a diagram that is not XY, are ignored.
                If CType(chartUser.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.ConstantLines.Count > 0 Then
                    CType(chartUser.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.ConstantLines(0).AxisValue = 0
                End If
            Catch ex As Exception

            End Try

            'Get the selected rows into an array 
            If blnDeptView = False Then
                ' Grid row handles are turned into staff keys through the UserRecord behind each
                ' row, so this path works with any sort order.
                Selected = GridView1.GetSelectedRows
                For iLoop = 0 To Selected.Length - 1
                    row = CType(GridView1.GetRow(Selected(iLoop)), UserRecord)
                    alSelected.Add(row.StaffID)
                Next iLoop
            Else
                ' The department view takes every user read by GetUsers.
                For iLoop = 0 To arrDeptUsers.Length - 1
                    alSelected.Add(arrDeptUsers(iLoop).SYSID)
                Next iLoop

            End If
            ' With no users to plot, the table is left empty.
            If alSelected.Count <> 0 Then

                ' A local command, separate from the myExec field.
                Dim myExec As New System.Data.OleDb.OleDbCommand
                Dim target As Double

                'get target percentage
                mySqlString = "SELECT iPERCENT FROM agHELPDESKMAINTENANCE WHERE iDEPTID=" & myDeptID.ToString
                myExec.CommandText = mySqlString
                myExec.Connection = myDad.myOleConnection
                target = s3GBCode.FixNullDbl(myExec.ExecuteScalar)

                Try
                    If CType(chartUser.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.ConstantLines.Count > 0 Then
                        ' The constant line is placed at the whole-percentage target, matching the
                        ' 0 to 100 values stored in tableChart.
                        CType(chartUser.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.ConstantLines(0).AxisValue = target
                    End If
                Catch ex As Exception

                End Try

                'the end date is exclusive, so one day is added
                Dim myEndDate As DateTime
                Dim StartDate As DateTime
                ' The range comes from myMum's date editors, not from myDateFrom and myDateTo.
                myEndDate = CType(myMum.dateToNotNull.EditValue, DateTime)
                myEndDate = myEndDate.AddDays(1)
                StartDate = CType(myMum.dateFromNotNull.EditValue, DateTime)
                Dim myCount As Integer = 0
                Dim mySqlx As String = ""
                Dim mySql As String
                'gets the sql to add the selected users into the query
                mySql = "SELECT * FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME) <'" & Format(myEndDate, "MM/dd/yyyy") & "' AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME) >='" & Format(StartDate, "MM/dd/yyyy") & "' AND agHELPDESKSTATUS.sSTATUS='COMPLETED'"
                ' Joins the users with OR; staff 3 and 7 give (agHELPDESKJOBS.iASSIGNEDTO=3 OR
                ' agHELPDESKJOBS.iASSIGNEDTO=7).
                For myCount = 0 To alSelected.Count - 1
                    If Not myCount = 0 Then
                        mySqlx = mySqlx & " OR "
                    End If
                    mySqlx = mySqlx & "agHELPDESKJOBS.iASSIGNEDTO=" & alSelected.Item(myCount).ToString
                Next myCount
                mySqlx = " AND (" & mySqlx & ") AND iDEPTID=" & myDeptID.ToString

                mySql = mySql & mySqlx & "ORDER BY agHELPDESKJOBS.dLASTDATE ASC"

                Dim CountCompOnTime As Long = 0
                Dim CountCompOnChange As Long = 0
                Dim CountCompOver As Long = 0
                Dim total As Long = 0

                Dim sqlcount As String = ""

                ' Baseline on time: completed jobs without the date-change note, finished on or
                ' before their estimate and before StartDate.
                sqlcount = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE agHELPDESKSTATUS.sSTATUS='COMPLETED' AND agHELPDESKJOBS.sNOTES NOT LIKE '%Changed the EST COMP DATE%' AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME) <=agHELPDESKJOBS.dESTCOMPDATE  AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME)<'" & Format(StartDate, "MM/dd/yyyy") & "' " & mySqlx
                myExec.CommandText = sqlcount
                myExec.Connection = myDad.myOleConnection
                CountCompOnTime = CType(myExec.ExecuteScalar(), Long)


                ' Baseline changed date: completed jobs with the note, finished before StartDate,
                ' whether early or late.
                sqlcount = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE agHELPDESKSTATUS.sSTATUS='COMPLETED' AND agHELPDESKJOBS.sNOTES LIKE '%Changed the EST COMP DATE%' AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME)<'" & Format(StartDate, "MM/dd/yyyy") & "' " & mySqlx
                myExec.CommandText = sqlcount
                myExec.Connection = myDad.myOleConnection
                CountCompOnChange = CType(myExec.ExecuteScalar(), Long)


                ' Baseline late: completed jobs without the note, finished after their estimate
                ' and before StartDate.
                sqlcount = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE agHELPDESKSTATUS.sSTATUS='COMPLETED' AND agHELPDESKJOBS.sNOTES NOT LIKE '%Changed the EST COMP DATE%' AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME) >agHELPDESKJOBS.dESTCOMPDATE  AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME)<'" & Format(StartDate, "MM/dd/yyyy") & "' " & mySqlx
                myExec.CommandText = sqlcount
                myExec.Connection = myDad.myOleConnection
                CountCompOver = CType(myExec.ExecuteScalar(), Long)

                Dim addrow As DataRow
                Dim myRecSet As New ADODB.Recordset
                myRecSet.Open(mySql, myDad.myConnection, 1, -1)
                Dim CurrentDate As DateTime

                ' The first row sits at StartDate and holds only the baseline shares; for example,
                ' 6 on time, 2 changed and 2 late give 60, 20 and 20.
                If myRecSet.RecordCount > 0 Then
                    addrow = tableChart.NewRow
                    addrow.Item("Date") = StartDate
                    addrow.Item("CompOnTime") = (CountCompOnTime / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                    addrow.Item("CompOnChange") = (CountCompOnChange / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                    addrow.Item("CompOver") = (CountCompOver / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                    tableChart.Rows.Add(addrow)

                    myRecSet.MoveFirst()

                    ' CurrentDate starts at the first job's date, so no row is written for it
                    ' until the date changes or the last record is reached.
                    CurrentDate = CType(Format(myRecSet.Fields("dLASTDATE").Value, "dd/MM/yyyy"), DateTime)

                    'loops through the recordset populating the datatable with the data
                    While Not myRecSet.EOF
                        Dim TempDate1 As DateTime
                        TempDate1 = CType(Format(myRecSet.Fields("dLASTDATE").Value, "dd/MM/yyyy") & " " & Format(myRecSet.Fields("dLASTTIME").Value, "HH:mm:ss"), DateTime)
                        ' When the job's date moves past CurrentDate, a row for CurrentDate is
                        ' written with the totals so far, before this job is counted. Continuing
                        ' the example above, two on-time jobs on one date give 8 of 12, that is
                        ' 66.67, 16.67 and 16.67, once the next date is reached.
                        If myRecSet.Fields("dLASTDATE").Value <> CurrentDate Then
                            addrow = tableChart.NewRow
                            addrow.Item("Date") = CurrentDate
                            addrow.Item("CompOnTime") = (CountCompOnTime / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                            addrow.Item("CompOnChange") = (CountCompOnChange / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                            addrow.Item("CompOver") = (CountCompOver / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                            tableChart.Rows.Add(addrow)
                            CurrentDate = CType(myRecSet.Fields("dLASTDATE").Value, DateTime)

                        End If

                        Dim myTempDate As DateTime

                        myTempDate = CDate(Format(myRecSet.Fields("dLASTDATE").Value, "dd/MM/yyyy") & " " & Format(myRecSet.Fields("dLASTTIME").Value, "HH:mm:ss"))

                        ' Jobs finished by their estimate count as on time unless their notes
                        ' contain the change text; the ElseIf treats everything later than the
                        ' estimate as late.
                        If myTempDate <= CType(myRecSet.Fields("dESTCOMPDATE").Value, DateTime) Then
                            If (myRecSet.Fields("sNOTES").Value.ToString.Contains("Changed the EST COMP DATE")) Then
                                CountCompOnChange += 1
                            Else
                                CountCompOnTime += 1
                            End If
                        ElseIf myTempDate >= CType(myRecSet.Fields("dESTCOMPDATE").Value, DateTime) Then
                            CountCompOver += 1
                        End If

                        'add last row
                        If myRecSet.AbsolutePosition = myRecSet.RecordCount Then
                            addrow = tableChart.NewRow
                            addrow.Item("Date") = CurrentDate
                            addrow.Item("CompOnTime") = (CountCompOnTime / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                            addrow.Item("CompOnChange") = (CountCompOnChange / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                            addrow.Item("CompOver") = (CountCompOver / (CountCompOnTime + CountCompOnChange + CountCompOver)) * 100
                            tableChart.Rows.Add(addrow)
                        End If

                        myRecSet.MoveNext()
                    End While
                End If
                myRecSet.Close()

            End If

        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "There was an error populating the chart", "Error", False, False)
        Finally
        End Try
    End Sub

#Region "Autosort Curtailment"

    ''' <summary>
    ''' Ends the sorting window opened by GridView1_StartSorting.
    ''' </summary>
    Private Sub GridView1_EndSorting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridView1.EndSorting
        blnSorting = False
    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
    End Sub
#End Region

    ''' <summary>
    ''' Uses the focused row handle as an index into arrDeptUsers. This matches the right staff
    ''' member only while grid rows are in arrDeptUsers order. Returns 0 when there are no users.
    ''' </summary>
    Public Function GetFocusedRowSYSID() As Long
        Dim RowHandle As Integer = GridView1.FocusedRowHandle
        Dim SYSID As Long = 0
        If arrDeptUsers.Length > 0 Then
            SYSID = CType(arrDeptUsers(RowHandle).SYSID, Long)
        End If
        Return SYSID
    End Function

    ''' <summary>
    ''' Temporarily removes grouping and sorting from the first eight columns so row handles line up
    ''' with arrDeptUsers, then refreshes the labels for the focused user. It titles the chart with
    ''' the selected names, rebuilds the chart, and finally restores the saved sort orders and group
    ''' indexes.
    ''' </summary>
    Private Sub UpdateUserChart()
        myGroupArray.Clear()
        If GridView1.Columns.Count > 1 Then
            ' Captures each column's current sort order before it is cleared.
            Dim sortedColumns(7) As DevExpress.XtraGrid.Columns.GridColumnSortInfo
            Dim myText As String
            sortedColumns(0) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(0), GridView1.Columns(0).SortOrder)
            sortedColumns(1) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(1), GridView1.Columns(1).SortOrder)
            sortedColumns(2) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(2), GridView1.Columns(2).SortOrder)
            sortedColumns(3) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(3), GridView1.Columns(3).SortOrder)
            sortedColumns(4) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(4), GridView1.Columns(4).SortOrder)
            sortedColumns(5) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(5), GridView1.Columns(5).SortOrder)
            sortedColumns(6) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(6), GridView1.Columns(6).SortOrder)
            sortedColumns(7) = New DevExpress.XtraGrid.Columns.GridColumnSortInfo(GridView1.Columns(7), GridView1.Columns(7).SortOrder)
            For iAloop = 0 To 7
                myGroupArray.Add(GridView1.Columns.Item(iAloop).GroupIndex)
                ' A group index of -1 takes the column out of grouping.
                GridView1.Columns.Item(iAloop).GroupIndex = -1
            Next
            For iAloop = 0 To 7
                GridView1.Columns.Item(iAloop).SortOrder = DevExpress.Data.ColumnSortOrder.None
            Next

            GetUserTotals()

            Dim myArray As Array
            myArray = GridView1.GetSelectedRows

            ' Names are joined with commas, with 'and' before the last one: selecting X, Y and Z
            ' gives a title ending 'For X, Y and Z'.
            chartUser.Titles(0).Text = "The Job Completion Record For "

            For iAloop = 0 To myArray.Length - 1
                Dim row As UserRecord
                row = CType(GridView1.GetRow(CType(myArray.GetValue(iAloop), Integer)), UserRecord)
                If iAloop <> 0 Then
                    If iAloop = myArray.Length - 1 Then
                        chartUser.Titles(0).Text = chartUser.Titles(0).Text & " and "
                    Else
                        chartUser.Titles(0).Text = chartUser.Titles(0).Text & ", "
                    End If
                End If
                chartUser.Titles(0).Text = chartUser.Titles(0).Text & row.Name
            Next

            ' The chart is built while the grid is still unsorted, before the saved sorting and
            ' grouping are put back.
            PopChartForUsers(False)
            For iAloop = 0 To 7
                GridView1.Columns.Item(iAloop).SortOrder = sortedColumns(iAloop).SortOrder
            Next
            For iAloop = 0 To 7
                GridView1.Columns.Item(iAloop).GroupIndex = CType(myGroupArray(iAloop), Integer)
                myText = myGroupArray(iAloop).ToString
            Next

        End If
    End Sub

#Region "Dept Information"
    ''' <summary>
    ''' Fills the summary labels with department totals across all dates, titles the chart with the
    ''' department name, charts every department user and hides the user grid.
    ''' </summary>
    Public Sub PopDeptInfo()
        ' this sub populates the department totals
        Dim myRec As New ADODB.Recordset


        Dim myDate As DateTime
        Try
            GetDoNotIncludeID()
            ' Department-wide counts have no date range; these are the five figures shown by the
            ' grid, but for the whole department.
            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE agHELPDESKJOBS.iDEPTID=" & myDeptID.ToString
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            myTotal = myRec.RecordCount
            lblTotalJobs.Text = myRec.RecordCount.ToString
            myRec.Close()

            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE agHELPDESKJOBS.iDEPTID=" & myDeptID.ToString & " AND iSTATUS=" & myCompSYSID.ToString
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            myTotalComp = myRec.RecordCount
            lblTotalComplete.Text = myRec.RecordCount.ToString
            myRec.Close()

            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE agHELPDESKJOBS.iDEPTID=" & myDeptID.ToString & " AND iSTATUS<>" & myCompSYSID.ToString
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            lblTotalNotComplete.Text = myRec.RecordCount.ToString
            myRec.Close()
            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE agHELPDESKJOBS.iDEPTID=" & myDeptID.ToString & _
                            " AND iSTATUS<>" & myCompSYSID.ToString & _
                            " AND dESTCOMPDATE<'" & Format(Now, "MM/dd/yyyy") & "'"
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            myTotalOver = myRec.RecordCount
            lblTotalOverdue.Text = myRec.RecordCount.ToString
            myRec.Close()
            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE agHELPDESKJOBS.iDEPTID=" & myDeptID.ToString & _
                            " AND iSTATUS=" & myCompSYSID.ToString & _
                            " AND (dLASTDATE -dESTCOMPDATE <=0)"
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            ' Nothing completed shows as 100.0%; otherwise, for example, 7 on time out of 9
            ' completed gives 77.78, shown as 077.8%.
            If myTotalComp = 0 Then
                lblPCompletedOnTime.Text = "100.0%"
            Else
                lblPCompletedOnTime.Text = Format(((myRec.RecordCount / myTotalComp) * 100), "000.0") & "%"
            End If
            myRec.Close()


            ' A department with no jobs shows 000.0% overdue.
            If myTotal = 0 Then
                lblPOverdue.Text = "000.0%"
            Else
                lblPOverdue.Text = Format(((myTotalOver / myTotal) * 100), "000.0") & "%"
            End If

        Catch ex As Exception
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Getting the Department Information.", "Error", False, False)
        Finally

        End Try
        'Get the dept name
        Dim deptText As String
        ' This runs after the Try block, so the title and chart are still rebuilt when the counts
        ' fail.
        mySqlString = "SELECT DEPARTMENT FROM s3STAFFDEPARTMENTS WHERE SYSID=" & myDeptID.ToString
        myExec.CommandText = mySqlString
        myExec.Connection = myDad.myOleConnection
        deptText = s3GBCode.FixNull(myExec.ExecuteScalar)

        'Pop title for chart
        chartUser.Titles(0).Text = "The " & deptText & " Department Job Completion Record"


        'Pop the chart
        PopChartForUsers(True)

        ' The department view hides the per-user grid.
        gridUsers.Visible = False

    End Sub

#End Region

#Region "Selected User Information"
    ''' <summary>
    ''' Same five figures as PopDeptInfo, but for the focused grid user over all dates and with the
    ''' exclusion clause applied.
    ''' </summary>
    Private Sub GetUserTotals()

        'Get the the highlighted staff member
        Dim StaffSYSID As Long = GetFocusedRowSYSID()
        Dim myRec As New ADODB.Recordset



        Try
            GetDoNotIncludeID()
            ' The focused user's key comes from GetFocusedRowSYSID, which relies on
            ' UpdateUserChart having cleared sorting and grouping first.
            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & StaffSYSID.ToString & DoNotIncludeSQLStr
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            myTotal = myRec.RecordCount
            lblTotalJobs.Text = myRec.RecordCount.ToString
            myRec.Close()


            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & StaffSYSID.ToString & " AND iSTATUS=" & myCompSYSID.ToString & DoNotIncludeSQLStr
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            myTotalComp = myRec.RecordCount
            lblTotalComplete.Text = myRec.RecordCount.ToString
            myRec.Close()

            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & StaffSYSID.ToString & " AND iSTATUS<>" & myCompSYSID.ToString & DoNotIncludeSQLStr
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            lblTotalNotComplete.Text = myRec.RecordCount.ToString
            myRec.Close()
            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & StaffSYSID.ToString & _
                            " AND iSTATUS<>" & myCompSYSID.ToString & _
                            " AND dESTCOMPDATE<'" & Format(Now, "MM/dd/yyyy") & "'" & DoNotIncludeSQLStr
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            myTotalOver = myRec.RecordCount
            lblTotalOverdue.Text = myRec.RecordCount.ToString

            myRec.Close()
            mySqlString = "SELECT * FROM agHELPDESKJOBS WHERE iASSIGNEDTO=" & StaffSYSID.ToString & _
                            " AND iSTATUS=" & myCompSYSID.ToString & _
                            " AND (dLASTDATE -dESTCOMPDATE <=0)" & DoNotIncludeSQLStr
            myRec.Open(mySqlString, myDad.myConnection, 1, -1)
            ' The label falls back to 100.0% when the user has completed nothing.
            If myTotalComp = 0 Then
                lblPCompletedOnTime.Text = "100.0%"
            Else
                lblPCompletedOnTime.Text = Format(((myRec.RecordCount / myTotalComp) * 100), "000.0") & "%"
            End If
            myRec.Close()


            If myTotal = 0 Then
                lblPOverdue.Text = "000.0%"
            Else
                lblPOverdue.Text = Format(((myTotalOver / myTotal) * 100), "000.0") & "%"
            End If

        Catch ex As Exception
            s3GBCode.cMsgBoxOK("Ok", "There was an Error Getting the User Information.", "Error", False, False)
        Finally

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Redraws the chart only after loading has finished and outside a sort, and rejects a range
    ''' whose start is after its end.
    ''' </summary>
    Private Sub GridView1_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        If blnLoaded And Not blnSorting Then
            If myDateFrom > myDateTo Then
                s3GBCode.cMsgBoxOK("Ok", "Please Select a Valid Date Interval.", "Error", False, False)
            Else
                UpdateUserChart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the sort window, so SelectionChanged ignores selection changes raised by sorting.
    ''' </summary>
    Private Sub GridView1_StartSorting(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridView1.StartSorting
        blnSorting = True
    End Sub

#Region "Print"
    ''' <summary>
    ''' Builds the document of the third printing link and shows it in a modal preview.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnPrint.Click
        PrintingSystem1.Links(2).CreateDocument()
        PrintingSystem1.PreviewFormEx.ShowDialog()

    End Sub
#End Region


#Region "Help and Tear Off"
    'Procedure for Customizing mouse over events to include help and tear off functionality
    Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mycaption As String
        ' sender is read late bound; a control without a Text property ends up in the Catch and
        ' uses Help, as does an empty caption.
        Try
            mycaption = sender.text
        Catch
            mycaption = "Help"
        End Try

        If mycaption = "" Then mycaption = "Help"
        ' Passes the form name and the hovered control's name, together with the caption, to
        ' s3GBCode.ShowHelp.
        Call s3GBCode.ShowHelp(Me.Name, sender.Name, myDad, mycaption, Nothing)
    End Sub

    'Procedure to iterate through controls (recursively) adding help and tear off functionality
    Private Sub ItterateControls(ByVal ParentCont As Control)
        ' Depth first: children are handled before their parent gets its handler, and every
        ' control, whether a container or not, gets a MouseHover handler.
        Dim subctrl As Control
        For Each subctrl In ParentCont.Controls
            If subctrl.Controls.Count > 0 Then ItterateControls(subctrl)
            Try
                AddHandler subctrl.MouseHover, AddressOf DoHelp
            Catch ex As Exception
            End Try
        Next
    End Sub

    'Procedure adding help and tear off functionality
    Private Sub frmGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Attaches hover help to every control on the form when it loads.
        Call ItterateControls(Me)
    End Sub
#End Region

    Private Sub gridUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridUsers.Click

    End Sub

    ''' <summary>
    ''' Copies the selected grid rows to the clipboard. It builds a string table with one column per
    ''' visible grid column, a header row of captions and one row per selected user, then binds it
    ''' to gridCopy, selects everything and copies it.
    ''' </summary>
    Private Sub SimpleButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnExport.Click
        Try
            Dim arrSelectedUsers() As Integer
            Dim row As UserRecord
            Dim myText As String

            arrSelectedUsers = GridView1.GetSelectedRows
            Dim myTable As DataTable = New DataTable
            Dim myRow As DataRow
            Dim iCount, jCount As Integer
            jCount = 0
            iCount = 0
            For iCount = 0 To GridView1.Columns.Count - 1
                ' The hidden StaffID column (last, after Name through PCompleteOnChange) is not exported.
                If Not GridView1.Columns.Item(iCount).Visible Then Continue For
                Dim colDate As New DataColumn
                colDate.DataType = GetType(System.String)
                colDate.ColumnName = GridView1.Columns.Item(iCount).Name
                colDate.Caption = GridView1.Columns.Item(iCount).Caption
                myTable.Columns.Add(colDate)
            Next
            myRow = myTable.NewRow
            For iCount = 0 To myTable.Columns.Count - 1
                ' Header captions are taken by grid column index, for as many columns as the table
                ' has.
                myRow(iCount) = GridView1.Columns.Item(iCount).Caption
            Next
            myTable.Rows.Add(myRow)
            For iCount = 0 To arrSelectedUsers.Length - 1
                row = CType(GridView1.GetRow(arrSelectedUsers(iCount)), UserRecord)
                myRow = myTable.NewRow
                myRow = myTable.NewRow
                ' Values are placed by position 0 to 7 in the grid's layout order, following the
                ' column order set in PopUserGrid.
                myRow(0) = row.Name
                myRow(1) = row.TotalJobs
                myRow(2) = row.TotalComplete
                myRow(3) = row.TotalNotComplete
                myRow(4) = row.TotalOverdue
                myRow(5) = row.PCompleteOnTime
                myRow(6) = row.POverdue
                myRow(7) = row.PCompleteOnChange
                myTable.Rows.Add(myRow)
            Next
            ' PopulateColumns rebuilds gridviewCopy's columns from the new table before everything
            ' is selected and copied.
            gridCopy.DataSource = myTable
            gridviewCopy.OptionsSelection.MultiSelect = True
            gridviewCopy.PopulateColumns()
            gridviewCopy.SelectAll()
            gridviewCopy.CopyToClipboard()
            s3GBCode.cMsgBoxOK("OK", "Selection Has Been Copied To Clipboard", "Success", False, False)
        Catch ex As Exception
            s3GBCode.cMsgBoxOK("OK", "Error Copying Selection To Clipboard", "Error", False, False)
        End Try

    End Sub

    Private Sub bttnChartUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnChartUpdate.Click
        ' A disabled export button is taken to mean the department view, so all department users
        ' are charted; otherwise only the selected rows are.
        PopChartForUsers(Not (bttnExport.Enabled))
    End Sub

    Private Sub chartUser_BoundDataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chartUser.BoundDataChanged
        ' Clears the wait cursor set by PopChartForUsers once the bound data has changed.
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub chartUser_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles chartUser.Paint

    End Sub
End Class
