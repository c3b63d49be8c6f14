Imports System.Data.OleDb

''' <summary>
''' The documents kept for one category (the help desk's is "Helpdesk"), by the reference they were
''' filed under (a job number). Set up by the help desk, it sits on its jobs form's Documents tab.
''' </summary>
Public Class frmDocumentStore
    Public myDad As frmBellerophon
    Public myMumHelpDesk As frmCustServJobs
    Public docCategory As String = ""

    ''' <summary>Lists the category's documents whose reference starts with sReference (all when empty).</summary>
    Public Sub popDocGrid(ByVal sReference As String)
        If Parent Is Nothing AndAlso myMumHelpDesk IsNot Nothing Then myMumHelpDesk.XtraTabPage2.Controls.Add(Me)
        Dim myDocs As New DataTable
        Dim myAdapter As New OleDbDataAdapter("SELECT sREFERENCE AS Reference, sDESC AS Description, sFILENAME AS [File], dADDED AS Added FROM s3DOCUMENTS WHERE sCATEGORY = ? AND sREFERENCE LIKE ? ORDER BY dADDED DESC", myDad.myOleConnection)
        myAdapter.SelectCommand.Parameters.AddWithValue("@CAT", docCategory)
        myAdapter.SelectCommand.Parameters.AddWithValue("@REF", sReference & "%")
        Try
            myAdapter.Fill(myDocs)
        Catch ex As Exception
            cMsgBoxOK("OK", "There was an error loading the documents.", "Error", False, False)
        End Try
        gridDocs.DataSource = myDocs
    End Sub

    ''' <summary>The documents of the job shown on the help desk's jobs form.</summary>
    Private Sub btnSearchCust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchCust.Click
        popDocGrid(If(myMumHelpDesk Is Nothing, "", Trim(myMumHelpDesk.TxtJobNumber.Text)))
    End Sub
End Class
