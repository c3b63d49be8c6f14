' Stand-in for Crystal Reports: a report renderer and its printer, which can't be had here. The
' document keeps the path it loads and its print options; printing and the viewer draw nothing.
Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable
        Public ReadOnly Property FileName As String = ""
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public Property RecordSelectionFormula As String = ""
        Public Sub Load(ByVal filename As String)
            _FileName = filename
        End Sub
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
        End Sub
        ''' <summary>Unloads the report: the document forgets its path.</summary>
        Public Sub Close()
            _FileName = ""
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

End Namespace

Namespace Global.CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.Control
        Public Property ReportSource As Object
        Public Property SelectionFormula As String = ""
        Public Property ZoomLevel As Integer = 100
        Public Sub Zoom(ByVal level As Integer)
            ZoomLevel = level
        End Sub
        Public Sub RefreshReport()
        End Sub
    End Class

End Namespace
