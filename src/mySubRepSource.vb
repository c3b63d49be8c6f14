' A DevExpress report that keeps a frmReports2 form reference, which callers set and read through
' myMain.
Imports DevExpress.XtraReports.UI

Public Class mySubRepSource
    Inherits DevExpress.XtraReports.UI.XtraReport

    Private myMum As frmReports2
    Private sTest As String

    ''' <summary>
    ''' The getter and setter pass the stored reference through unchanged, and it stays Nothing
    ''' until a caller assigns it.
    ''' </summary>
    Public Property myMain() As frmReports2
        Get
            Return myMum
        End Get
        Set(ByVal Value As frmReports2)
            myMum = Value
        End Set
    End Property

    Private Sub mySubRep_BeforePrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles MyBase.BeforePrint
    End Sub
End Class
