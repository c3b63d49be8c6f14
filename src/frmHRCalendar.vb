Imports System.Data.OleDb

''' <summary>
''' The HR staff list: every member of s3STAFF in myStaffTable, and a tab for each opened staff
''' record (frmHRStaffDetail), named by the staff ID, or "New" for a record not yet saved.
''' </summary>
Public Class frmHRCalendar
    Public myDad As frmBellerophon
    Public myMum As frmBellerophon
    Public myStaffTable As New DataTable("Staff")

    ''' <summary>Fills the staff list.</summary>
    Public Sub FormStart()
        myStaffTable.Clear()
        Dim myAdapter As New OleDbDataAdapter("SELECT s3STAFF.FORENAME + ' ' + s3STAFF.SURNAME AS Name, s3STAFF.DIVISION AS Division, s3STAFF.STAFFID AS StaffID, s3STAFFDEPARTMENTS.DEPARTMENT AS Department " & _
            "FROM s3STAFF LEFT OUTER JOIN s3STAFFDEPARTMENTS ON s3STAFF.DEPARTMENT = s3STAFFDEPARTMENTS.SYSID ORDER BY s3STAFF.SURNAME, s3STAFF.FORENAME", myDad.myOleConnection)
        myAdapter.Fill(myStaffTable)
        gridStaff.DataSource = myStaffTable
        gridviewStaff.Columns("StaffID").Visible = False
    End Sub

    ''' <summary>Shows the record of a staff member (Nothing: a new one) in its tab, opening it if need be.</summary>
    Public Sub OpenStaff(ByVal sStaffID As String, ByVal sName As String)
        Dim sPage As String = If(sStaffID, "New")
        For Each myPage As DevExpress.XtraTab.XtraTabPage In tabStaff.TabPages
            If myPage.Name = sPage Then tabStaff.SelectedTabPage = myPage : Exit Sub
        Next
        Dim myNewPage As New DevExpress.XtraTab.XtraTabPage
        myNewPage.Name = sPage
        myNewPage.Text = sName
        tabStaff.TabPages.Add(myNewPage)
        Dim myRecord As New frmHRStaffDetail
        myRecord.myDad = myDad
        myRecord.myMum = Me
        myRecord.myStaffID = sStaffID
        myRecord.blnNew = (sStaffID Is Nothing)
        myRecord.TopLevel = False
        myRecord.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        myRecord.Dock = DockStyle.Fill
        myNewPage.Controls.Add(myRecord)
        myRecord.Show()
        tabStaff.SelectedTabPage = myNewPage
    End Sub

    Private Sub bttnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNew.Click
        OpenStaff(Nothing, "New Staff Member")
    End Sub

    Private Sub bttnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOpen.Click, gridviewStaff.DoubleClick
        Dim myRow As DataRow = gridviewStaff.GetDataRow(gridviewStaff.FocusedRowHandle)
        If myRow IsNot Nothing Then OpenStaff(FixNull(myRow("StaffID")), FixNull(myRow("Name")))
    End Sub

    ''' <summary>Closes the record shown (the staff list stays).</summary>
    Private Sub bttnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnClose.Click
        Dim myPage As DevExpress.XtraTab.XtraTabPage = tabStaff.SelectedTabPage
        If myPage Is Nothing OrElse myPage Is tabpageStaff Then Exit Sub
        tabStaff.TabPages.Remove(myPage)
        myPage.Dispose()
    End Sub

    Private Sub frmHRCalendar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If myDad IsNot Nothing Then myDad.bHRCalendar = False
    End Sub
End Class
