Imports System.Data.OleDb

''' <summary>
''' The customers (s3CUSTOMER): the focused one's SYSID shows in lblSYSID, and Job Roles opens
''' frmCustRole for it.
''' </summary>
Public Class frmCusts
    Public myDad As frmBellerophon

    ''' <summary>
    ''' Selecting every customer by name, hiding SYSID, then calling ShowCustomer sets the label and
    ''' button for whichever row the grid focuses after binding.
    ''' </summary>
    Public Sub FrmStart()
        Dim dt As New DataTable("Customers")
        Dim da As New OleDbDataAdapter("SELECT SYSID, ACCOUNTNO AS [Account No], NAME AS [Name] FROM s3CUSTOMER ORDER BY NAME", myDad.myOleConnection)
        da.Fill(dt)
        gridCusts.DataSource = dt
        gridviewCusts.Columns("SYSID").Visible = False
        ShowCustomer()
    End Sub

    ''' <summary>
    ''' When no row is focused, as with an empty table, the label reads 0 and Job Roles is disabled.
    ''' </summary>
    Private Sub ShowCustomer()
        Dim myRow As DataRow = gridviewCusts.GetDataRow(gridviewCusts.FocusedRowHandle)
        If myRow Is Nothing Then
            lblSYSID.Text = "0"
        Else
            lblSYSID.Text = myRow("SYSID").ToString
        End If
        bttnRoles.Enabled = myRow IsNot Nothing
    End Sub

    Private Sub gridviewCusts_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gridviewCusts.FocusedRowChanged
        ShowCustomer()
    End Sub

    Private Sub bttnRoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRoles.Click
        Dim f As New frmCustRole
        f.myDad = myDad
        f.myMum = Me
        ' The ID comes from the label text. The button is enabled only while a row is focused, so
        ' the label then holds that row's SYSID.
        f.custID = CInt(lblSYSID.Text)
        f.Show(myDad)
    End Sub
End Class
