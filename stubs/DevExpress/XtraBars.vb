' Stand-in for DevExpress.XtraBars (ribbon): a strip docked at the top of its form.
Namespace DevExpress.XtraBars.Ribbon

    Public Class RibbonControl
        Inherits System.Windows.Forms.Panel
    End Class

End Namespace
