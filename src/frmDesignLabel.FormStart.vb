' Shows the label designer's starting layout after loading labels, and checks whether a field name
' is already stored in AGSTOCKLABEL by counting matching rows over the shared OleDb connection.
Partial Public Class frmDesignLabel
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub formStart()

        Call getLabels()
        spCLabel.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        ' Showing only Panel2 hides this splitter's first panel.
        splCLists.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2 'hide
        pnlLabel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default

    End Sub
    Function alreadyOnLabel(ByVal lName As String) As Boolean
        Dim Comm As New OleDb.OleDbCommand

        Comm.Connection = myDAD.myOleConnection
        Comm.CommandText = "SELECT COUNT(SFIELDNAME) FROM AGSTOCKLABEL WHERE SFIELDNAME = ?"
        ' A Nothing name is sent as an empty string.
        Comm.Parameters.AddWithValue("?", If(lName, String.Empty))
        ' Any count above zero means the name is already on the label.
        If s3GBCode.FixNullInt(Comm.ExecuteScalar) > 0 Then
            alreadyOnLabel = True
        Else
            alreadyOnLabel = False
        End If

    End Function
End Class
