' Works out a staff member's holiday entitlement and their week within a repeating hours pattern
' for the HR staff detail form, and loads each tab's content when the user changes tabs. All
' database reads and writes go through the shared command object myExec on myDad's OLE DB
' connection. Each method clears the parameters, binds the staff ID once and reuses that one
' parameter for several statements, so queries that are set up without clearing rely on it still
' being bound. Selecting the sickness and holidays tab runs CalcEntitleMent before the attendance
' grid is built.
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"
#End Region
#Region "GetStaffWeek"
    ''' <summary>
    ''' Returns the 1-based week of the staff member's repeating hours pattern that contains myDate.
    ''' The pattern length is the number of agHRSTAFFHOURS rows for the staff ID, and the anchor is
    ''' the dWEEKSTART of the iWEEK=1 row.
    ''' </summary>
    Function GetStaffWeek(ByVal StaffID As String, ByVal myDate As Date) As Int32
        'on the staff hours is there
        Dim iWeekCount As Int64 = 0
        myExecString = "SELECT COUNT(sSTAFFID) FROM agHRSTAFFHOURS WHERE sSTAFFID=?"
        myExec.CommandText = myExecString
        myExec.Connection = myDad.myOleConnection
        myExec.Parameters.Clear()
        myExec.Parameters.AddWithValue("@sSTAFFID", If(StaffID, ""))
        Dim iWeeks As Integer = teldeVikCode.FixNullDbl(myExec.ExecuteScalar)

        ' The staff ID parameter bound above is still attached, so this query reuses it; it is
        ' cleared only after this read.
        myExecString = "SELECT dWEEKSTART FROM agHRSTAFFHOURS WHERE sSTAFFID=? AND iWEEK=1"
        myExec.CommandText = myExecString
        myExec.Connection = myDad.myOleConnection

        ' With no week-1 row the scalar is Nothing, and the method falls back to week 1.
        Dim dStartDate As Object = myExec.ExecuteScalar
        myExec.Parameters.Clear()
        Dim dBreakDate As Object = Nothing

        'firstly get the start of the week
        Select Case myDate.DayOfWeek
            ' Each day steps back to the Monday of its week, so dBreakDate is always set and weeks
            ' start on Monday.
            Case DayOfWeek.Monday : dBreakDate = myDate
            Case DayOfWeek.Tuesday : dBreakDate = myDate.AddDays(-1)
            Case DayOfWeek.Wednesday : dBreakDate = myDate.AddDays(-2)
            Case DayOfWeek.Thursday : dBreakDate = myDate.AddDays(-3)
            Case DayOfWeek.Friday : dBreakDate = myDate.AddDays(-4)
            Case DayOfWeek.Saturday : dBreakDate = myDate.AddDays(-5)
            Case DayOfWeek.Sunday : dBreakDate = myDate.AddDays(-6)
        End Select
        Dim dRetDate As Integer
        Dim iWeekToShow As Long

        If dStartDate IsNot Nothing And dBreakDate IsNot Nothing Then
            iAloop = 1
            ' Adds the days from the anchor one anniversary year at a time, then adds the part
            ' year that remains, giving the plain day count up to that Monday.
            Do While dStartDate.AddYears(iAloop) < dBreakDate
                iWeekCount += DateDiff(DateInterval.DayOfYear, dStartDate.AddYears(iAloop - 1), dStartDate.AddYears(iAloop))
                iAloop = iAloop + 1
            Loop
            iWeekCount += DateDiff(DateInterval.DayOfYear, dStartDate.AddYears(iAloop - 1), dBreakDate)
            ' The Double from / is rounded, not truncated, when it is stored in the Long; 21 days
            ' gives 3 + 1 = week 4.
            iWeekToShow = (iWeekCount / 7) + 1

            ' Wraps the week number into the pattern, for example with 3 pattern weeks, week 5
            ' gives floor((5-1)/3)+1=2, then -6+3+5 = week 2.
            dRetDate = Math.Floor((iWeekToShow - 1) / iWeeks) + 1
            ' Equals iWeekToShow - (dRetDate - 1) * iWeeks; with 2 pattern weeks, week 4 gives
            ' dRetDate 2 and returns 2.
            Return (-(dRetDate) * iWeeks) + iWeeks + iWeekToShow
        Else
            Return 1
        End If

    End Function

#End Region
#Region "CalcEntitlement"
    ''' <summary>
    ''' Builds the holiday figure on a year that turns over at the 01/05 cutoff, which the month-5
    ''' tests check against. Staff get 20 days in their first cutoff year and one more for each
    ''' later year, up to 25. Part years are prorated as days / 365 * 20 and then moved up to the
    ''' next half day.
    ''' </summary>
    Private Sub CalcEntitleMent(ByVal StaffID As String)
        Dim dAnnLeft As Date
        Dim dPriorAnn As Double = 0
        Dim dEntitlement As Double
        Dim dDaysSinceStart As Double
        Dim oTest As Object
        Dim oLast As Object
        If txtStartDate.Text <> "" Then
            dAnnLeft = txtStartDate.Text
            dEntitlement = 0

            myExec.Parameters.Clear()
            ' This one parameter stays bound through every query and the update below, until the
            ' Clear at the end.
            myExec.Parameters.AddWithValue("@sSTAFFID", StaffID.ToString)
            mySQLString = "SELECT dLASTUPDATE FROM agHRSTAFFDETAIL WHERE sSTAFFID=?"
            myExec.Connection = myDad.myOleConnection
            myExec.CommandText = mySQLString
            oLast = myExec.ExecuteScalar
            ' Carried entitlement in dPriorAnn is only built when a last-update date is stored;
            ' otherwise it stays 0.
            If oLast IsNot System.DBNull.Value Then
                'there is an entry for a last update
                mySQLString = "SELECT iLEAVEENTITLEMENT FROM agHRSTAFFDETAIL WHERE sSTAFFID=?"
                myExec.Connection = myDad.myOleConnection
                myExec.CommandText = mySQLString
                dPriorAnn = teldeVikCode.fixNullDbl(myExec.ExecuteScalar)
                'it is possible that the staff were :
                'working in 2007 of 2008 when they were entitled to 24 holidays a year
                'but at some point in 2008 they were up to 25.
                'in these cases is there were to be an update for them i.e. :
                '       dPriorAnn        ->  01/05/2008
                '                        ->  19/08/2008
                '                        ->  14/11/2008
                '       dPriorAnn        ->  01/05/2009
                '                        ->  19/08/2009
                '       dLastUpdate      ->  14/06/2009
                'then it would take the latest date i.e. 14/06/2009 and work out if there
                'was 2 dates between the enabled date and the current date,
                'i.e. 01/05/2008 and 19/08/2008 had already passed, then add 2 * the newbenefit(25) to the current total
                'then step to the next year and find the number of annivarsaries since the step (2009).

                Dim dFromDate As Date
                ' Within the update's own year, a value is added only when the update came before
                ' month 5 and the current month is 5 or later; both inner branches set the same
                ' date.
                If CDate(oLast).Year = Now.Year Then
                    If CDate(oLast).Month < 5 And Now.Month >= 5 Then
                        'if the last updated (e.g. the past date) was done in the first quarter
                        'of the year and now is within the first quarter of the year.
                        If CDate(oLast).Month < 5 Then
                            dFromDate = CDate("01/05/" & CDate(oLast).AddYears(1).Year.ToString)
                        Else
                            dFromDate = CDate("01/05/" & CDate(oLast).AddYears(1).Year.ToString)
                        End If
                        dPriorAnn += Math.Round(DateDiff(DateInterval.Day, CDate("01/05/" & CDate(oLast).Year.ToString), dFromDate) / 365 * 20, 1)
                    End If
                Else
                    ' dFromDate is the first cutoff after the update: the same year's for months
                    ' before 5, otherwise the next year's.
                    If CDate(oLast).Month < 5 Then
                        dFromDate = CDate("01/05/" & CDate(oLast).Year.ToString)
                    Else
                        dFromDate = CDate("01/05/" & CDate(oLast).AddYears(1).Year.ToString)
                    End If
                    ' This adds 0 for an update before month 5, otherwise one cutoff year of 365
                    ' or 366 days, which is 20 or 20.1.
                    dPriorAnn += Math.Round(DateDiff(DateInterval.Day, CDate("01/05/" & CDate(oLast).Year.ToString), dFromDate) / 365 * 20, 1)
                    ' Moves a one-decimal value up to the next half day by reading the last
                    ' character as the tenths digit: 20.1 becomes 20.5 and 20.6 becomes 21.
                    If dPriorAnn - Math.Round(dPriorAnn, 0) <> 0 Then
                        If CInt(Mid(dPriorAnn.ToString, dPriorAnn.ToString.Length, 1)) < 5 Then
                            dPriorAnn = Mid(dPriorAnn.ToString, 1, dPriorAnn.ToString.Length - 1) & "5"
                        Else
                            dPriorAnn = Math.Round(dPriorAnn, 0, MidpointRounding.AwayFromZero)
                        End If
                    End If


                    Dim dThisAnniv As Date
                    ' dThisAnniv is the latest cutoff already reached; dLastAnniv below is the
                    ' first cutoff after the start date.
                    If Now.Month < 5 Then
                        dThisAnniv = CDate("01/05/" & Now.AddYears(-1).Year.ToString)
                    Else
                        dThisAnniv = CDate("01/05/" & Now.Year.ToString)
                    End If
                    Dim dLastAnniv As Date = dAnnLeft
                    If dAnnLeft.Month >= 5 Then
                        dLastAnniv = CDate("01/05/" & dAnnLeft.AddYears(1).Year.ToString)
                    Else
                        dLastAnniv = CDate("01/05/" & dAnnLeft.Year.ToString)
                    End If
                    Dim MyHoldingIInteger2 As Integer = 0
                    ' Adds a year's allowance for each cutoff from dFromDate up to dThisAnniv. A
                    ' year count of 0 to 4 adds 20 to 24 and any other value adds 25, so a cutoff
                    ' two calendar years after dLastAnniv adds 22.
                    Do While dFromDate.AddYears(MyHoldingIInteger2) <= dThisAnniv
                        Dim iYear As Long = DateDiff(DateInterval.Year, dLastAnniv, dFromDate.AddYears(MyHoldingIInteger2))
                        Select Case iYear
                            Case 0 To 4
                                Select Case iYear
                                    Case 0 : dPriorAnn += 20
                                    Case 1 : dPriorAnn += 21
                                    Case 2 : dPriorAnn += 22
                                    Case 3 : dPriorAnn += 23
                                    Case 4 : dPriorAnn += 24
                                End Select
                            Case Else
                                dPriorAnn += 25
                        End Select
                        MyHoldingIInteger2 = MyHoldingIInteger2 + 1
                    Loop
                End If
            End If

            ' Service shorter than the 365 or 366 days back to the same day last year gets a
            ' prorated first-year figure; longer service gets a whole-year figure.
            dDaysSinceStart = DateDiff(DateInterval.Day, dAnnLeft, Now)
            If dDaysSinceStart < DateDiff(DateInterval.Day, Now.AddYears(-1), Now) Then
                ' When the start month equals the current month, a start this year is worked out
                ' with the earlier months and a start last year with the later ones.
                Select Case If(dAnnLeft.Year < Now.Year, dAnnLeft.Month + 12, dAnnLeft.Month)
                    Case Is <= Now.Month
                        ' A start this year before month 5, with the current month now 5 or later,
                        ' has a full cutoff year begun, so it gets 20. Otherwise the days up to
                        ' the next cutoff are prorated: 89 days gives 4.876, which rounds to 4.9
                        ' and then to 5 below.
                        If Now.Month >= 5 And dAnnLeft.Month < 5 Then
                            dEntitlement = 20
                        Else
                            If dAnnLeft.Month < 5 Then
                                dEntitlement = Math.Round(DateDiff(DateInterval.Day, dAnnLeft, CDate("01/05/" & dAnnLeft.Year.ToString)) / 365 * 20, 1)
                            Else
                                dEntitlement = Math.Round(DateDiff(DateInterval.Day, dAnnLeft, CDate("01/05/" & dAnnLeft.AddYears(1).Year.ToString)) / 365 * 20, 1)
                            End If
                        End If
                    ' Every start from last year lands here, because its month plus 12 is greater
                    ' than any current month.
                    Case Is > Now.Month
                        If Now.Month < 5 And dAnnLeft.Month >= 5 Then
                            dEntitlement = Math.Round(DateDiff(DateInterval.Day, dAnnLeft, CDate("01/05/" & Now.Year.ToString)) / 365 * 20, 1)
                        Else
                            dEntitlement = 20
                        End If
                End Select
                If dEntitlement - Math.Round(dEntitlement, 0) <> 0 Then
                    If CInt(Mid(dEntitlement.ToString, dEntitlement.ToString.Length, 1)) < 5 Then
                        dEntitlement = Mid(dEntitlement.ToString, 1, dEntitlement.ToString.Length - 1) & "5"
                    Else
                        dEntitlement = Math.Round(dEntitlement, 0, MidpointRounding.AwayFromZero)
                    End If
                End If
            Else
                Dim dThisAnniv As Date
                Dim dLastAnniv As Date

                Dim MyHoldingIntegerThisYear As Integer = 0
                ' dThisAnniv is the start date when it falls on the cutoff, otherwise the first
                ' cutoff after it; dLastAnniv is the next cutoff still to come.
                dThisAnniv = dAnnLeft
                If dAnnLeft.Month >= 5 Then
                    If dAnnLeft <> "01/05/" & dAnnLeft.Year.ToString Then
                        dThisAnniv = "01/05/" & dAnnLeft.AddYears(1).Year.ToString
                    End If
                Else
                    dThisAnniv = "01/05/" & dAnnLeft.Year.ToString
                End If

                If Now.Month < 5 Then
                    dLastAnniv = "01/05/" & Now.Year.ToString
                Else
                    dLastAnniv = "01/05/" & Now.AddYears(1).Year.ToString
                End If

                ' A start in month 7 with the current month 3 three years later gives cutoffs two
                ' years apart, so the figure is 22.
                MyHoldingIntegerThisYear = DateDiff(DateInterval.Year, dThisAnniv, dLastAnniv)
                Select Case MyHoldingIntegerThisYear
                    Case 0 : dEntitlement = 20
                    Case 1 : dEntitlement = 21
                    Case 2 : dEntitlement = 22
                    Case 3 : dEntitlement = 23
                    Case 4 : dEntitlement = 24
                    Case Else : dEntitlement = 25
                End Select
            End If
            dEntitlement = dEntitlement + dPriorAnn

            lblTotalEntitle.Text = dEntitlement.ToString

            mySQLString = "SELECT iLEAVEENTITLEMENT FROM agHRSTAFFDETAIL WHERE sSTAFFID=?"
            myExec.CommandText = mySQLString
            myExec.Connection = myDad.myOleConnection

            'no entry for this Staff member in the HR set up
            oTest = myExec.ExecuteScalar
            ' Only a missing or null stored value is replaced by the computed total. An existing
            ' value stays as it is and is what lblEntitleLeft shows.
            If oTest Is Nothing OrElse oTest Is System.DBNull.Value Then
                oTest = dEntitlement
                mySQLString = "UPDATE agHRSTAFFDETAIL " & _
                               "SET iLEAVEENTITLEMENT =" & oTest.ToString & _
                               " WHERE sSTAFFID=?"
                myExec.CommandText = mySQLString
                myExec.Connection = myDad.myOleConnection
                myExec.ExecuteNonQuery()
            End If
            ' Clearing here leaves myExec free for the next caller's own parameters.
            myExec.Parameters.Clear()

            lblEntitleLeft.Text = oTest.ToString
        Else
            ' With no start date only this label is cleared; lblTotalEntitle keeps its old text.
            lblEntitleLeft.Text = ""
        End If


    End Sub
#End Region
#Region "Select PageChanged"
    ''' <summary>
    ''' Loads a tab's data when that tab is selected, matched by the page control's name; the job
    ''' role tab and any other name do nothing.
    ''' </summary>
    Private Sub tabStaffDetail_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabStaffDetail.SelectedPageChanged
        Select Case CType(e.Page, System.Windows.Forms.Control).Name
            Case "tabpageJobRole"
            Case "tabpageSicknessAndHolidays"
                CalcEntitleMent(myStaffID)
                CreateAttendanceTableAndPopGrid()
            Case "tabpageTrainingAndDevelopment"
                PopEducationGroup()
                ' The same routine fills both the professional and vocational panels, chosen by
                ' the scroll control passed in.
                PopProfessionalAndVocationalGroups(scrollProfessional)
                PopProfessionalAndVocationalGroups(scrollVocational)
            Case "tabpageClockIn"
                PopPrintTable()
                PopPrints()
        End Select
    End Sub
#End Region
End Class
