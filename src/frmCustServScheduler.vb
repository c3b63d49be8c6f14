Imports System.Data.OleDb

''' <summary>
''' The help desk's Scheduler tab: the department's jobs that the help desk's filter lets through,
''' as a list and as appointments from when each was logged to its estimated completion.
''' </summary>
Public Class frmCustServScheduler
    Public myDad As frmBellerophon
    Public myDeptID As Long
    Public myRibbon As DevExpress.XtraBars.Ribbon.RibbonControl
    Public myTab As DevExpress.XtraTab.XtraTabControl
    Public myMain As frmCustServ

    Public Sub LoadForm()
        Dim myJobs As New DataTable
        ' Jobs are joined to their status and job info with left joins, so a job with neither
        ' still appears. myMain.sFilterString is pasted straight after the department test, so it
        ' must be empty or begin with its own AND clause.
        Dim myAdapter As New OleDbDataAdapter("SELECT DISTINCT agHELPDESKJOBS.iJOBNO AS [Job No], agHELPDESKSTATUS.sSTATUS AS Status, agHELPDESKJOBS.dDATE AS Logged, agHELPDESKJOBS.dESTCOMPDATE AS [Est Comp], agHELPDESKJOBS.sNOTES AS Notes " & _
            "FROM agHELPDESKJOBS LEFT OUTER JOIN agHELPDESKSTATUS ON agHELPDESKJOBS.iSTATUS = agHELPDESKSTATUS.SYSHELPDESKSTATUS " & _
            "LEFT OUTER JOIN agHELPDESKJOBINFO ON agHELPDESKJOBINFO.iJOBINFOID = agHELPDESKJOBS.iJOBINFOID " & _
            "WHERE agHELPDESKJOBS.iDEPTID = ?" & myMain.sFilterString & " ORDER BY agHELPDESKJOBS.iJOBNO", myDad.myOleConnection)
        ' OLE DB matches ? markers by position, so this value fills the department marker, the
        ' first one in the statement.
        myAdapter.SelectCommand.Parameters.AddWithValue("@DEPT", myDeptID)
        Try
            myAdapter.Fill(myJobs)
        Catch ex As Exception
            cMsgBoxOK("OK", "There was an error loading the jobs.", "Error", False, False)
        End Try
        gridJobs.DataSource = myJobs
        ' Old appointments are cleared first so a reload does not duplicate them.
        schedStore.Appointments.Clear()
        For Each myRow As DataRow In myJobs.Rows
            ' Jobs with no logged date stay in the grid but get no appointment.
            If IsDBNull(myRow("Logged")) Then Continue For
            Dim myJob As DevExpress.XtraScheduler.Appointment = schedStore.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
            myJob.Start = myRow("Logged")
            ' Without an estimated completion the appointment runs one hour, so a job logged at
            ' 09:00 ends at 10:00.
            myJob.End = If(IsDBNull(myRow("Est Comp")), myJob.Start.AddHours(1), myRow("Est Comp"))
            myJob.Subject = "Job " & myRow("Job No").ToString & " (" & FixNull(myRow("Status")) & ")"
            myJob.Description = FixNull(myRow("Notes"))
            myJob.CustomFields("Job No") = myRow("Job No")
            schedStore.Appointments.Add(myJob)
        Next
    End Sub
End Class
