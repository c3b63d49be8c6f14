' Fills the customer service form's summary tab and its ribbon drop-downs from the database.
' LoadSummary builds one date filter from the summary radio group and then runs a chain of count
' queries through the shared command myExec on myDad's OLE connection, writing each result into a
' gauge. The order matters: the on-time percentage reads the completed count back out of
' gaugeComplete. The sub-type list is rebuilt each time its editor opens, while the customer list
' is filled only once, when first needed.
Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub LoadSummary()
        Try
            Dim myCount As String
            Dim myIn As Object
            Dim myFilter As String = ""
            Dim mySQL As String
            ' Rebuilds one DATETIME per job by joining the day, month name and year of dLASTDATE
            ' with the hour, minute and second of dLASTTIME, so the period filters compare on both
            ' columns together.
            Dim mySQLDate As String = "CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME)"
            ' The index is shifted down by one, so the first radio item gives -1. No case matches
            ' it, myFilter stays empty, and every count covers all dates. Items 1 to 4 map to
            ' cases 0 to 3.
            Select Case (radioSummary.SelectedIndex - 1)
                Case 0 'This Month
                    myFilter = " AND " & mySQLDate & ">='" & Now.Month.ToString & "/01/" & Now.Year.ToString & "' AND " & mySQLDate & "<'" & Now.AddDays(1).Month.ToString & "/" & Date.DaysInMonth(Now.AddDays(1).Year, Now.AddDays(1).Month).ToString & "/" & Now.AddDays(1).Year.ToString & "'"
                Case 1 'Previous Month
                    ' AddMonths carries the year, so in month 1 the lower bound uses month 12 of
                    ' the previous year, and the upper bound is the first of the current month.
                    myFilter = " AND " & mySQLDate & ">='" & Now.AddMonths(-1).Month.ToString & "/01/" & Now.AddMonths(-1).Year.ToString & "' AND " & mySQLDate & "<'" & Now.Month.ToString & "/01/" & Now.Year.ToString & "'"
                Case 2 'This Year
                    myFilter = " AND " & mySQLDate & ">='01/01/" & Now.Year.ToString & "' AND " & mySQLDate & "<'01/01/" & Now.AddYears(1).Year.ToString & "'"
                Case 3 'Last Year
                    myFilter = " AND " & mySQLDate & ">='01/01/" & Now.AddYears(-1).Year.ToString & "' AND " & mySQLDate & "<'01/01/" & Now.Year.ToString & "'"
            End Select


            'total
            mySQL = ""
            ' myFilter is either empty or begins with " AND ", so it can be appended straight
            ' after the department condition.
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS WHERE iDEPTID=" & myDeptID.ToString & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            ' ExecuteScalar returns the first column of the first row, and the count is converted
            ' implicitly to a string for the gauge text.
            myCount = myExec.ExecuteScalar
            Me.gaugeTotal.Text = myCount
            'open
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='OPEN'" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeOpen.Text = myCount


            'completed
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='COMPLETED'" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeComplete.Text = myCount

            'users
            mySQL = "SELECT COUNT(SYSHELPDESKUSERS) FROM agHELPDESKUSERS WHERE iDEPTID=" & Me.myDeptID.ToString
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeUsers.Text = myCount

            'users logged in
            mySQL = "SELECT COUNT(SYSHELPDESKUSERS) AS MYCOUNT FROM agHELPDESKUSERS WHERE ((SELECT TOP (1) s3USERMOVEMENTS.STATUS FROM s3USERMOVEMENTS LEFT OUTER JOIN agHELPDESKUSERS AS agHELPDESKUSERS_1 ON s3USERMOVEMENTS.USERID = agHELPDESKUSERS_1.iUSERID WHERE(agHELPDESKUSERS.SYSHELPDESKUSERS = agHELPDESKUSERS_1.SYSHELPDESKUSERS) ORDER BY s3USERMOVEMENTS.SYSID DESC) = 'LOGIN') AND agHELPDESKUSERS.iDEPTID=" & Me.myDeptID.ToString
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeUsersLoggedIn.Text = myCount

            'get the max for the overdue
            mySQL = "SELECT iOVERDUEGAUGEMAX FROM agHELPDESKMAINTENANCE WHERE iDEPTID=" & Me.myDeptID.ToString
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myIn = myExec.ExecuteScalar
            ' With no maintenance row, ExecuteScalar returns Nothing and both scales keep their
            ' current maximum. A row with a null value falls back to 30.
            If myIn IsNot Nothing Then
                If myIn Is System.DBNull.Value Then
                    myIn = 30
                End If
                Me.gaugeOverdue.Scales(0).MaxValue = CType(myIn, Single)
                Me.gaugeOverdue.Scales(1).MaxValue = CType(myIn, Single)
            End If

            'overdue
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='OPEN' AND agHELPDESKJOBS.dESTCOMPDATE<='" & Format(Now, "MM/dd/yyyy HH:mm:ss") & "'" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeOverdue.Scales(0).Value = CType(myCount, Single)

            'on time
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='COMPLETED'  AND CAST(DATENAME(day,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(month,agHELPDESKJOBS.dLASTDATE) + '/' + DATENAME(year,agHELPDESKJOBS.dLASTDATE) + ' ' + DATENAME(hour,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(minute,agHELPDESKJOBS.dLASTTIME) + ':' + DATENAME(second,agHELPDESKJOBS.dLASTTIME)  AS DATETIME) <=agHELPDESKJOBS.dESTCOMPDATE" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Dim myOnTime As Integer
            ' This divides by the completed count already shown in gaugeComplete, so the completed
            ' query must run before this step. For example, 7 on time out of 9 completed gives
            ' 77.8, which Ceiling raises to 78. With no completed jobs the gauge shows 100 rather
            ' than dividing by zero.
            If Me.gaugeComplete.Text <> 0 Then
                myOnTime = Math.Ceiling(myCount / Me.gaugeComplete.Text * 100)
            Else
                myOnTime = 100
            End If

            Me.gaugeOnTime.Scales(0).Value = CType(myOnTime, Single)

            'cancelled
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='CANCELLED'" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeCancelled.Text = myCount

            'actioned
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='BEING ACTIONED'" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeActioned.Text = myCount

            'monitored
            mySQL = "SELECT COUNT(SYSHELPDESKJOBS) FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS=agHELPDESKSTATUS.SYSHELPDESKSTATUS WHERE iDEPTID=" & Me.myDeptID.ToString & "  AND agHELPDESKSTATUS.sSTATUS='BEING MONITORED'" & myFilter
            myExec.CommandText = mySQL
            myExec.Connection = myDad.myOleConnection
            myCount = myExec.ExecuteScalar
            Me.gaugeMonitored.Text = myCount


        Catch ex As Exception
            ' An exception at any step skips the remaining queries. Gauges set earlier keep their
            ' new values and the rest keep their old ones.
            cMsgBoxOK("OK", "There was an error loading the summary.", "Error", False, False)
        End Try
    End Sub

    Private Sub radioSummary_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioSummary.SelectedIndexChanged
        ' Each change of period re-runs every query, including the user counts that ignore the
        ' period.
        LoadSummary()
    End Sub

    Private Sub tpSummary_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tpSummary.Paint
    End Sub

    ''' <summary>
    ''' The sub-type list is rebuilt each time the editor opens, so it follows the current myType
    ''' and department.
    ''' </summary>
    Private Sub comboboxTypeItem_ShowingEditor(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemCancelEventArgs) Handles comboboxTypeItem.ShowingEditor
        Try
            Dim RS As New ADODB.Recordset
            repositorySubItem.Items.Clear()

            mySQLString = "SELECT     agHELPDESKSUB.sDESC AS SUBTYPE FROM agHELPDESKSUB LEFT OUTER JOIN agHELPDESKMAIN ON agHELPDESKSUB.iMAINID = agHELPDESKMAIN.SYSHELPDESKMAIN WHERE agHELPDESKMAIN.iDEPTID = " & myDeptID.ToString & " AND agHELPDESKMAIN.SYSHELPDESKMAIN=" & myType.ToString
            ' Cursor type 1 is a keyset cursor, which gives RecordCount a usable value for the
            ' check below. Lock type -1 leaves locking unspecified.
            RS.Open(mySQLString, myDad.myConnection, 1, -1)
            With RS
                ' With an empty result the loop is skipped and the list stays cleared.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do Until .EOF
                        ' Skips names already in the list. The list is cleared before the query,
                        ' so only entries for the current type remain.
                        If Not repositorySubItem.Items.Contains(.Fields("SUBTYPE").Value) Then
                            repositorySubItem.Items.Add(.Fields("SUBTYPE").Value)
                        End If
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With

        Catch ex As Exception
            cMsgBoxOK("OK", "There was an error loading the sub-types.", "Error", False, False)
        End Try
    End Sub

    Private Sub comboBoxRibbonCust_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboBoxRibbonCust.EditValueChanged
        ' The customer list is loaded lazily and only while it is empty. Once filled, neither this
        ' handler nor the ShowingEditor handler reloads it.
        If repositoryReqCust.Items.Count = 0 Then PopCustomerFilter()
    End Sub

    Private Sub comboBoxRibbonCust_ShowingEditor(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemCancelEventArgs) Handles comboBoxRibbonCust.ShowingEditor
        ' Opening the editor triggers the same one-time load, so the list is ready whether the
        ' user opens it or the value changes first.
        If repositoryReqCust.Items.Count = 0 Then PopCustomerFilter()
    End Sub
End Class
