' Stand-in for DevExpress.XtraReports.UI: a report is a component that raises BeforePrint.
Namespace DevExpress.XtraReports.UI

    Public Class XtraReport
        Inherits System.ComponentModel.Component
        Public Event BeforePrint As System.Drawing.Printing.PrintEventHandler
        Protected Overridable Sub OnBeforePrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
            RaiseEvent BeforePrint(Me, e)
        End Sub
    End Class

End Namespace
