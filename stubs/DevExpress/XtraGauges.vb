' Stand-in for DevExpress.XtraGauges: a GaugeControl is a panel that draws each of its gauges as
' text in the gauge's bounds (a digital gauge its Text, a linear or circular gauge its first scale's
' Value of MaxValue). The layers, needles and caps are components that keep their settings.
Imports System.ComponentModel

Namespace DevExpress.XtraGauges.Win

    Public Class GaugeControl
        Inherits System.Windows.Forms.Panel
        Public ReadOnly Property Gauges As New GaugeCollection(Me)

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            For Each myGauge As Base.GaugeBase In Gauges
                Dim myBounds As System.Drawing.Rectangle = If(myGauge.Bounds.IsEmpty, ClientRectangle, myGauge.Bounds)
                Using myFont As New System.Drawing.Font(Font.FontFamily, 16, System.Drawing.FontStyle.Bold)
                    System.Windows.Forms.TextRenderer.DrawText(e.Graphics, myGauge.DisplayText, myFont, myBounds, System.Drawing.Color.DarkBlue, System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter)
                End Using
            Next
        End Sub
    End Class

    Public Class GaugeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Base.GaugeBase)
        Private ReadOnly myOwner As GaugeControl
        Public Sub New(ByVal myControl As GaugeControl)
            myOwner = myControl
        End Sub
        Public Sub AddRange(ByVal myGauges() As Base.GaugeBase)
            For Each myGauge As Base.GaugeBase In myGauges
                Add(myGauge)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myGauge As Base.GaugeBase)
            MyBase.InsertItem(index, myGauge)
            myGauge.Owner = myOwner
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Base

    ''' <summary>A gauge; DisplayText is what the stand-in draws.</summary>
    Public MustInherit Class GaugeBase
        Inherits GaugeComponent
        Friend Owner As GaugeControl
        Public Property Bounds As System.Drawing.Rectangle
        Public MustOverride ReadOnly Property DisplayText As String
        Protected Sub Redraw()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A part of a gauge; keeps its settings only.</summary>
    Public Class GaugeComponent
        Inherits System.ComponentModel.Component
        Implements ISupportInitialize
        Public Property Name As String = ""
        ''' <summary>
        ''' BeginInit and EndInit have empty bodies in this stub, so nothing is held back between
        ''' them and each setting takes effect as soon as it is assigned.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A scale: Value between MinValue and MaxValue.</summary>
    Public Class ScaleComponent
        Inherits GaugeComponent
        Private sValue As Single
        Friend Gauge As GaugeBase
        Public Property MinValue As Single
        Public Property MaxValue As Single = 100
        Public Property Value As Single
            Get
                Return sValue
            End Get
            Set(ByVal value As Single)
                sValue = value
                If Gauge IsNot Nothing AndAlso Gauge.Owner IsNot Nothing Then Gauge.Owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class ScaleCollection(Of T As ScaleComponent)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Private ReadOnly myGauge As GaugeBase
        Public Sub New(ByVal myOwner As GaugeBase)
            myGauge = myOwner
        End Sub
        Public Sub AddRange(ByVal myScales() As T)
            For Each myScale As T In myScales
                Add(myScale)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myScale As T)
            MyBase.InsertItem(index, myScale)
            myScale.Gauge = myGauge
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges.Digital

    Public Class DigitalGauge
        Inherits DevExpress.XtraGauges.Win.Base.GaugeBase
        Private sText As String = ""
        Public Property Text As String
            Get
                Return sText
            End Get
            Set(ByVal value As String)
                sText = value
                Redraw()
            End Set
        End Property
        Public Overrides ReadOnly Property DisplayText As String
            Get
                Return sText
            End Get
        End Property
    End Class

    Public Class DigitalBackgroundLayerComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges.Linear

    Public Class LinearGauge
        Inherits DevExpress.XtraGauges.Win.Base.GaugeBase
        Public ReadOnly Property Scales As DevExpress.XtraGauges.Win.Base.ScaleCollection(Of LinearScaleComponent)
        Public Sub New()
            Scales = New DevExpress.XtraGauges.Win.Base.ScaleCollection(Of LinearScaleComponent)(Me)
        End Sub
        Public Overrides ReadOnly Property DisplayText As String
            Get
                Return If(Scales.Count = 0, "", Scales(0).Value & " / " & Scales(0).MaxValue)
            End Get
        End Property
    End Class

    Public Class LinearScaleComponent
        Inherits DevExpress.XtraGauges.Win.Base.ScaleComponent
    End Class

    Public Class LinearScaleBackgroundLayerComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

    Public Class LinearScaleLevelComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Win.Gauges.Circular

    Public Class CircularGauge
        Inherits DevExpress.XtraGauges.Win.Base.GaugeBase
        Public ReadOnly Property Scales As DevExpress.XtraGauges.Win.Base.ScaleCollection(Of ArcScaleComponent)
        Public Sub New()
            Scales = New DevExpress.XtraGauges.Win.Base.ScaleCollection(Of ArcScaleComponent)(Me)
        End Sub
        Public Overrides ReadOnly Property DisplayText As String
            Get
                Return If(Scales.Count = 0, "", CStr(Scales(0).Value))
            End Get
        End Property
    End Class

    Public Class ArcScaleComponent
        Inherits DevExpress.XtraGauges.Win.Base.ScaleComponent
    End Class

    Public Class ArcScaleBackgroundLayerComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

    Public Class ArcScaleEffectLayerComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

    Public Class ArcScaleNeedleComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

    Public Class ArcScaleSpindleCapComponent
        Inherits DevExpress.XtraGauges.Win.Base.GaugeComponent
    End Class

End Namespace

Namespace DevExpress.XtraGauges.Core.Model

    Public Enum BackgroundLayerShapeType
        CircularScale1
        LinearScale1
    End Enum

    Public Enum DigitalBackgroundShapeSetType
        Style7
        Style9
        Style10
    End Enum

    Public Enum EffectLayerShapeType
        CircularScaleEffect2
    End Enum

    Public Enum LabelOrientation
        Circular
        Opposite
    End Enum

    Public Enum NeedleShapeType
        Style7
        Style9
        Style10
    End Enum

    Public Enum SpindleCapShapeType
        Style7
        Style9
        Style10
    End Enum

    Public Enum TickmarkShapeType
        Circular2
        Circular3
        Linear6
        Linear7
        Linear8
    End Enum

End Namespace
