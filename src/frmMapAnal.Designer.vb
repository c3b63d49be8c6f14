Partial Class frmMapAnal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim Legend1 As Dundas.Maps.WinControl.Legend = New Dundas.Maps.WinControl.Legend
        Dim Field1 As Dundas.Maps.WinControl.Field = New Dundas.Maps.WinControl.Field
        Dim Field2 As Dundas.Maps.WinControl.Field = New Dundas.Maps.WinControl.Field
        Dim Field3 As Dundas.Maps.WinControl.Field = New Dundas.Maps.WinControl.Field
        Dim Field4 As Dundas.Maps.WinControl.Field = New Dundas.Maps.WinControl.Field
        Dim ShapeRule1 As Dundas.Maps.WinControl.ShapeRule = New Dundas.Maps.WinControl.ShapeRule
        Dim CustomColor9 As Dundas.Maps.WinControl.CustomColor = New Dundas.Maps.WinControl.CustomColor
        Dim CustomColor10 As Dundas.Maps.WinControl.CustomColor = New Dundas.Maps.WinControl.CustomColor
        Dim CustomColor11 As Dundas.Maps.WinControl.CustomColor = New Dundas.Maps.WinControl.CustomColor
        Dim CustomColor12 As Dundas.Maps.WinControl.CustomColor = New Dundas.Maps.WinControl.CustomColor
        Dim Shape1 As Dundas.Maps.WinControl.Shape = New Dundas.Maps.WinControl.Shape
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapAnal))
        Dim Shape2 As Dundas.Maps.WinControl.Shape = New Dundas.Maps.WinControl.Shape
        Dim Shape3 As Dundas.Maps.WinControl.Shape = New Dundas.Maps.WinControl.Shape
        Dim Shape4 As Dundas.Maps.WinControl.Shape = New Dundas.Maps.WinControl.Shape
        Me.pTop = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.pMain = New System.Windows.Forms.Panel
        Me.pMap = New System.Windows.Forms.Panel
        Me.mpUK = New Dundas.Maps.WinControl.MapControl
        Me.pControls = New System.Windows.Forms.Panel
        Me.btRefresh = New System.Windows.Forms.Button
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.btPrint = New System.Windows.Forms.Button
        Me.rbOut = New System.Windows.Forms.RadioButton
        Me.rbCust = New System.Windows.Forms.RadioButton
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.cbK = New System.Windows.Forms.CheckBox
        Me.cbBed = New System.Windows.Forms.CheckBox
        Me.cbBath = New System.Windows.Forms.CheckBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tbRadius = New System.Windows.Forms.TextBox
        Me.cbRad = New System.Windows.Forms.CheckBox
        Me.cbOrders = New System.Windows.Forms.CheckBox
        Me.cbAll = New System.Windows.Forms.CheckBox
        Me.lvSalesOutlets = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.cbPeriodTo = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbPeriodFrom = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbYear = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.tvPostCode = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbS = New System.Windows.Forms.RadioButton
        Me.rbD = New System.Windows.Forms.RadioButton
        Me.rbA = New System.Windows.Forms.RadioButton
        Me.pTop.SuspendLayout()
        Me.pMain.SuspendLayout()
        Me.pMap.SuspendLayout()
        CType(Me.mpUK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pControls.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pTop
        '
        Me.pTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pTop.Controls.Add(Me.Label1)
        Me.pTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTop.Location = New System.Drawing.Point(0, 0)
        Me.pTop.Name = "pTop"
        Me.pTop.Size = New System.Drawing.Size(771, 20)
        Me.pTop.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(769, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Geographical Sales Analysis"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter4
        '
        Me.Splitter4.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter4.Location = New System.Drawing.Point(0, 20)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(771, 8)
        Me.Splitter4.TabIndex = 29
        Me.Splitter4.TabStop = False
        '
        'pMain
        '
        Me.pMain.BackColor = System.Drawing.Color.Transparent
        Me.pMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pMain.Controls.Add(Me.pMap)
        Me.pMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pMain.Location = New System.Drawing.Point(3, 3)
        Me.pMain.Name = "pMain"
        Me.pMain.Size = New System.Drawing.Size(589, 543)
        Me.pMain.TabIndex = 30
        '
        'pMap
        '
        Me.pMap.Controls.Add(Me.mpUK)
        Me.pMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pMap.Location = New System.Drawing.Point(0, 0)
        Me.pMap.Name = "pMap"
        Me.pMap.Size = New System.Drawing.Size(587, 541)
        Me.pMap.TabIndex = 2
        '
        'mpUK
        '
        Me.mpUK.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.mpUK.ColorSwatchPanel.BackColor = System.Drawing.Color.Empty
        Me.mpUK.ColorSwatchPanel.BackShadowOffset = 0
        Me.mpUK.ColorSwatchPanel.BorderWidth = 0
        Me.mpUK.ColorSwatchPanel.LabelColor = System.Drawing.Color.WhiteSmoke
        Me.mpUK.ColorSwatchPanel.Location.Y = 79.35657!
        Me.mpUK.ColorSwatchPanel.Size.Height = 78.0!
        Me.mpUK.ColorSwatchPanel.Size.Width = 178.0!
        Me.mpUK.ColorSwatchPanel.TitleColor = System.Drawing.Color.White
        Me.mpUK.DistanceScalePanel.BackColor = System.Drawing.Color.Empty
        Me.mpUK.DistanceScalePanel.BackShadowOffset = 0
        Me.mpUK.DistanceScalePanel.LabelColor = System.Drawing.Color.White
        Me.mpUK.DistanceScalePanel.Location.X = 77.98635!
        Me.mpUK.DistanceScalePanel.Location.Y = 90.0!
        Me.mpUK.DistanceScalePanel.Visible = True
        Me.mpUK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mpUK.GridUnderContent = True
        Legend1.BackColor = System.Drawing.Color.Empty
        Legend1.BackShadowOffset = 0
        Legend1.BorderWidth = 0
        Legend1.HeaderSeparatorColor = System.Drawing.Color.White
        Legend1.ItemColumnSeparatorColor = System.Drawing.Color.White
        Legend1.Location.X = 78.83959!
        Legend1.Name = "Legend1"
        Legend1.Size.Height = 20.7024!
        Legend1.Size.Width = 21.29472!
        Legend1.TextColor = System.Drawing.Color.White
        Legend1.TitleColor = System.Drawing.Color.White
        Legend1.TitleSeparatorColor = System.Drawing.Color.White
        Me.mpUK.Legends.Add(Legend1)
        Me.mpUK.Location = New System.Drawing.Point(0, 0)
        Me.mpUK.Meridians.LabelColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.mpUK.Meridians.LineColor = System.Drawing.Color.Silver
        Me.mpUK.Name = "mpUK"
        Me.mpUK.NavigationPanel.BackColor = System.Drawing.Color.Empty
        Me.mpUK.NavigationPanel.BackShadowOffset = 0
        Me.mpUK.NavigationPanel.BorderWidth = 0
        Me.mpUK.NavigationPanel.ButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.mpUK.NavigationPanel.Dock = Dundas.Maps.WinControl.PanelDockStyle.Top
        Me.mpUK.NavigationPanel.SymbolBorderColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.mpUK.NavigationPanel.SymbolColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.mpUK.NavigationPanel.Visible = True
        Me.mpUK.Parallels.LabelColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.mpUK.Parallels.LineColor = System.Drawing.Color.Silver
        Me.mpUK.Projection = Dundas.Maps.WinControl.Projection.Bonne
        Field1.Name = "FIPS_ADMIN"
        Field1.Type = GetType(String)
        Field2.Name = "ADMIN_NAME"
        Field2.Type = GetType(String)
        Field2.UniqueIdentifier = True
        Field3.Name = "FIPS_CNTRY"
        Field3.Type = GetType(String)
        Field4.Name = "CNTRY_NAME"
        Field4.Type = GetType(String)
        Me.mpUK.ShapeFields.Add(Field1)
        Me.mpUK.ShapeFields.Add(Field2)
        Me.mpUK.ShapeFields.Add(Field3)
        Me.mpUK.ShapeFields.Add(Field4)
        CustomColor9.Color = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(213, Byte), Integer))
        CustomColor10.Color = System.Drawing.Color.FromArgb(CType(CType(158, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(206, Byte), Integer))
        CustomColor11.Color = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(124, Byte), Integer))
        CustomColor12.Color = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(224, Byte), Integer))
        ShapeRule1.CustomColors.Add(CustomColor9)
        ShapeRule1.CustomColors.Add(CustomColor10)
        ShapeRule1.CustomColors.Add(CustomColor11)
        ShapeRule1.CustomColors.Add(CustomColor12)
        ShapeRule1.Name = "ShapeRule1"
        Me.mpUK.ShapeRules.Add(ShapeRule1)
        Shape1.EncodedShapeData = CType(resources.GetObject("Shape1.EncodedShapeData"), System.IO.Stream)
        Shape1.FieldData = "FIPS_ADMIN=UK&ADMIN_NAME=England&FIPS_CNTRY=UK&CNTRY_NAME=United_x0020_Kingdom"
        Shape1.Name = "England"
        Shape2.EncodedShapeData = CType(resources.GetObject("Shape2.EncodedShapeData"), System.IO.Stream)
        Shape2.FieldData = "FIPS_ADMIN=UK&ADMIN_NAME=Northern_x0020_Ireland&FIPS_CNTRY=UK&CNTRY_NAME=United_x0020_Kingdom"
        Shape2.Name = "Northern Ireland"
        Shape3.EncodedShapeData = CType(resources.GetObject("Shape3.EncodedShapeData"), System.IO.Stream)
        Shape3.FieldData = "FIPS_ADMIN=UK&ADMIN_NAME=Scotland&FIPS_CNTRY=UK&CNTRY_NAME=United_x0020_Kingdom"
        Shape3.Name = "Scotland"
        Shape4.EncodedShapeData = CType(resources.GetObject("Shape4.EncodedShapeData"), System.IO.Stream)
        Shape4.FieldData = "FIPS_ADMIN=UK&ADMIN_NAME=Wales&FIPS_CNTRY=UK&CNTRY_NAME=United_x0020_Kingdom"
        Shape4.Name = "Wales"
        Me.mpUK.Shapes.Add(Shape1)
        Me.mpUK.Shapes.Add(Shape2)
        Me.mpUK.Shapes.Add(Shape3)
        Me.mpUK.Shapes.Add(Shape4)
        Me.mpUK.Size = New System.Drawing.Size(587, 541)
        Me.mpUK.TabIndex = 1
        Me.mpUK.Viewport.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.mpUK.Viewport.BackGradientType = Dundas.Maps.WinControl.GradientType.DiagonalLeft
        Me.mpUK.Viewport.BackSecondaryColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.mpUK.Viewport.EnablePanning = True
        Me.mpUK.ZoomPanel.BackColor = System.Drawing.Color.Empty
        Me.mpUK.ZoomPanel.BackShadowOffset = 0
        Me.mpUK.ZoomPanel.BorderWidth = 0
        Me.mpUK.ZoomPanel.Dock = Dundas.Maps.WinControl.PanelDockStyle.Right
        Me.mpUK.ZoomPanel.Location.Y = 92.77778!
        Me.mpUK.ZoomPanel.PanelStyle = Dundas.Maps.WinControl.ZoomPanelStyle.CircularButtons
        Me.mpUK.ZoomPanel.Size.Height = 40.0!
        Me.mpUK.ZoomPanel.Size.Width = 200.0!
        Me.mpUK.ZoomPanel.SymbolBorderColor = System.Drawing.Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.mpUK.ZoomPanel.SymbolColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.mpUK.ZoomPanel.ThumbBorderColor = System.Drawing.Color.DarkGray
        Me.mpUK.ZoomPanel.Visible = True
        '
        'pControls
        '
        Me.pControls.Controls.Add(Me.btRefresh)
        Me.pControls.Controls.Add(Me.Splitter3)
        Me.pControls.Controls.Add(Me.btPrint)
        Me.pControls.Controls.Add(Me.rbOut)
        Me.pControls.Controls.Add(Me.rbCust)
        Me.pControls.Controls.Add(Me.Splitter2)
        Me.pControls.Controls.Add(Me.cbK)
        Me.pControls.Controls.Add(Me.cbBed)
        Me.pControls.Controls.Add(Me.cbBath)
        Me.pControls.Controls.Add(Me.Splitter1)
        Me.pControls.Controls.Add(Me.tbRadius)
        Me.pControls.Controls.Add(Me.cbRad)
        Me.pControls.Controls.Add(Me.cbOrders)
        Me.pControls.Controls.Add(Me.cbAll)
        Me.pControls.Controls.Add(Me.lvSalesOutlets)
        Me.pControls.Controls.Add(Me.cbPeriodTo)
        Me.pControls.Controls.Add(Me.Label2)
        Me.pControls.Controls.Add(Me.cbPeriodFrom)
        Me.pControls.Controls.Add(Me.Label3)
        Me.pControls.Controls.Add(Me.cbYear)
        Me.pControls.Controls.Add(Me.Label4)
        Me.pControls.Dock = System.Windows.Forms.DockStyle.Left
        Me.pControls.Location = New System.Drawing.Point(0, 28)
        Me.pControls.Name = "pControls"
        Me.pControls.Size = New System.Drawing.Size(168, 576)
        Me.pControls.TabIndex = 1
        '
        'btRefresh
        '
        Me.btRefresh.BackColor = System.Drawing.Color.White
        Me.btRefresh.Dock = System.Windows.Forms.DockStyle.Top
        Me.btRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btRefresh.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRefresh.Image = CType(resources.GetObject("btRefresh.Image"), System.Drawing.Image)
        Me.btRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btRefresh.Location = New System.Drawing.Point(0, 524)
        Me.btRefresh.Name = "btRefresh"
        Me.btRefresh.Size = New System.Drawing.Size(168, 24)
        Me.btRefresh.TabIndex = 14
        Me.btRefresh.Text = "Refresh View"
        Me.btRefresh.UseVisualStyleBackColor = False
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 514)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(168, 10)
        Me.Splitter3.TabIndex = 40
        Me.Splitter3.TabStop = False
        '
        'btPrint
        '
        Me.btPrint.BackColor = System.Drawing.Color.White
        Me.btPrint.Dock = System.Windows.Forms.DockStyle.Top
        Me.btPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btPrint.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPrint.Image = CType(resources.GetObject("btPrint.Image"), System.Drawing.Image)
        Me.btPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btPrint.Location = New System.Drawing.Point(0, 489)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(168, 25)
        Me.btPrint.TabIndex = 28
        Me.btPrint.Text = "Print Map"
        Me.btPrint.UseVisualStyleBackColor = False
        '
        'rbOut
        '
        Me.rbOut.AutoSize = True
        Me.rbOut.BackColor = System.Drawing.Color.Transparent
        Me.rbOut.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbOut.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOut.Location = New System.Drawing.Point(0, 471)
        Me.rbOut.Name = "rbOut"
        Me.rbOut.Size = New System.Drawing.Size(168, 18)
        Me.rbOut.TabIndex = 35
        Me.rbOut.TabStop = True
        Me.rbOut.Text = "Show by Outlet"
        Me.rbOut.UseVisualStyleBackColor = False
        '
        'rbCust
        '
        Me.rbCust.AutoSize = True
        Me.rbCust.BackColor = System.Drawing.Color.Transparent
        Me.rbCust.Checked = True
        Me.rbCust.Dock = System.Windows.Forms.DockStyle.Top
        Me.rbCust.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCust.Location = New System.Drawing.Point(0, 453)
        Me.rbCust.Name = "rbCust"
        Me.rbCust.Size = New System.Drawing.Size(168, 18)
        Me.rbCust.TabIndex = 34
        Me.rbCust.TabStop = True
        Me.rbCust.Text = "Show by Customer Type"
        Me.rbCust.UseVisualStyleBackColor = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 443)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(168, 10)
        Me.Splitter2.TabIndex = 39
        Me.Splitter2.TabStop = False
        '
        'cbK
        '
        Me.cbK.AutoSize = True
        Me.cbK.BackColor = System.Drawing.Color.Transparent
        Me.cbK.Checked = True
        Me.cbK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbK.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbK.Location = New System.Drawing.Point(0, 425)
        Me.cbK.Name = "cbK"
        Me.cbK.Size = New System.Drawing.Size(168, 18)
        Me.cbK.TabIndex = 36
        Me.cbK.Text = "Show Kitchens"
        Me.cbK.UseVisualStyleBackColor = False
        '
        'cbBed
        '
        Me.cbBed.AutoSize = True
        Me.cbBed.BackColor = System.Drawing.Color.Transparent
        Me.cbBed.Checked = True
        Me.cbBed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbBed.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbBed.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBed.Location = New System.Drawing.Point(0, 407)
        Me.cbBed.Name = "cbBed"
        Me.cbBed.Size = New System.Drawing.Size(168, 18)
        Me.cbBed.TabIndex = 36
        Me.cbBed.Text = "Show Bedrooms"
        Me.cbBed.UseVisualStyleBackColor = False
        '
        'cbBath
        '
        Me.cbBath.AutoSize = True
        Me.cbBath.BackColor = System.Drawing.Color.Transparent
        Me.cbBath.Checked = True
        Me.cbBath.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbBath.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbBath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBath.Location = New System.Drawing.Point(0, 389)
        Me.cbBath.Name = "cbBath"
        Me.cbBath.Size = New System.Drawing.Size(168, 18)
        Me.cbBath.TabIndex = 36
        Me.cbBath.Text = "Show Bathrooms"
        Me.cbBath.UseVisualStyleBackColor = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 379)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(168, 10)
        Me.Splitter1.TabIndex = 38
        Me.Splitter1.TabStop = False
        '
        'tbRadius
        '
        Me.tbRadius.BackColor = System.Drawing.Color.Honeydew
        Me.tbRadius.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbRadius.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbRadius.ForeColor = System.Drawing.Color.DarkGreen
        Me.tbRadius.Location = New System.Drawing.Point(0, 366)
        Me.tbRadius.Name = "tbRadius"
        Me.tbRadius.Size = New System.Drawing.Size(168, 13)
        Me.tbRadius.TabIndex = 41
        '
        'cbRad
        '
        Me.cbRad.AutoSize = True
        Me.cbRad.BackColor = System.Drawing.Color.Transparent
        Me.cbRad.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbRad.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRad.Location = New System.Drawing.Point(0, 348)
        Me.cbRad.Name = "cbRad"
        Me.cbRad.Size = New System.Drawing.Size(168, 18)
        Me.cbRad.TabIndex = 37
        Me.cbRad.Text = "Show Radius"
        Me.cbRad.UseVisualStyleBackColor = False
        '
        'cbOrders
        '
        Me.cbOrders.AutoSize = True
        Me.cbOrders.BackColor = System.Drawing.Color.Transparent
        Me.cbOrders.Checked = True
        Me.cbOrders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbOrders.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbOrders.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbOrders.Location = New System.Drawing.Point(0, 330)
        Me.cbOrders.Name = "cbOrders"
        Me.cbOrders.Size = New System.Drawing.Size(168, 18)
        Me.cbOrders.TabIndex = 17
        Me.cbOrders.Text = "Show Orders"
        Me.cbOrders.UseVisualStyleBackColor = False
        '
        'cbAll
        '
        Me.cbAll.AutoSize = True
        Me.cbAll.BackColor = System.Drawing.Color.Transparent
        Me.cbAll.Checked = True
        Me.cbAll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAll.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAll.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAll.Location = New System.Drawing.Point(0, 312)
        Me.cbAll.Name = "cbAll"
        Me.cbAll.Size = New System.Drawing.Size(168, 18)
        Me.cbAll.TabIndex = 15
        Me.cbAll.Text = "Show Outlets"
        Me.cbAll.UseVisualStyleBackColor = False
        '
        'lvSalesOutlets
        '
        Me.lvSalesOutlets.BackColor = System.Drawing.Color.MistyRose
        Me.lvSalesOutlets.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvSalesOutlets.CheckBoxes = True
        Me.lvSalesOutlets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader1})
        Me.lvSalesOutlets.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvSalesOutlets.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvSalesOutlets.Location = New System.Drawing.Point(0, 105)
        Me.lvSalesOutlets.Name = "lvSalesOutlets"
        Me.lvSalesOutlets.Size = New System.Drawing.Size(168, 207)
        Me.lvSalesOutlets.TabIndex = 13
        Me.lvSalesOutlets.UseCompatibleStateImageBehavior = False
        Me.lvSalesOutlets.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 18
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.DisplayIndex = 0
        Me.ColumnHeader1.Text = "Sales Outlet"
        Me.ColumnHeader1.Width = 130
        '
        'cbPeriodTo
        '
        Me.cbPeriodTo.BackColor = System.Drawing.Color.MistyRose
        Me.cbPeriodTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbPeriodTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPeriodTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPeriodTo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPeriodTo.ForeColor = System.Drawing.Color.Maroon
        Me.cbPeriodTo.FormattingEnabled = True
        Me.cbPeriodTo.Location = New System.Drawing.Point(0, 83)
        Me.cbPeriodTo.Name = "cbPeriodTo"
        Me.cbPeriodTo.Size = New System.Drawing.Size(168, 22)
        Me.cbPeriodTo.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "To Period"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbPeriodFrom
        '
        Me.cbPeriodFrom.BackColor = System.Drawing.Color.MistyRose
        Me.cbPeriodFrom.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbPeriodFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPeriodFrom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPeriodFrom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPeriodFrom.ForeColor = System.Drawing.Color.Maroon
        Me.cbPeriodFrom.FormattingEnabled = True
        Me.cbPeriodFrom.Location = New System.Drawing.Point(0, 48)
        Me.cbPeriodFrom.Name = "cbPeriodFrom"
        Me.cbPeriodFrom.Size = New System.Drawing.Size(168, 22)
        Me.cbPeriodFrom.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(168, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "From Period"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbYear
        '
        Me.cbYear.BackColor = System.Drawing.Color.MistyRose
        Me.cbYear.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbYear.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbYear.ForeColor = System.Drawing.Color.Maroon
        Me.cbYear.FormattingEnabled = True
        Me.cbYear.Location = New System.Drawing.Point(0, 13)
        Me.cbYear.Name = "cbYear"
        Me.cbYear.Size = New System.Drawing.Size(168, 22)
        Me.cbYear.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Accounting Year"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ColorDialog1
        '
        Me.ColorDialog1.Color = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(161, Byte), Integer), CType(CType(207, Byte), Integer))
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(168, 28)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(603, 576)
        Me.TabControl1.TabIndex = 31
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pMain)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(595, 549)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Map View"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.tvPostCode)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(595, 550)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Data Tree View"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'tvPostCode
        '
        Me.tvPostCode.BackColor = System.Drawing.Color.MistyRose
        Me.tvPostCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvPostCode.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvPostCode.Location = New System.Drawing.Point(3, 25)
        Me.tvPostCode.Name = "tvPostCode"
        Me.tvPostCode.Size = New System.Drawing.Size(589, 522)
        Me.tvPostCode.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbS)
        Me.Panel1.Controls.Add(Me.rbD)
        Me.Panel1.Controls.Add(Me.rbA)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(589, 22)
        Me.Panel1.TabIndex = 0
        '
        'rbS
        '
        Me.rbS.AutoSize = True
        Me.rbS.BackColor = System.Drawing.Color.Transparent
        Me.rbS.Location = New System.Drawing.Point(164, 3)
        Me.rbS.Name = "rbS"
        Me.rbS.Size = New System.Drawing.Size(57, 18)
        Me.rbS.TabIndex = 1
        Me.rbS.Text = "Sector"
        Me.rbS.UseVisualStyleBackColor = False
        '
        'rbD
        '
        Me.rbD.AutoSize = True
        Me.rbD.BackColor = System.Drawing.Color.Transparent
        Me.rbD.Checked = True
        Me.rbD.Location = New System.Drawing.Point(84, 3)
        Me.rbD.Name = "rbD"
        Me.rbD.Size = New System.Drawing.Size(58, 18)
        Me.rbD.TabIndex = 1
        Me.rbD.TabStop = True
        Me.rbD.Text = "District"
        Me.rbD.UseVisualStyleBackColor = False
        '
        'rbA
        '
        Me.rbA.AutoSize = True
        Me.rbA.BackColor = System.Drawing.Color.Transparent
        Me.rbA.Location = New System.Drawing.Point(16, 3)
        Me.rbA.Name = "rbA"
        Me.rbA.Size = New System.Drawing.Size(49, 18)
        Me.rbA.TabIndex = 0
        Me.rbA.Text = "Area"
        Me.rbA.UseVisualStyleBackColor = False
        '
        'frmMapAnal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(771, 604)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pControls)
        Me.Controls.Add(Me.Splitter4)
        Me.Controls.Add(Me.pTop)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMapAnal"
        Me.Text = "frmBlank"
        Me.pTop.ResumeLayout(False)
        Me.pMain.ResumeLayout(False)
        Me.pMap.ResumeLayout(False)
        CType(Me.mpUK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pControls.ResumeLayout(False)
        Me.pControls.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pTop As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents pMain As System.Windows.Forms.Panel
    Friend WithEvents pMap As System.Windows.Forms.Panel
    Friend WithEvents pControls As System.Windows.Forms.Panel
    Friend WithEvents mpUK As Dundas.Maps.WinControl.MapControl
    Friend WithEvents cbOrders As System.Windows.Forms.CheckBox
    Friend WithEvents cbAll As System.Windows.Forms.CheckBox
    Friend WithEvents btRefresh As System.Windows.Forms.Button
    Friend WithEvents lvSalesOutlets As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbPeriodTo As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbPeriodFrom As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbYear As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btPrint As System.Windows.Forms.Button
    Friend WithEvents rbCust As System.Windows.Forms.RadioButton
    Friend WithEvents rbOut As System.Windows.Forms.RadioButton
    Friend WithEvents cbK As System.Windows.Forms.CheckBox
    Friend WithEvents cbBath As System.Windows.Forms.CheckBox
    Friend WithEvents cbBed As System.Windows.Forms.CheckBox
    Friend WithEvents cbRad As System.Windows.Forms.CheckBox
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents tbRadius As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tvPostCode As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbD As System.Windows.Forms.RadioButton
    Friend WithEvents rbA As System.Windows.Forms.RadioButton
    Friend WithEvents rbS As System.Windows.Forms.RadioButton
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
End Class
