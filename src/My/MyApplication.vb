Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Makes frmBellerophon the main form, whose Load connects and logs in.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.GARTATEC.frmBellerophon
        End Sub
    End Class
End Namespace
