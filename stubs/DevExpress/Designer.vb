' Stand-in for the DevExpress suite and the other outside libraries: designer-only members,
' generated from the program's use of them (plain properties that keep a value, methods that
' do nothing).  The behaviour that jobs rest on is in the other files.
Option Strict Off

Namespace Global.DevExpress.Utils
    Partial Public Class AppearanceObject
        Public Property [GetStringFormat] As Object
        Public Property [Options] As New DevExpress.Utils.AppearanceObject_Options
    End Class
    Public Class AppearanceObject_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
    End Class
    ''' <summary>
    ''' DefaultBoolean here has just False and True. The DevExpress enum also has a Default member,
    ''' which leaves the choice to the owning control.
    ''' </summary>
    Public Enum DefaultBoolean
        [False]
        [True]
    End Enum
    ''' <summary>
    ''' HorzAlignment here holds only Near and Center. The DevExpress enum also offers Default and
    ''' Far, so code that names those does not compile against this stub.
    ''' </summary>
    Public Enum HorzAlignment
        [Near]
        [Center]
    End Enum
    Public Enum VertAlignment
        [Top]
        [Bottom]
    End Enum
End Namespace

Namespace Global.DevExpress.Utils.Drawing
    Partial Public Class GraphicsCache
        ''' <summary>
        ''' FillRectangle takes any arguments, draws nothing and returns Nothing. In DevExpress,
        ''' GraphicsCache.FillRectangle paints the given rectangle with the given brush or color on
        ''' the cache's Graphics, so custom-drawn cells and headers stay blank under this stub.
        ''' </summary>
        Public Function [FillRectangle](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
        ''' <summary>
        ''' DrawString accepts any arguments and draws no text. DevExpress's
        ''' GraphicsCache.DrawString renders the string into the given bounds, so custom-draw
        ''' handlers that call it show nothing here.
        ''' </summary>
        Public Function [DrawString](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Global.DevExpress.XtraBars
    Partial Public Class BarButtonItem
        Public Property [ActAsDropDown] As Object
        Public Property [ImageIndex] As Object
        Public Property [RibbonStyle] As Object
    End Class
    Public Class BarDockControl
        Inherits System.Windows.Forms.Panel
        ''' <summary>
        ''' The constructor ignores its arguments. A DevExpress BarDockControl hosts the bars docked
        ''' to one side of a form, while this one is an empty Panel with no bars attached.
        ''' </summary>
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
    End Class
    Partial Public Class BarEditItem
        Public Property [RibbonStyle] As Object
        Public Property [Alignment] As Object
    End Class
    Public Enum BarItemLinkAlignment
        [Right]
    End Enum
    Partial Public Class BarListItem
        Public Property [LargeImageIndex] As Object
        Public Property [RibbonStyle] As Object
        Public Property [ImageIndex] As Object
    End Class
    Partial Public Class BarManager
        ''' <summary>
        ''' DockControls.Add keeps none of the controls passed to it. The BarManager therefore has
        ''' no dock sites, whereas in DevExpress the added BarDockControls are where the manager's
        ''' bars are docked.
        ''' </summary>
        Public Property [DockControls] As New DevExpress.XtraBars.BarManager_DockControls
        Public Property [MaxItemId] As Object
    End Class
    Public Class BarManager_DockControls
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [Add](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Global.DevExpress.XtraBars.Ribbon
    Partial Public Class RibbonControl
        Public Property [ApplicationButtonKeyTip] As Object
        Public Property [ApplicationIcon] As Object
        Public Property [Images] As Object
        Public Property [ItemsVertAlign] As Object
        Public Property [LargeImages] As Object
        Public Property [MaxItemId] As Object
        Public Property [RepositoryItems] As New DevExpress.XtraBars.Ribbon.RibbonControl_RepositoryItems
        Public Property [ShowToolbarCustomizeItem] As Object
        Public Property [Toolbar] As New DevExpress.XtraBars.Ribbon.RibbonControl_Toolbar
        Public Property [ToolbarLocation] As Object
    End Class
    Public Class RibbonControl_RepositoryItems
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        ''' <summary>
        ''' AddRange drops every repository item passed in and returns Nothing. In DevExpress the
        ''' items join the ribbon's repository so that bar edit items can use them as editors.
        ''' </summary>
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class RibbonControl_Toolbar
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ShowCustomizeItem] As Object
    End Class
    Public Enum RibbonItemStyles
        [Large]
        [SmallWithText]
    End Enum
    Partial Public Class RibbonPage
        Public Property [KeyTip] As Object
    End Class
    Partial Public Class RibbonPageGroup
        Public Property [KeyTip] As Object
        Public Property [AllowMinimize] As Object
        Public Property [ShowCaptionButton] As Object
    End Class
    Public Enum RibbonQuickAccessToolbarLocation
        [Hidden]
    End Enum
End Namespace

Namespace Global.DevExpress.XtraCharts
    Partial Public Class Axis
        Public Property [Label] As New DevExpress.XtraCharts.Axis_Label
        Public Property [VisibleInPanesSerializable] As Object
        Public Property [NumericOptions] As New DevExpress.XtraCharts.Axis_NumericOptions
    End Class
    Partial Public Class AxisRange
        Public Property [SideMarginsEnabled] As Object
    End Class
    Public Class Axis_Label
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Staggered] As Object
    End Class
    Public Class Axis_NumericOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Format] As Object
        Public Property [Precision] As Object
    End Class
    Partial Public Class ChartControl
        Public Property [AppearanceName] As Object
        Public Property [OptionsPrint] As New DevExpress.XtraCharts.ChartControl_OptionsPrint
        Public Property [SeriesTemplate] As New DevExpress.XtraCharts.ChartControl_SeriesTemplate
    End Class
    Public Class ChartControl_OptionsPrint
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [SizeMode] As Object
    End Class
    Public Class ChartControl_SeriesTemplate
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [View] As Object
    End Class
    Partial Public Class ConstantLine
        Public Property [LineStyle] As New DevExpress.XtraCharts.ConstantLine_LineStyle
    End Class
    Public Class ConstantLine_LineStyle
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Thickness] As Object
        Public Property [DashStyle] As Object
    End Class
    Public Enum NumericFormat
        [FixedPoint]
        [Percent]
    End Enum
    Public Class PointOptions
        Inherits DevExpress.XtraCharts.Series_PointOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ValueNumericOptions] As New DevExpress.XtraCharts.PointOptions_ValueNumericOptions
    End Class
    Public Class PointOptions_ValueNumericOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Format] As Object
    End Class
    Partial Public Class PointSeriesView
        Public Property [PointMarkerOptions] As New DevExpress.XtraCharts.PointSeriesView_PointMarkerOptions
    End Class
    Public Class PointSeriesView_PointMarkerOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Kind] As Object
    End Class
    Partial Public Class Series
        Public Property [PointOptions] As Object = New DevExpress.XtraCharts.Series_PointOptions
        Public Property [Label] As New DevExpress.XtraCharts.Series_Label
    End Class
    Public Class Series_Label
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Visible] As Object
    End Class
    Public Class Series_PointOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ValueNumericOptions] As New DevExpress.XtraCharts.Series_PointOptions_ValueNumericOptions
    End Class
    Public Class Series_PointOptions_ValueNumericOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraEditors
    Partial Public Class ComboBoxEdit
        ''' <summary>
        ''' ButtonClick is declared but nothing in this stub raises it. In DevExpress the editor
        ''' fires it when the user clicks one of its buttons, so handlers wired to it never run
        ''' here.
        ''' </summary>
        Public Event [ButtonClick](ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
    End Class
    Partial Public Class DateEdit
        ''' <summary>
        ''' DateTimeChanged is never raised by this stub. The DevExpress DateEdit raises it when its
        ''' date and time value changes.
        ''' </summary>
        Public Event [DateTimeChanged](ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Class
    Partial Public Class GroupControl
        Public Property [Appearance] As New DevExpress.XtraEditors.GroupControl_Appearance
    End Class
    Public Class GroupControl_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [Options] As New DevExpress.XtraEditors.GroupControl_Appearance_Options
    End Class
    Public Class GroupControl_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
    End Class
    Partial Public Class LabelControl
        Public Property [Appearance] As New DevExpress.XtraEditors.LabelControl_Appearance
        Public Property [LookAndFeel] As New DevExpress.XtraEditors.LabelControl_LookAndFeel
        Public Property [ImageAlignToText] As Object
    End Class
    Public Class LabelControl_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Options] As New DevExpress.XtraEditors.LabelControl_Appearance_Options
        Public Property [TextOptions] As New DevExpress.XtraEditors.LabelControl_Appearance_TextOptions
        Public Property [Font] As Object
        Public Property [BackColor] As Object
        Public Property [ForeColor] As Object
        Public Property [ImageList] As Object
        Public Property [Image] As Object
    End Class
    Public Class LabelControl_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseTextOptions] As Object
        Public Property [UseFont] As Object
        Public Property [UseBackColor] As Object
        Public Property [UseForeColor] As Object
    End Class
    Public Class LabelControl_Appearance_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [WordWrap] As Object
        Public Property [HAlignment] As Object
        Public Property [VAlignment] As Object
    End Class
    Public Class LabelControl_LookAndFeel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [SkinName] As Object
    End Class
    Partial Public Class PanelControl
        Public Property [Appearance] As New DevExpress.XtraEditors.PanelControl_Appearance
        Public Property [LookAndFeel] As New DevExpress.XtraEditors.PanelControl_LookAndFeel
    End Class
    Public Class PanelControl_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [BackColor2] As Object
        Public Property [BorderColor] As Object
        Public Property [GradientMode] As Object
        Public Property [Options] As New DevExpress.XtraEditors.PanelControl_Appearance_Options
    End Class
    Public Class PanelControl_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
        Public Property [UseBorderColor] As Object
    End Class
    Public Class PanelControl_LookAndFeel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseDefaultLookAndFeel] As Object
        Public Property [UseWindowsXPTheme] As Object
    End Class
    Partial Public Class SimpleButton
        Public Property [Appearance] As New DevExpress.XtraEditors.SimpleButton_Appearance
        Public Property [ToolTip] As Object
    End Class
    Public Class SimpleButton_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Options] As New DevExpress.XtraEditors.SimpleButton_Appearance_Options
        Public Property [TextOptions] As New DevExpress.XtraEditors.SimpleButton_Appearance_TextOptions
    End Class
    Public Class SimpleButton_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseTextOptions] As Object
    End Class
    Public Class SimpleButton_Appearance_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [WordWrap] As Object
    End Class
    Partial Public Class TextEdit
        Public Property [ToolTip] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraEditors.Controls
    Public Class CloseUpEventArgs
        Inherits System.EventArgs
        ''' <summary>
        ''' The constructor discards its arguments, so no value travels with the event. DevExpress's
        ''' CloseUpEventArgs carries the popup's value and whether to accept it.
        ''' </summary>
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
    End Class
    Public Enum TextEditStyles
        [HideTextEditor]
    End Enum
End Namespace

Namespace Global.DevExpress.XtraEditors.Repository
    Partial Public Class RepositoryItemButtonEdit
        Public Property [AllowNullInput] As Object
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit_Buttons
    End Class
    Public Class RepositoryItemButtonEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        ''' <summary>
        ''' AddRange ignores the editor buttons handed to it. With DevExpress the buttons are added
        ''' to the editor and drawn beside its text box.
        ''' </summary>
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class RepositoryItemCheckEdit
        Public Property [Appearance] As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit_Appearance
        Public Property [AutoHeight] As Object
    End Class
    Public Class RepositoryItemCheckEdit_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [BackColor2] As Object
        Public Property [BorderColor] As Object
        Public Property [Options] As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit_Appearance_Options
        Public Property [Font] As Object
        Public Property [ForeColor] As Object
    End Class
    Public Class RepositoryItemCheckEdit_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
        Public Property [UseBorderColor] As Object
        Public Property [UseFont] As Object
        Public Property [UseForeColor] As Object
    End Class
    Partial Public Class RepositoryItemComboBox
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox_Buttons
        Public Property [AutoHeight] As Object
        Public Property [TextEditStyle] As Object
        Public Property [Appearance] As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox_Appearance
    End Class
    Public Class RepositoryItemComboBox_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [Options] As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox_Appearance_Options
    End Class
    Public Class RepositoryItemComboBox_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
    End Class
    Public Class RepositoryItemComboBox_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
        ''' <summary>
        ''' The indexer ignores its index and returns a new, detached item on each call. Setting
        ''' Kind through it is therefore lost at once, and no index is out of range. DevExpress
        ''' returns the existing button at that position and throws when the index is outside the
        ''' collection.
        ''' </summary>
        Default Public ReadOnly Property [Item](ByVal index As Object, ByVal ParamArray more() As Object) As DevExpress.XtraEditors.Repository.RepositoryItemComboBox_Buttons_Item
            Get
                Return New DevExpress.XtraEditors.Repository.RepositoryItemComboBox_Buttons_Item
            End Get
        End Property
    End Class
    Public Class RepositoryItemComboBox_Buttons_Item
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Kind] As Object
    End Class
    Partial Public Class RepositoryItemDateEdit
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit_Buttons
        Public Property [AllowNullInput] As Object
        Public Property [NullDate] As Object
        Public Property [ReadOnly] As Object
        Public Property [Mask] As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit_Mask
    End Class
    Public Class RepositoryItemDateEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class RepositoryItemDateEdit_Mask
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [EditMask] As Object
        Public Property [UseMaskAsDisplayFormat] As Object
    End Class
    Partial Public Class RepositoryItemFontEdit
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemFontEdit_Buttons
    End Class
    Public Class RepositoryItemFontEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class RepositoryItemGridLookUpEdit
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit_Buttons
        Public Property [ValidateOnEnterKey] As Object
    End Class
    Public Class RepositoryItemGridLookUpEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class RepositoryItemLookUpEdit
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit_Buttons
    End Class
    Public Class RepositoryItemLookUpEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class RepositoryItemMRUEdit
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit_Buttons
    End Class
    Public Class RepositoryItemMRUEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class RepositoryItemPopupContainerEdit
        Public Property [AutoHeight] As Object
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit_Buttons
    End Class
    Public Class RepositoryItemPopupContainerEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class RepositoryItemRadioGroup
        Public Property [Appearance] As New DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup_Appearance
        Public Property [BorderStyle] As Object
    End Class
    Public Class RepositoryItemRadioGroup_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [Font] As Object
        Public Property [Options] As New DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup_Appearance_Options
        Public Property [TextOptions] As New DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup_Appearance_TextOptions
    End Class
    Public Class RepositoryItemRadioGroup_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
        Public Property [UseFont] As Object
        Public Property [UseTextOptions] As Object
    End Class
    Public Class RepositoryItemRadioGroup_Appearance_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [WordWrap] As Object
    End Class
    Partial Public Class RepositoryItemTextEdit
        ''' <summary>
        ''' KeyDown is never raised here. The DevExpress repository item raises it for key presses
        ''' in editors built from it.
        ''' </summary>
        Public Event [KeyDown](ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Public Property [AutoHeight] As Object
        Public Property [Appearance] As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit_Appearance
        Public Property [ReadOnly] As Object
        Public Property [BorderStyle] As Object
        Public Property [MaxLength] As Object
    End Class
    Public Class RepositoryItemTextEdit_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Font] As Object
        Public Property [Options] As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit_Appearance_Options
        Public Property [TextOptions] As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit_Appearance_TextOptions
        Public Property [BackColor] As Object
    End Class
    Public Class RepositoryItemTextEdit_Appearance_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseFont] As Object
        Public Property [UseTextOptions] As Object
        Public Property [UseBackColor] As Object
    End Class
    Public Class RepositoryItemTextEdit_Appearance_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [HAlignment] As Object
    End Class
    Partial Public Class RepositoryItemTimeEdit
        Public Property [Buttons] As New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit_Buttons
        Public Property [Mask] As New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit_Mask
    End Class
    Public Class RepositoryItemTimeEdit_Buttons
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class RepositoryItemTimeEdit_Mask
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [EditMask] As Object
        Public Property [UseMaskAsDisplayFormat] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGauges.Core.Base
    Public Class FactorF2D
        ''' <summary>
        ''' The arguments are ignored, so no scale factors are stored. DevExpress's FactorF2D keeps
        ''' the X and Y factors it is built with.
        ''' </summary>
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
    End Class
    Public Class PointF2D
        ''' <summary>
        ''' The constructor ignores the coordinates passed to it, and the object holds no X or Y. In
        ''' DevExpress a PointF2D keeps both values.
        ''' </summary>
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraGauges.Core.Drawing
    Public Class SolidBrushObject
        ''' <summary>
        ''' The color given to the constructor is not kept, and Color stays Nothing until it is set.
        ''' DevExpress's SolidBrushObject fills with the color it was created with.
        ''' </summary>
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Color] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGauges.Win
    Partial Public Class GaugeControl
        Public Property [AutoLayout] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGauges.Win.Gauges.Circular
    Partial Public Class ArcScaleBackgroundLayerComponent
        Public Property [ArcScale] As Object
        Public Property [ScaleCenterPos] As Object
        Public Property [ShapeType] As Object
        Public Property [Size] As Object
        Public Property [ZOrder] As Object
    End Class
    Partial Public Class ArcScaleComponent
        Public Property [AppearanceScale] As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent_AppearanceScale
        Public Property [AppearanceTickmarkText] As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent_AppearanceTickmarkText
        Public Property [Center] As Object
        Public Property [EndAngle] As Object
        Public Property [MajorTickmark] As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent_MajorTickmark
        Public Property [MinorTickCount] As Object
        Public Property [MinorTickmark] As New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent_MinorTickmark
        Public Property [RadiusX] As Object
        Public Property [RadiusY] As Object
        Public Property [StartAngle] As Object
    End Class
    Public Class ArcScaleComponent_AppearanceScale
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Brush] As Object
    End Class
    Public Class ArcScaleComponent_AppearanceTickmarkText
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Font] As Object
        Public Property [TextBrush] As Object
    End Class
    Public Class ArcScaleComponent_MajorTickmark
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [FormatString] As Object
        Public Property [ShapeType] As Object
        Public Property [TextOffset] As Object
        Public Property [TextOrientation] As Object
    End Class
    Public Class ArcScaleComponent_MinorTickmark
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ShapeType] As Object
    End Class
    Partial Public Class ArcScaleEffectLayerComponent
        Public Property [ArcScale] As Object
        Public Property [ShapeType] As Object
        Public Property [Size] As Object
        Public Property [ZOrder] As Object
    End Class
    Partial Public Class ArcScaleNeedleComponent
        Public Property [ArcScale] As Object
        Public Property [ShapeType] As Object
        Public Property [ZOrder] As Object
    End Class
    Partial Public Class ArcScaleSpindleCapComponent
        Public Property [ArcScale] As Object
        Public Property [ShapeType] As Object
        Public Property [Size] As Object
        Public Property [ZOrder] As Object
    End Class
    Partial Public Class CircularGauge
        Public Property [BackgroundLayers] As New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge_BackgroundLayers
        Public Property [EffectLayers] As New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge_EffectLayers
        Public Property [Needles] As New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge_Needles
        Public Property [SpindleCaps] As New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge_SpindleCaps
    End Class
    Public Class CircularGauge_BackgroundLayers
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        ''' <summary>
        ''' AddRange keeps no layers. Together with the other gauge collections here (effect layers,
        ''' needles and spindle caps), this leaves a circular gauge with no parts, whereas
        ''' DevExpress attaches each component to the gauge.
        ''' </summary>
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class CircularGauge_EffectLayers
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class CircularGauge_Needles
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class CircularGauge_SpindleCaps
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Global.DevExpress.XtraGauges.Win.Gauges.Digital
    Partial Public Class DigitalBackgroundLayerComponent
        Public Property [BottomRight] As Object
        Public Property [ShapeType] As Object
        Public Property [TopLeft] As Object
        Public Property [ZOrder] As Object
    End Class
    Partial Public Class DigitalGauge
        Public Property [AppearanceOff] As New DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge_AppearanceOff
        Public Property [AppearanceOn] As New DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge_AppearanceOn
        Public Property [BackgroundLayers] As New DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge_BackgroundLayers
        Public Property [DigitCount] As Object
    End Class
    Public Class DigitalGauge_AppearanceOff
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ContentBrush] As Object
    End Class
    Public Class DigitalGauge_AppearanceOn
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ContentBrush] As Object
    End Class
    Public Class DigitalGauge_BackgroundLayers
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Global.DevExpress.XtraGauges.Win.Gauges.Linear
    Partial Public Class LinearGauge
        Public Property [BackgroundLayers] As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearGauge_BackgroundLayers
        Public Property [Levels] As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearGauge_Levels
    End Class
    Public Class LinearGauge_BackgroundLayers
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        ''' <summary>
        ''' The background layers passed in are ignored. A DevExpress LinearGauge would draw them
        ''' behind its scale.
        ''' </summary>
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class LinearGauge_Levels
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        ''' <summary>
        ''' Levels are not kept either, so no level bar ever appears. In DevExpress the added level
        ''' components show the scale's value.
        ''' </summary>
        Public Function [AddRange](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Partial Public Class LinearScaleBackgroundLayerComponent
        Public Property [LinearScale] As Object
        Public Property [ScaleEndPos] As Object
        Public Property [ScaleStartPos] As Object
        Public Property [ShapeType] As Object
        Public Property [ZOrder] As Object
    End Class
    Partial Public Class LinearScaleComponent
        Public Property [AppearanceTickmarkText] As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent_AppearanceTickmarkText
        Public Property [EndPoint] As Object
        Public Property [MajorTickCount] As Object
        Public Property [MajorTickmark] As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent_MajorTickmark
        Public Property [MinorTickCount] As Object
        Public Property [MinorTickmark] As New DevExpress.XtraGauges.Win.Gauges.Linear.LinearScaleComponent_MinorTickmark
        Public Property [StartPoint] As Object
    End Class
    Public Class LinearScaleComponent_AppearanceTickmarkText
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Font] As Object
        Public Property [TextBrush] As Object
    End Class
    Public Class LinearScaleComponent_MajorTickmark
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [FormatString] As Object
        Public Property [ShapeOffset] As Object
        Public Property [ShapeScale] As Object
        Public Property [ShapeType] As Object
        Public Property [TextOffset] As Object
    End Class
    Public Class LinearScaleComponent_MinorTickmark
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ShapeOffset] As Object
        Public Property [ShapeType] As Object
    End Class
    Partial Public Class LinearScaleLevelComponent
        Public Property [LinearScale] As Object
        Public Property [ZOrder] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Columns
    Partial Public Class GridColumn
        Public Property [AppearanceCell] As New DevExpress.XtraGrid.Columns.GridColumn_AppearanceCell
    End Class
    Public Class GridColumn_AppearanceCell
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [TextOptions] As New DevExpress.XtraGrid.Columns.GridColumn_AppearanceCell_TextOptions
    End Class
    Public Class GridColumn_AppearanceCell_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [HAlignment] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid
    Partial Public Class GridControl
        Public Property [EmbeddedNavigator] As New DevExpress.XtraGrid.GridControl_EmbeddedNavigator
    End Class
    Public Class GridControl_EmbeddedNavigator
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Name] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Base
    Partial Public Class ColumnViewOptionsBehavior
        Public Property [FieldAutoHeight] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Card
    Partial Public Class CardView
        Public Property [FocusedCardTopFieldIndex] As Object
        Public Property [OptionsView] As New DevExpress.XtraGrid.Views.Card.CardView_OptionsView
        Public Property [VertScrollVisibility] As Object
        Public Property [ViewCaption] As Object
    End Class
    Public Class CardView_OptionsView
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ShowFieldCaptions] As Object
        Public Property [ShowQuickCustomizeButton] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        [RowFocus]
    End Enum
    Partial Public Class GridView
        Public Event [EndSorting](ByVal sender As System.Object, ByVal e As System.EventArgs)
        Public Event [StartSorting](ByVal sender As Object, ByVal e As System.EventArgs)
        Public Property [FocusRectStyle] As Object
        Public Property [OptionsSelection] As New DevExpress.XtraGrid.Views.Grid.GridView_OptionsSelection
        Public Property [OptionsView] As New DevExpress.XtraGrid.Views.Grid.GridView_OptionsView
        Public Property [OptionsCustomization] As New DevExpress.XtraGrid.Views.Grid.GridView_OptionsCustomization
        Public Property [Appearance] As New DevExpress.XtraGrid.Views.Grid.GridView_Appearance
        Public Property [OptionsFilter] As New DevExpress.XtraGrid.Views.Grid.GridView_OptionsFilter
        Public Property [OptionsMenu] As New DevExpress.XtraGrid.Views.Grid.GridView_OptionsMenu
    End Class
    Public Class GridView_Appearance
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Empty] As New DevExpress.XtraGrid.Views.Grid.GridView_Appearance_Empty
        Public Property [Row] As New DevExpress.XtraGrid.Views.Grid.GridView_Appearance_Row
    End Class
    Public Class GridView_Appearance_Empty
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [Options] As New DevExpress.XtraGrid.Views.Grid.GridView_Appearance_Empty_Options
    End Class
    Public Class GridView_Appearance_Empty_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseBackColor] As Object
    End Class
    Public Class GridView_Appearance_Row
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Options] As New DevExpress.XtraGrid.Views.Grid.GridView_Appearance_Row_Options
        Public Property [TextOptions] As New DevExpress.XtraGrid.Views.Grid.GridView_Appearance_Row_TextOptions
    End Class
    Public Class GridView_Appearance_Row_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseTextOptions] As Object
    End Class
    Public Class GridView_Appearance_Row_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [HAlignment] As Object
    End Class
    Public Class GridView_OptionsCustomization
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [AllowFilter] As Object
        Public Property [AllowSort] As Object
        Public Property [AllowGroup] As Object
        Public Property [AllowColumnMoving] As Object
        Public Property [AllowRowSizing] As Object
    End Class
    Public Class GridView_OptionsFilter
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [AllowColumnMRUFilterList] As Object
        Public Property [AllowFilterEditor] As Object
        Public Property [AllowMRUFilterList] As Object
    End Class
    Public Class GridView_OptionsMenu
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [EnableColumnMenu] As Object
        Public Property [EnableFooterMenu] As Object
        Public Property [EnableGroupPanelMenu] As Object
    End Class
    Public Class GridView_OptionsSelection
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [EnableAppearanceFocusedCell] As Object
        Public Property [MultiSelect] As Object
    End Class
    Public Class GridView_OptionsView
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [ShowGroupPanel] As Object
        Public Property [ShowIndicator] As Object
        Public Property [ColumnAutoWidth] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraPrinting
    Partial Public Class PrintableComponentLink
        Public Property [ImageStream] As Object
        Public Property [VerticalContentSplitting] As Object
    End Class
    Public Enum VerticalContentSplitting
        [Smart]
    End Enum
End Namespace

Namespace Global.DevExpress.XtraPrintingLinks
    Partial Public Class CompositeLink
        Public Property [ImageStream] As Object
        Public Property [VerticalContentSplitting] As Object
    End Class
End Namespace

Namespace Global.DevExpress.XtraScheduler
    Partial Public Class AppointmentCollection
        Public Property [CustomFieldMappings] As New DevExpress.XtraScheduler.AppointmentCollection_CustomFieldMappings
    End Class
    Public Class AppointmentCollection_CustomFieldMappings
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        ''' <summary>
        ''' Add stores no mapping. With DevExpress the custom field mapping links a data source
        ''' column to a custom field on each appointment, so such fields are never filled under this
        ''' stub.
        ''' </summary>
        Public Function [Add](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class AppointmentCustomFieldMapping
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
    End Class
End Namespace

Namespace Global.DevExpress.XtraTab
    Public Enum TabButtonShowMode
        [WhenNeeded]
    End Enum
    Public Enum TabButtons
        [Prev]
        [Next]
    End Enum
    Public Enum TabHeaderLocation
        [Top]
    End Enum
    Partial Public Class XtraTabControl
        Public Property [BorderStyle] As Object
        Public Property [BorderStylePage] As Object
        Public Property [AppearancePage] As New DevExpress.XtraTab.XtraTabControl_AppearancePage
        Public Property [HeaderButtons] As Object
        Public Property [HeaderButtonsShowMode] As Object
        Public Property [HeaderLocation] As Object
        Public Property [LookAndFeel] As New DevExpress.XtraTab.XtraTabControl_LookAndFeel
    End Class
    Public Class XtraTabControl_AppearancePage
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Header] As New DevExpress.XtraTab.XtraTabControl_AppearancePage_Header
        Public Property [HeaderActive] As New DevExpress.XtraTab.XtraTabControl_AppearancePage_HeaderActive
    End Class
    Public Class XtraTabControl_AppearancePage_Header
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Options] As New DevExpress.XtraTab.XtraTabControl_AppearancePage_Header_Options
        Public Property [TextOptions] As New DevExpress.XtraTab.XtraTabControl_AppearancePage_Header_TextOptions
    End Class
    Public Class XtraTabControl_AppearancePage_HeaderActive
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Font] As Object
        Public Property [Options] As New DevExpress.XtraTab.XtraTabControl_AppearancePage_HeaderActive_Options
    End Class
    Public Class XtraTabControl_AppearancePage_HeaderActive_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseFont] As Object
    End Class
    Public Class XtraTabControl_AppearancePage_Header_Options
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [UseTextOptions] As Object
    End Class
    Public Class XtraTabControl_AppearancePage_Header_TextOptions
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [WordWrap] As Object
    End Class
    Public Class XtraTabControl_LookAndFeel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [SkinName] As Object
    End Class
End Namespace

Namespace Global.Dundas.Maps.WinControl
    Public Class CustomColor
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Color] As Object
    End Class
    Public Class Field
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Name] As Object
        Public Property [Type] As Object
        Public Property [UniqueIdentifier] As Object
    End Class
    Public Enum GradientType
        [DiagonalLeft]
    End Enum
    Partial Public Class Legend
        Public Property [BackColor] As Object
        Public Property [BackShadowOffset] As Object
        Public Property [BorderWidth] As Object
        Public Property [HeaderSeparatorColor] As Object
        Public Property [ItemColumnSeparatorColor] As Object
        Public Property [Location] As New Dundas.Maps.WinControl.Legend_Location
        Public Property [Size] As New Dundas.Maps.WinControl.Legend_Size
        Public Property [TextColor] As Object
        Public Property [TitleColor] As Object
        Public Property [TitleSeparatorColor] As Object
    End Class
    Public Class Legend_Location
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [X] As Object
    End Class
    Public Class Legend_Size
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Height] As Object
        Public Property [Width] As Object
    End Class
    Partial Public Class MapControl
        Public Property [ColorSwatchPanel] As New Dundas.Maps.WinControl.MapControl_ColorSwatchPanel
        Public Property [DistanceScalePanel] As New Dundas.Maps.WinControl.MapControl_DistanceScalePanel
        Public Property [GridUnderContent] As Object
        Public Property [Meridians] As New Dundas.Maps.WinControl.MapControl_Meridians
        Public Property [NavigationPanel] As New Dundas.Maps.WinControl.MapControl_NavigationPanel
        Public Property [Parallels] As New Dundas.Maps.WinControl.MapControl_Parallels
        Public Property [Projection] As Object
        Public Property [ShapeFields] As New Dundas.Maps.WinControl.MapControl_ShapeFields
        Public Property [ShapeRules] As New Dundas.Maps.WinControl.MapControl_ShapeRules
        Public Property [ZoomPanel] As New Dundas.Maps.WinControl.MapControl_ZoomPanel
    End Class
    Public Class MapControl_ColorSwatchPanel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [BackShadowOffset] As Object
        Public Property [BorderWidth] As Object
        Public Property [LabelColor] As Object
        Public Property [Location] As New Dundas.Maps.WinControl.MapControl_ColorSwatchPanel_Location
        Public Property [Size] As New Dundas.Maps.WinControl.MapControl_ColorSwatchPanel_Size
        Public Property [TitleColor] As Object
    End Class
    Public Class MapControl_ColorSwatchPanel_Location
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Y] As Object
    End Class
    Public Class MapControl_ColorSwatchPanel_Size
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Height] As Object
        Public Property [Width] As Object
    End Class
    Public Class MapControl_DistanceScalePanel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [BackShadowOffset] As Object
        Public Property [LabelColor] As Object
        Public Property [Location] As New Dundas.Maps.WinControl.MapControl_DistanceScalePanel_Location
        Public Property [Visible] As Object
    End Class
    Public Class MapControl_DistanceScalePanel_Location
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [X] As Object
        Public Property [Y] As Object
    End Class
    Public Class MapControl_Meridians
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [LabelColor] As Object
        Public Property [LineColor] As Object
    End Class
    Public Class MapControl_NavigationPanel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [BackShadowOffset] As Object
        Public Property [BorderWidth] As Object
        Public Property [ButtonBorderColor] As Object
        Public Property [Dock] As Object
        Public Property [SymbolBorderColor] As Object
        Public Property [SymbolColor] As Object
        Public Property [Visible] As Object
    End Class
    Public Class MapControl_Parallels
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [LabelColor] As Object
        Public Property [LineColor] As Object
    End Class
    Public Class MapControl_ShapeFields
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [Add](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class MapControl_ShapeRules
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [Add](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Class MapControl_ZoomPanel
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [BackColor] As Object
        Public Property [BackShadowOffset] As Object
        Public Property [BorderWidth] As Object
        Public Property [Dock] As Object
        Public Property [Location] As New Dundas.Maps.WinControl.MapControl_ZoomPanel_Location
        Public Property [PanelStyle] As Object
        Public Property [Size] As New Dundas.Maps.WinControl.MapControl_ZoomPanel_Size
        Public Property [SymbolBorderColor] As Object
        Public Property [SymbolColor] As Object
        Public Property [ThumbBorderColor] As Object
        Public Property [Visible] As Object
    End Class
    Public Class MapControl_ZoomPanel_Location
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Y] As Object
    End Class
    Public Class MapControl_ZoomPanel_Size
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [Height] As Object
        Public Property [Width] As Object
    End Class
    Partial Public Class MapViewport
        Public Property [BackColor] As Object
        Public Property [BackGradientType] As Object
        Public Property [BackSecondaryColor] As Object
        Public Property [EnablePanning] As Object
    End Class
    Public Enum PanelDockStyle
        [Top]
        [Right]
    End Enum
    Partial Public Class Shape
        Public Property [EncodedShapeData] As Object
        Public Property [FieldData] As Object
    End Class
    Public Class ShapeRule
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Property [CustomColors] As New Dundas.Maps.WinControl.ShapeRule_CustomColors
        Public Property [Name] As Object
    End Class
    Public Class ShapeRule_CustomColors
        Public Sub New(ByVal ParamArray args() As Object)
        End Sub
        Public Function [Add](ByVal ParamArray args() As Object) As Object
            Return Nothing
        End Function
    End Class
    Public Enum ZoomPanelStyle
        [CircularButtons]
    End Enum
End Namespace

