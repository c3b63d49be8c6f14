''' <summary>Shows a Crystal report in its viewer, crRPT.</summary>
Public Class frmCRView

End Class
