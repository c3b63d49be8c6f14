''' <summary>
''' The report form that owns a sub-report (mySubRepSource.myMain); no job opens it.
''' </summary>
Public Class frmReports2
End Class
