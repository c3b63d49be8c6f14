' Stand-in for the fingerprint reader's ActiveX control (AxGrFingerXLib): a device, so a plain
' control that starts and stops without error and reports no sensor (no SensorPlug, no images).
Namespace Global.AxGrFingerXLib

    Public Class AxGrFingerXCtrl
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize
        Public Event ImageAcquired(ByVal sender As Object, ByVal e As _IGrFingerXCtrlEvents_ImageAcquiredEvent)
        Public Event SensorPlug(ByVal sender As Object, ByVal e As _IGrFingerXCtrlEvents_SensorPlugEvent)
        Public Event SensorUnplug(ByVal sender As Object, ByVal e As _IGrFingerXCtrlEvents_SensorUnplugEvent)
        Public Property OcxState As Object

        Public Function Initialize() As Integer
            Return 0
        End Function
        Public Function CapInitialize() As Integer
            Return 0
        End Function
        Public Function CapFinalize() As Integer
            Return 0
        End Function
        Public Shadows Function Finalize() As Integer
            Return 0
        End Function
        Public Function CapStartCapture(ByVal idSensor As Object) As Integer
            Return 0
        End Function
        Public Function CapStopCapture(ByVal idSensor As Object) As Integer
            Return 0
        End Function
        ''' <summary>
        ''' CapRawImageToHandle and Extract return 0 without writing image, template or size, so
        ''' those keep what the caller passed in; the library's calls fill them with the image and
        ''' the extracted template.
        ''' </summary>
        Public Function CapRawImageToHandle(ByVal rawImage As Object, ByVal width As Integer, ByVal height As Integer, ByVal hdc As Integer, ByRef image As Image) As Integer
            Return 0
        End Function
        Public Function Extract(ByVal rawImage As Object, ByVal width As Integer, ByVal height As Integer, ByVal res As Integer, ByRef template As Array, ByRef size As Integer) As Integer
            Return 0
        End Function
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class _IGrFingerXCtrlEvents_ImageAcquiredEvent
        Public rawImage As Object
        Public width As Integer
        Public height As Integer
        Public res As Integer
    End Class

    Public Class _IGrFingerXCtrlEvents_SensorPlugEvent
        Public idSensor As String
    End Class

    Public Class _IGrFingerXCtrlEvents_SensorUnplugEvent
        Public idSensor As String
    End Class

End Namespace
