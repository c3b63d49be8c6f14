' Stand-in for DevExpress.XtraEditors: each editor is the plain Windows Forms control it looks like.
Namespace DevExpress.XtraEditors

    Public Class XtraForm
        Inherits System.Windows.Forms.Form
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    Public Class LabelControl
        Inherits System.Windows.Forms.Label
    End Class

    Public Class SimpleButton
        Inherits System.Windows.Forms.Button
    End Class

    Public Class PanelControl
        Inherits System.Windows.Forms.Panel
    End Class

End Namespace

Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public Property SkinName As String = ""
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace
