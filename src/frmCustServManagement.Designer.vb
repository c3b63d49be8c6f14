<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustServManagement
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustServManagement))
        Dim XYDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram
        Dim ConstantLine1 As DevExpress.XtraCharts.ConstantLine = New DevExpress.XtraCharts.ConstantLine
        Dim Palette1 As DevExpress.XtraCharts.Palette = New DevExpress.XtraCharts.Palette("Palette 2", DevExpress.XtraCharts.PaletteScaleMode.Repeat, New DevExpress.XtraCharts.PaletteEntry() {New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(89, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(206, Byte), Integer), CType(CType(89, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(78, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(78, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(58, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(189, Byte), Integer), CType(CType(58, Byte), Integer))), New DevExpress.XtraCharts.PaletteEntry(System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(136, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(255, Byte), Integer)))})
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series
        Dim LineSeriesView1 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView
        Dim PointOptions1 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series
        Dim LineSeriesView2 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView
        Dim PointOptions2 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions
        Dim Series3 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series
        Dim LineSeriesView3 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView
        Dim PointOptions3 As DevExpress.XtraCharts.PointOptions = New DevExpress.XtraCharts.PointOptions
        Dim LineSeriesView4 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotalJobs = New DevExpress.XtraEditors.LabelControl
        Me.lblTotalComplete = New DevExpress.XtraEditors.LabelControl
        Me.lblTotalOverdue = New DevExpress.XtraEditors.LabelControl
        Me.lblPOverdue = New DevExpress.XtraEditors.LabelControl
        Me.lblTotalNotComplete = New DevExpress.XtraEditors.LabelControl
        Me.lblPCompletedOnTime = New DevExpress.XtraEditors.LabelControl
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.gridUsers = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.bttnChartUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.gridCopy = New DevExpress.XtraGrid.GridControl
        Me.gridviewCopy = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.bttnExport = New DevExpress.XtraEditors.SimpleButton
        Me.bttnPrint = New DevExpress.XtraEditors.SimpleButton
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.chartUser = New DevExpress.XtraCharts.ChartControl
        Me.PrintingSystem1 = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
        Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        Me.PrintableComponentLink2 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
        Me.combineLink = New DevExpress.XtraPrintingLinks.CompositeLink(Me.components)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.gridCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraScrollableControl2.SuspendLayout()
        CType(Me.chartUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XYDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(304, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(119, 14)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Total Not Complete"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(125, 60)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(137, 14)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "% Completed On Time"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(329, 60)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(69, 14)
        Me.LabelControl3.TabIndex = 2
        Me.LabelControl3.Text = "% Overdue"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(147, 4)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(93, 14)
        Me.LabelControl4.TabIndex = 3
        Me.LabelControl4.Text = "Total Complete"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl5.Location = New System.Drawing.Point(22, 6)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(63, 14)
        Me.LabelControl5.TabIndex = 4
        Me.LabelControl5.Text = "Total Jobs"
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(4, 60)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(86, 14)
        Me.LabelControl6.TabIndex = 5
        Me.LabelControl6.Text = "Total Overdue"
        '
        'lblTotalJobs
        '
        Me.lblTotalJobs.Location = New System.Drawing.Point(42, 24)
        Me.lblTotalJobs.Name = "lblTotalJobs"
        Me.lblTotalJobs.Size = New System.Drawing.Size(18, 13)
        Me.lblTotalJobs.TabIndex = 6
        Me.lblTotalJobs.Text = "000"
        '
        'lblTotalComplete
        '
        Me.lblTotalComplete.Location = New System.Drawing.Point(184, 24)
        Me.lblTotalComplete.Name = "lblTotalComplete"
        Me.lblTotalComplete.Size = New System.Drawing.Size(18, 13)
        Me.lblTotalComplete.TabIndex = 7
        Me.lblTotalComplete.Text = "000"
        '
        'lblTotalOverdue
        '
        Me.lblTotalOverdue.Location = New System.Drawing.Point(42, 80)
        Me.lblTotalOverdue.Name = "lblTotalOverdue"
        Me.lblTotalOverdue.Size = New System.Drawing.Size(18, 13)
        Me.lblTotalOverdue.TabIndex = 8
        Me.lblTotalOverdue.Text = "000"
        '
        'lblPOverdue
        '
        Me.lblPOverdue.Location = New System.Drawing.Point(344, 80)
        Me.lblPOverdue.Name = "lblPOverdue"
        Me.lblPOverdue.Size = New System.Drawing.Size(39, 13)
        Me.lblPOverdue.TabIndex = 11
        Me.lblPOverdue.Text = "000.0%"
        '
        'lblTotalNotComplete
        '
        Me.lblTotalNotComplete.Location = New System.Drawing.Point(354, 24)
        Me.lblTotalNotComplete.Name = "lblTotalNotComplete"
        Me.lblTotalNotComplete.Size = New System.Drawing.Size(18, 13)
        Me.lblTotalNotComplete.TabIndex = 10
        Me.lblTotalNotComplete.Text = "000"
        '
        'lblPCompletedOnTime
        '
        Me.lblPCompletedOnTime.Location = New System.Drawing.Point(174, 80)
        Me.lblPCompletedOnTime.Name = "lblPCompletedOnTime"
        Me.lblPCompletedOnTime.Size = New System.Drawing.Size(39, 13)
        Me.lblPCompletedOnTime.TabIndex = 9
        Me.lblPCompletedOnTime.Text = "000.0%"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.XtraScrollableControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.XtraScrollableControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(795, 645)
        Me.SplitContainerControl1.SplitterPosition = 270
        Me.SplitContainerControl1.TabIndex = 12
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.gridUsers)
        Me.XtraScrollableControl1.Controls.Add(Me.PanelControl1)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(795, 270)
        Me.XtraScrollableControl1.TabIndex = 1
        Me.XtraScrollableControl1.TabStop = False
        '
        'gridUsers
        '
        Me.gridUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridUsers.EmbeddedNavigator.Name = ""
        Me.gridUsers.Location = New System.Drawing.Point(0, 107)
        Me.gridUsers.MainView = Me.GridView1
        Me.gridUsers.Name = "gridUsers"
        Me.gridUsers.Size = New System.Drawing.Size(795, 163)
        Me.gridUsers.TabIndex = 2
        Me.gridUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.gridUsers
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.bttnChartUpdate)
        Me.PanelControl1.Controls.Add(Me.gridCopy)
        Me.PanelControl1.Controls.Add(Me.bttnExport)
        Me.PanelControl1.Controls.Add(Me.bttnPrint)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.lblTotalOverdue)
        Me.PanelControl1.Controls.Add(Me.lblPOverdue)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.lblPCompletedOnTime)
        Me.PanelControl1.Controls.Add(Me.lblTotalJobs)
        Me.PanelControl1.Controls.Add(Me.lblTotalComplete)
        Me.PanelControl1.Controls.Add(Me.lblTotalNotComplete)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(795, 107)
        Me.PanelControl1.TabIndex = 0
        '
        'bttnChartUpdate
        '
        Me.bttnChartUpdate.Appearance.Options.UseTextOptions = True
        Me.bttnChartUpdate.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bttnChartUpdate.Location = New System.Drawing.Point(589, 30)
        Me.bttnChartUpdate.Name = "bttnChartUpdate"
        Me.bttnChartUpdate.Size = New System.Drawing.Size(83, 44)
        Me.bttnChartUpdate.TabIndex = 52
        Me.bttnChartUpdate.Text = "Update Chart"
        Me.bttnChartUpdate.Visible = False
        '
        'gridCopy
        '
        Me.gridCopy.EmbeddedNavigator.Name = ""
        Me.gridCopy.Location = New System.Drawing.Point(688, 12)
        Me.gridCopy.MainView = Me.gridviewCopy
        Me.gridCopy.Name = "gridCopy"
        Me.gridCopy.Size = New System.Drawing.Size(74, 62)
        Me.gridCopy.TabIndex = 51
        Me.gridCopy.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewCopy})
        Me.gridCopy.Visible = False
        '
        'gridviewCopy
        '
        Me.gridviewCopy.GridControl = Me.gridCopy
        Me.gridviewCopy.Name = "gridviewCopy"
        '
        'bttnExport
        '
        Me.bttnExport.Appearance.Options.UseTextOptions = True
        Me.bttnExport.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.bttnExport.Location = New System.Drawing.Point(492, 56)
        Me.bttnExport.Name = "bttnExport"
        Me.bttnExport.Size = New System.Drawing.Size(75, 48)
        Me.bttnExport.TabIndex = 12
        Me.bttnExport.Text = "Export Selected Rows"
        '
        'bttnPrint
        '
        Me.bttnPrint.ImageIndex = 0
        Me.bttnPrint.ImageList = Me.ImageCollection1
        Me.bttnPrint.Location = New System.Drawing.Point(492, 3)
        Me.bttnPrint.Name = "bttnPrint"
        Me.bttnPrint.Size = New System.Drawing.Size(75, 50)
        Me.bttnPrint.TabIndex = 1
        Me.bttnPrint.Text = "Print"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Controls.Add(Me.chartUser)
        Me.XtraScrollableControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl2.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
        Me.XtraScrollableControl2.Size = New System.Drawing.Size(795, 369)
        Me.XtraScrollableControl2.TabIndex = 1
        Me.XtraScrollableControl2.TabStop = False
        '
        'chartUser
        '
        Me.chartUser.AppearanceName = "Light"
        XYDiagram1.AxisX.Label.Staggered = True
        XYDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XYDiagram1.AxisX.Range.SideMarginsEnabled = True
        ConstantLine1.AxisValueSerializable = "1.5"
        ConstantLine1.LineStyle.Thickness = 2
        ConstantLine1.LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Dash
        ConstantLine1.Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        ConstantLine1.Name = "Completion Target"
        XYDiagram1.AxisY.ConstantLines.AddRange(New DevExpress.XtraCharts.ConstantLine() {ConstantLine1})
        XYDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        XYDiagram1.AxisY.Range.MinValueSerializable = "0"
        XYDiagram1.AxisY.Range.MaxValueSerializable = "100"
        XYDiagram1.AxisY.Range.Auto = False
        XYDiagram1.AxisY.Range.SideMarginsEnabled = True
        Me.chartUser.Diagram = XYDiagram1
        Me.chartUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chartUser.Location = New System.Drawing.Point(0, 0)
        Me.chartUser.Name = "chartUser"
        Me.chartUser.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Zoom
        Me.chartUser.PaletteName = "Palette 2"
        Me.chartUser.PaletteRepository.Add("Palette 2", Palette1)
        Series1.Name = "Completed On Time"
        Series1.View = LineSeriesView1
        Series1.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
        PointOptions1.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.FixedPoint
        Series1.PointOptions = PointOptions1
        Series2.Name = "Completed Late"
        Series2.View = LineSeriesView2
        Series2.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
        PointOptions2.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.FixedPoint
        Series2.PointOptions = PointOptions2
        Series3.Name = "Completed On Change"
        Series3.View = LineSeriesView3
        Series3.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
        PointOptions3.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.FixedPoint
        Series3.PointOptions = PointOptions3
        Me.chartUser.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2, Series3}
        Me.chartUser.SeriesTemplate.View = LineSeriesView4
        Me.chartUser.Size = New System.Drawing.Size(795, 369)
        Me.chartUser.TabIndex = 0
        Me.chartUser.TabStop = False
        ChartTitle1.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartTitle1.Text = ""
        Me.chartUser.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
        '
        'PrintingSystem1
        '
        Me.PrintingSystem1.Links.AddRange(New Object() {Me.PrintableComponentLink1, Me.PrintableComponentLink2, Me.combineLink})
        '
        'PrintableComponentLink1
        '
        Me.PrintableComponentLink1.Component = Me.gridUsers
        Me.PrintableComponentLink1.CustomPaperSize = New System.Drawing.Size(0, 0)
        Me.PrintableComponentLink1.ImageStream = CType(resources.GetObject("PrintableComponentLink1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.PrintableComponentLink1.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PrintableComponentLink1.PrintingSystem = Me.PrintingSystem1
        Me.PrintableComponentLink1.VerticalContentSplitting = DevExpress.XtraPrinting.VerticalContentSplitting.Smart
        '
        'PrintableComponentLink2
        '
        Me.PrintableComponentLink2.Component = Me.chartUser
        Me.PrintableComponentLink2.CustomPaperSize = New System.Drawing.Size(0, 0)
        Me.PrintableComponentLink2.ImageStream = CType(resources.GetObject("PrintableComponentLink2.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.PrintableComponentLink2.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PrintableComponentLink2.PrintingSystem = Me.PrintingSystem1
        Me.PrintableComponentLink2.VerticalContentSplitting = DevExpress.XtraPrinting.VerticalContentSplitting.Smart
        '
        'combineLink
        '
        Me.combineLink.BreakSpace = 10
        Me.combineLink.CustomPaperSize = New System.Drawing.Size(0, 0)
        Me.combineLink.ImageStream = CType(resources.GetObject("combineLink.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.combineLink.Landscape = True
        Me.combineLink.Links.AddRange(New Object() {Me.PrintableComponentLink1, Me.PrintableComponentLink2})
        Me.combineLink.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
        Me.combineLink.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.combineLink.PrintingSystem = Me.PrintingSystem1
        Me.combineLink.VerticalContentSplitting = DevExpress.XtraPrinting.VerticalContentSplitting.Smart
        '
        'frmCustServManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 645)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "Money Twins"
        Me.Name = "frmCustServManagement"
        Me.Text = "frmCustServManagement"
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.gridCopy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewCopy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl2.ResumeLayout(False)
        CType(XYDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintingSystem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTotalJobs As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTotalComplete As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTotalOverdue As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPOverdue As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTotalNotComplete As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPCompletedOnTime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents chartUser As DevExpress.XtraCharts.ChartControl
    Friend WithEvents gridUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PrintingSystem1 As DevExpress.XtraPrinting.PrintingSystem
    Friend WithEvents bttnPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PrintableComponentLink1 As DevExpress.XtraPrinting.PrintableComponentLink
    Friend WithEvents PrintableComponentLink2 As DevExpress.XtraPrinting.PrintableComponentLink
    Friend WithEvents combineLink As DevExpress.XtraPrintingLinks.CompositeLink
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents bttnExport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gridCopy As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewCopy As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents bttnChartUpdate As DevExpress.XtraEditors.SimpleButton
End Class
