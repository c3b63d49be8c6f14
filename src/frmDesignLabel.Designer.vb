Partial Class frmDesignLabel
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is needed by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.splCLabel = New DevExpress.XtraEditors.SplitContainerControl
        Me.scrolLabel = New DevExpress.XtraEditors.XtraScrollableControl
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txtTitleBox = New DevExpress.XtraEditors.TextEdit
        Me.btnAddLabToForm = New DevExpress.XtraEditors.SimpleButton
        Me.chLBForms = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.TextEdit5 = New DevExpress.XtraEditors.TextEdit
        Me.splCTableBtns = New DevExpress.XtraEditors.SplitContainerControl
        Me.btnAddTable = New DevExpress.XtraEditors.SimpleButton
        Me.btnDelTable = New DevExpress.XtraEditors.SimpleButton
        Me.chLBTables = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.TextEdit4 = New DevExpress.XtraEditors.TextEdit
        Me.pnlLabelBtns = New DevExpress.XtraEditors.PanelControl
        Me.spCLBut1 = New DevExpress.XtraEditors.SplitContainerControl
        Me.btnCreateLabel = New DevExpress.XtraEditors.SimpleButton
        Me.spCLBut2 = New DevExpress.XtraEditors.SplitContainerControl
        Me.btnUpdateLabel = New DevExpress.XtraEditors.SimpleButton
        Me.btnDeleteLabel = New DevExpress.XtraEditors.SimpleButton
        Me.txtLabName = New DevExpress.XtraEditors.TextEdit
        Me.TextEdit6 = New DevExpress.XtraEditors.TextEdit
        Me.cbLabels = New DevExpress.XtraEditors.ComboBoxEdit
        Me.TextEdit3 = New DevExpress.XtraEditors.TextEdit
        Me.spCLabel = New DevExpress.XtraEditors.SplitContainerControl
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl
        Me.pnlResize = New DevExpress.XtraEditors.PanelControl
        Me.chParameter = New DevExpress.XtraEditors.CheckEdit
        Me.btnResizeLab = New DevExpress.XtraEditors.SimpleButton
        Me.txtLabelHeight = New DevExpress.XtraEditors.TextEdit
        Me.TextEdit8 = New DevExpress.XtraEditors.TextEdit
        Me.TextEdit7 = New DevExpress.XtraEditors.TextEdit
        Me.txtLabelWidth = New DevExpress.XtraEditors.TextEdit
        Me.cbBarCode = New DevExpress.XtraEditors.CheckEdit
        Me.btnSaveLabel = New DevExpress.XtraEditors.SimpleButton
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton
        Me.btnAddLabel = New DevExpress.XtraEditors.SimpleButton
        Me.btnBarCode = New DevExpress.XtraEditors.SimpleButton
        Me.pnlLabel = New DevExpress.XtraEditors.PanelControl
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        Me.spCParam = New DevExpress.XtraEditors.SplitContainerControl
        Me.pnlBarCode = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl
        Me.txtBarCodeText = New DevExpress.XtraEditors.TextEdit
        Me.splCLists = New DevExpress.XtraEditors.SplitContainerControl
        Me.lbBarCodes = New DevExpress.XtraEditors.ListBoxControl
        Me.chFields = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.txtBCName = New DevExpress.XtraEditors.TextEdit
        Me.btnClrBarCode = New DevExpress.XtraEditors.SimpleButton
        Me.btnSaveBC = New DevExpress.XtraEditors.SimpleButton
        Me.btnAddToBC = New DevExpress.XtraEditors.SimpleButton
        Me.rdGrpBCAdd = New DevExpress.XtraEditors.RadioGroup
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit
        Me.txtBCFormula = New DevExpress.XtraEditors.TextEdit
        CType(Me.splCLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splCLabel.SuspendLayout()
        Me.scrolLabel.SuspendLayout()
        CType(Me.txtTitleBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chLBForms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splCTableBtns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splCTableBtns.SuspendLayout()
        CType(Me.chLBTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLabelBtns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLabelBtns.SuspendLayout()
        CType(Me.spCLBut1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spCLBut1.SuspendLayout()
        CType(Me.spCLBut2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spCLBut2.SuspendLayout()
        CType(Me.txtLabName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spCLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spCLabel.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.pnlResize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlResize.SuspendLayout()
        CType(Me.chParameter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelHeight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabelWidth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbBarCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spCParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spCParam.SuspendLayout()
        CType(Me.pnlBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBarCode.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.txtBarCodeText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splCLists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splCLists.SuspendLayout()
        CType(Me.lbBarCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.txtBCName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdGrpBCAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBCFormula.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splCLabel
        '
        Me.splCLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splCLabel.Location = New System.Drawing.Point(0, 0)
        Me.splCLabel.Name = "splCLabel"
        '
        'splCLabel.Panel1
        '
        Me.splCLabel.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.splCLabel.Panel1.Controls.Add(Me.scrolLabel)
        Me.splCLabel.Panel1.Controls.Add(Me.txtTitleBox)
        Me.splCLabel.Panel1.Controls.Add(Me.btnAddLabToForm)
        Me.splCLabel.Panel1.Controls.Add(Me.chLBForms)
        Me.splCLabel.Panel1.Controls.Add(Me.TextEdit5)
        Me.splCLabel.Panel1.Controls.Add(Me.splCTableBtns)
        Me.splCLabel.Panel1.Controls.Add(Me.chLBTables)
        Me.splCLabel.Panel1.Controls.Add(Me.TextEdit4)
        Me.splCLabel.Panel1.Controls.Add(Me.pnlLabelBtns)
        Me.splCLabel.Panel1.Controls.Add(Me.txtLabName)
        Me.splCLabel.Panel1.Controls.Add(Me.TextEdit6)
        Me.splCLabel.Panel1.Controls.Add(Me.cbLabels)
        Me.splCLabel.Panel1.Controls.Add(Me.TextEdit3)
        Me.splCLabel.Panel1.Text = "Panel1"
        '
        'splCLabel.Panel2
        '
        Me.splCLabel.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.splCLabel.Panel2.Controls.Add(Me.spCLabel)
        Me.splCLabel.Panel2.Text = "Panel2"
        Me.splCLabel.Size = New System.Drawing.Size(984, 621)
        Me.splCLabel.SplitterPosition = 317
        Me.splCLabel.TabIndex = 0
        Me.splCLabel.Text = "SplitContainerControl1"
        '
        'scrolLabel
        '
        Me.scrolLabel.Controls.Add(Me.TextBox1)
        Me.scrolLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrolLabel.Location = New System.Drawing.Point(0, 380)
        Me.scrolLabel.Name = "scrolLabel"
        Me.scrolLabel.Size = New System.Drawing.Size(317, 241)
        Me.scrolLabel.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(59, 115)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Visible = False
        '
        'txtTitleBox
        '
        Me.txtTitleBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTitleBox.EditValue = "Available Fields"
        Me.txtTitleBox.Location = New System.Drawing.Point(0, 360)
        Me.txtTitleBox.Name = "txtTitleBox"
        Me.txtTitleBox.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtTitleBox.Properties.Appearance.Options.UseFont = True
        Me.txtTitleBox.Properties.Appearance.Options.UseTextOptions = True
        Me.txtTitleBox.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtTitleBox.Properties.ReadOnly = True
        Me.txtTitleBox.Size = New System.Drawing.Size(317, 20)
        Me.txtTitleBox.TabIndex = 1
        '
        'btnAddLabToForm
        '
        Me.btnAddLabToForm.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAddLabToForm.Location = New System.Drawing.Point(0, 340)
        Me.btnAddLabToForm.Name = "btnAddLabToForm"
        Me.btnAddLabToForm.Size = New System.Drawing.Size(317, 20)
        Me.btnAddLabToForm.TabIndex = 19
        Me.btnAddLabToForm.Text = "Add Label To Form"
        '
        'chLBForms
        '
        Me.chLBForms.CheckOnClick = True
        Me.chLBForms.Dock = System.Windows.Forms.DockStyle.Top
        Me.chLBForms.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Machines"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Sales Orders"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Stock Colours"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Stock Ranges")})
        Me.chLBForms.Location = New System.Drawing.Point(0, 269)
        Me.chLBForms.Name = "chLBForms"
        Me.chLBForms.Size = New System.Drawing.Size(317, 71)
        Me.chLBForms.TabIndex = 18
        '
        'TextEdit5
        '
        Me.TextEdit5.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextEdit5.EditValue = "Forms With Labels"
        Me.TextEdit5.Location = New System.Drawing.Point(0, 249)
        Me.TextEdit5.Name = "TextEdit5"
        Me.TextEdit5.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit5.Properties.Appearance.Options.UseFont = True
        Me.TextEdit5.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit5.Properties.ReadOnly = True
        Me.TextEdit5.Size = New System.Drawing.Size(317, 20)
        Me.TextEdit5.TabIndex = 17
        '
        'splCTableBtns
        '
        Me.splCTableBtns.Dock = System.Windows.Forms.DockStyle.Top
        Me.splCTableBtns.Location = New System.Drawing.Point(0, 223)
        Me.splCTableBtns.Name = "splCTableBtns"
        '
        'splCTableBtns.Panel1
        '
        Me.splCTableBtns.Panel1.Controls.Add(Me.btnAddTable)
        Me.splCTableBtns.Panel1.Text = "Panel1"
        '
        'splCTableBtns.Panel2
        '
        Me.splCTableBtns.Panel2.Controls.Add(Me.btnDelTable)
        Me.splCTableBtns.Panel2.Text = "Panel2"
        Me.splCTableBtns.Size = New System.Drawing.Size(317, 26)
        Me.splCTableBtns.SplitterPosition = 152
        Me.splCTableBtns.TabIndex = 14
        Me.splCTableBtns.Text = "SplitContainerControl3"
        '
        'btnAddTable
        '
        Me.btnAddTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAddTable.Location = New System.Drawing.Point(0, 0)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Size = New System.Drawing.Size(148, 22)
        Me.btnAddTable.TabIndex = 12
        Me.btnAddTable.Text = "Add Table To Label"
        '
        'btnDelTable
        '
        Me.btnDelTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDelTable.Location = New System.Drawing.Point(0, 0)
        Me.btnDelTable.Name = "btnDelTable"
        Me.btnDelTable.Size = New System.Drawing.Size(155, 22)
        Me.btnDelTable.TabIndex = 13
        Me.btnDelTable.Text = "Delete Table(s) From Label"
        '
        'chLBTables
        '
        Me.chLBTables.CheckOnClick = True
        Me.chLBTables.Dock = System.Windows.Forms.DockStyle.Top
        Me.chLBTables.Location = New System.Drawing.Point(0, 126)
        Me.chLBTables.Name = "chLBTables"
        Me.chLBTables.Size = New System.Drawing.Size(317, 97)
        Me.chLBTables.TabIndex = 10
        '
        'TextEdit4
        '
        Me.TextEdit4.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextEdit4.EditValue = "Available Tables"
        Me.TextEdit4.Location = New System.Drawing.Point(0, 106)
        Me.TextEdit4.Name = "TextEdit4"
        Me.TextEdit4.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit4.Properties.Appearance.Options.UseFont = True
        Me.TextEdit4.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit4.Properties.ReadOnly = True
        Me.TextEdit4.Size = New System.Drawing.Size(317, 20)
        Me.TextEdit4.TabIndex = 11
        '
        'pnlLabelBtns
        '
        Me.pnlLabelBtns.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlLabelBtns.Controls.Add(Me.spCLBut1)
        Me.pnlLabelBtns.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLabelBtns.Location = New System.Drawing.Point(0, 80)
        Me.pnlLabelBtns.Name = "pnlLabelBtns"
        Me.pnlLabelBtns.Size = New System.Drawing.Size(317, 26)
        Me.pnlLabelBtns.TabIndex = 22
        '
        'spCLBut1
        '
        Me.spCLBut1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spCLBut1.Location = New System.Drawing.Point(0, 0)
        Me.spCLBut1.Name = "spCLBut1"
        '
        'spCLBut1.Panel1
        '
        Me.spCLBut1.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCLBut1.Panel1.Controls.Add(Me.btnCreateLabel)
        Me.spCLBut1.Panel1.Text = "Panel1"
        '
        'spCLBut1.Panel2
        '
        Me.spCLBut1.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCLBut1.Panel2.Controls.Add(Me.spCLBut2)
        Me.spCLBut1.Panel2.Text = "Panel2"
        Me.spCLBut1.Size = New System.Drawing.Size(317, 26)
        Me.spCLBut1.TabIndex = 22
        Me.spCLBut1.Text = "SplitContainerControl3"
        '
        'btnCreateLabel
        '
        Me.btnCreateLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCreateLabel.Location = New System.Drawing.Point(0, 0)
        Me.btnCreateLabel.Name = "btnCreateLabel"
        Me.btnCreateLabel.Size = New System.Drawing.Size(100, 26)
        Me.btnCreateLabel.TabIndex = 19
        Me.btnCreateLabel.Text = "Create Label"
        '
        'spCLBut2
        '
        Me.spCLBut2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spCLBut2.Location = New System.Drawing.Point(0, 0)
        Me.spCLBut2.Name = "spCLBut2"
        '
        'spCLBut2.Panel1
        '
        Me.spCLBut2.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCLBut2.Panel1.Controls.Add(Me.btnUpdateLabel)
        Me.spCLBut2.Panel1.Text = "Panel1"
        '
        'spCLBut2.Panel2
        '
        Me.spCLBut2.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCLBut2.Panel2.Controls.Add(Me.btnDeleteLabel)
        Me.spCLBut2.Panel2.Text = "Panel2"
        Me.spCLBut2.Size = New System.Drawing.Size(211, 26)
        Me.spCLBut2.SplitterPosition = 106
        Me.spCLBut2.TabIndex = 0
        Me.spCLBut2.Text = "SplitContainerControl4"
        '
        'btnUpdateLabel
        '
        Me.btnUpdateLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnUpdateLabel.Location = New System.Drawing.Point(0, 0)
        Me.btnUpdateLabel.Name = "btnUpdateLabel"
        Me.btnUpdateLabel.Size = New System.Drawing.Size(106, 26)
        Me.btnUpdateLabel.TabIndex = 21
        Me.btnUpdateLabel.Text = "Update Label"
        '
        'btnDeleteLabel
        '
        Me.btnDeleteLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDeleteLabel.Location = New System.Drawing.Point(0, 0)
        Me.btnDeleteLabel.Name = "btnDeleteLabel"
        Me.btnDeleteLabel.Size = New System.Drawing.Size(99, 26)
        Me.btnDeleteLabel.TabIndex = 20
        Me.btnDeleteLabel.Text = "Delete Label"
        '
        'txtLabName
        '
        Me.txtLabName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtLabName.Location = New System.Drawing.Point(0, 60)
        Me.txtLabName.Name = "txtLabName"
        Me.txtLabName.Size = New System.Drawing.Size(317, 20)
        Me.txtLabName.TabIndex = 14
        '
        'TextEdit6
        '
        Me.TextEdit6.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextEdit6.EditValue = "Label Name"
        Me.TextEdit6.Location = New System.Drawing.Point(0, 40)
        Me.TextEdit6.Name = "TextEdit6"
        Me.TextEdit6.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit6.Properties.Appearance.Options.UseFont = True
        Me.TextEdit6.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit6.Properties.ReadOnly = True
        Me.TextEdit6.Size = New System.Drawing.Size(317, 20)
        Me.TextEdit6.TabIndex = 16
        '
        'cbLabels
        '
        Me.cbLabels.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbLabels.Location = New System.Drawing.Point(0, 20)
        Me.cbLabels.Name = "cbLabels"
        Me.cbLabels.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbLabels.Size = New System.Drawing.Size(317, 20)
        Me.cbLabels.TabIndex = 0
        '
        'TextEdit3
        '
        Me.TextEdit3.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextEdit3.EditValue = "Labels"
        Me.TextEdit3.Location = New System.Drawing.Point(0, 0)
        Me.TextEdit3.Name = "TextEdit3"
        Me.TextEdit3.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit3.Properties.Appearance.Options.UseFont = True
        Me.TextEdit3.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit3.Properties.ReadOnly = True
        Me.TextEdit3.Size = New System.Drawing.Size(317, 20)
        Me.TextEdit3.TabIndex = 2
        '
        'spCLabel
        '
        Me.spCLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spCLabel.Horizontal = False
        Me.spCLabel.Location = New System.Drawing.Point(0, 0)
        Me.spCLabel.Name = "spCLabel"
        '
        'spCLabel.Panel1
        '
        Me.spCLabel.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCLabel.Panel1.Controls.Add(Me.SplitContainerControl1)
        Me.spCLabel.Panel1.Controls.Add(Me.pnlLabel)
        Me.spCLabel.Panel1.Controls.Add(Me.TextEdit1)
        Me.spCLabel.Panel1.Text = "Panel1"
        '
        'spCLabel.Panel2
        '
        Me.spCLabel.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCLabel.Panel2.Controls.Add(Me.spCParam)
        Me.spCLabel.Panel2.Text = "Panel2"
        Me.spCLabel.Size = New System.Drawing.Size(661, 621)
        Me.spCLabel.SplitterPosition = 406
        Me.spCLabel.TabIndex = 1
        Me.spCLabel.Text = "SplitContainerControl1"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 20)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.pnlResize)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        Me.SplitContainerControl1.Size = New System.Drawing.Size(161, 386)
        Me.SplitContainerControl1.SplitterPosition = 130
        Me.SplitContainerControl1.TabIndex = 9
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'pnlResize
        '
        Me.pnlResize.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlResize.Controls.Add(Me.chParameter)
        Me.pnlResize.Controls.Add(Me.btnResizeLab)
        Me.pnlResize.Controls.Add(Me.txtLabelHeight)
        Me.pnlResize.Controls.Add(Me.TextEdit8)
        Me.pnlResize.Controls.Add(Me.TextEdit7)
        Me.pnlResize.Controls.Add(Me.txtLabelWidth)
        Me.pnlResize.Controls.Add(Me.cbBarCode)
        Me.pnlResize.Controls.Add(Me.btnSaveLabel)
        Me.pnlResize.Controls.Add(Me.btnPreview)
        Me.pnlResize.Controls.Add(Me.btnAddLabel)
        Me.pnlResize.Controls.Add(Me.btnBarCode)
        Me.pnlResize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlResize.Location = New System.Drawing.Point(0, 0)
        Me.pnlResize.Name = "pnlResize"
        Me.pnlResize.Size = New System.Drawing.Size(161, 386)
        Me.pnlResize.TabIndex = 8
        '
        'chParameter
        '
        Me.chParameter.Location = New System.Drawing.Point(3, 210)
        Me.chParameter.Name = "chParameter"
        Me.chParameter.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chParameter.Properties.Appearance.Options.UseFont = True
        Me.chParameter.Properties.Caption = "View Parameter(s)"
        Me.chParameter.Size = New System.Drawing.Size(148, 19)
        Me.chParameter.TabIndex = 19
        '
        'btnResizeLab
        '
        Me.btnResizeLab.Location = New System.Drawing.Point(59, 184)
        Me.btnResizeLab.Name = "btnResizeLab"
        Me.btnResizeLab.Size = New System.Drawing.Size(68, 20)
        Me.btnResizeLab.TabIndex = 3
        Me.btnResizeLab.Text = "Resize"
        '
        'txtLabelHeight
        '
        Me.txtLabelHeight.EditValue = "400"
        Me.txtLabelHeight.Location = New System.Drawing.Point(59, 158)
        Me.txtLabelHeight.Name = "txtLabelHeight"
        Me.txtLabelHeight.Size = New System.Drawing.Size(68, 20)
        Me.txtLabelHeight.TabIndex = 5
        '
        'TextEdit8
        '
        Me.TextEdit8.EditValue = "Height"
        Me.TextEdit8.Location = New System.Drawing.Point(0, 159)
        Me.TextEdit8.Name = "TextEdit8"
        Me.TextEdit8.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit8.Properties.Appearance.Options.UseFont = True
        Me.TextEdit8.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit8.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TextEdit8.Properties.ReadOnly = True
        Me.TextEdit8.Size = New System.Drawing.Size(53, 18)
        Me.TextEdit8.TabIndex = 18
        '
        'TextEdit7
        '
        Me.TextEdit7.EditValue = "Width"
        Me.TextEdit7.Location = New System.Drawing.Point(0, 135)
        Me.TextEdit7.Name = "TextEdit7"
        Me.TextEdit7.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit7.Properties.Appearance.Options.UseFont = True
        Me.TextEdit7.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit7.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TextEdit7.Properties.ReadOnly = True
        Me.TextEdit7.Size = New System.Drawing.Size(53, 18)
        Me.TextEdit7.TabIndex = 17
        '
        'txtLabelWidth
        '
        Me.txtLabelWidth.EditValue = "450"
        Me.txtLabelWidth.Location = New System.Drawing.Point(59, 133)
        Me.txtLabelWidth.Name = "txtLabelWidth"
        Me.txtLabelWidth.Size = New System.Drawing.Size(68, 20)
        Me.txtLabelWidth.TabIndex = 4
        '
        'cbBarCode
        '
        Me.cbBarCode.Location = New System.Drawing.Point(3, 110)
        Me.cbBarCode.Name = "cbBarCode"
        Me.cbBarCode.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cbBarCode.Properties.Appearance.Options.UseFont = True
        Me.cbBarCode.Properties.Caption = "View Bar Code Builder"
        Me.cbBarCode.Size = New System.Drawing.Size(148, 19)
        Me.cbBarCode.TabIndex = 12
        '
        'btnSaveLabel
        '
        Me.btnSaveLabel.Location = New System.Drawing.Point(5, 84)
        Me.btnSaveLabel.Name = "btnSaveLabel"
        Me.btnSaveLabel.Size = New System.Drawing.Size(86, 20)
        Me.btnSaveLabel.TabIndex = 10
        Me.btnSaveLabel.Text = "Save Label"
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(5, 58)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(88, 20)
        Me.btnPreview.TabIndex = 11
        Me.btnPreview.Text = "Preview Label"
        '
        'btnAddLabel
        '
        Me.btnAddLabel.Location = New System.Drawing.Point(3, 6)
        Me.btnAddLabel.Name = "btnAddLabel"
        Me.btnAddLabel.Size = New System.Drawing.Size(89, 20)
        Me.btnAddLabel.TabIndex = 13
        Me.btnAddLabel.Text = "Add Label"
        '
        'btnBarCode
        '
        Me.btnBarCode.Location = New System.Drawing.Point(4, 32)
        Me.btnBarCode.Name = "btnBarCode"
        Me.btnBarCode.Size = New System.Drawing.Size(89, 20)
        Me.btnBarCode.TabIndex = 8
        Me.btnBarCode.Text = "Add BarCode"
        '
        'pnlLabel
        '
        Me.pnlLabel.AllowDrop = True
        Me.pnlLabel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlLabel.Location = New System.Drawing.Point(167, 26)
        Me.pnlLabel.Name = "pnlLabel"
        Me.pnlLabel.Size = New System.Drawing.Size(482, 357)
        Me.pnlLabel.TabIndex = 1
        '
        'TextEdit1
        '
        Me.TextEdit1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextEdit1.EditValue = "Stock Label Design"
        Me.TextEdit1.Location = New System.Drawing.Point(0, 0)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit1.Properties.Appearance.Options.UseFont = True
        Me.TextEdit1.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit1.Properties.ReadOnly = True
        Me.TextEdit1.Size = New System.Drawing.Size(661, 20)
        Me.TextEdit1.TabIndex = 2
        '
        'spCParam
        '
        Me.spCParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spCParam.Location = New System.Drawing.Point(0, 0)
        Me.spCParam.Name = "spCParam"
        '
        'spCParam.Panel1
        '
        Me.spCParam.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.spCParam.Panel1.Controls.Add(Me.pnlBarCode)
        Me.spCParam.Panel1.Text = "Panel1"
        '
        'spCParam.Panel2
        '
        Me.spCParam.Panel2.Text = "Panel2"
        Me.spCParam.Size = New System.Drawing.Size(661, 209)
        Me.spCParam.SplitterPosition = 603
        Me.spCParam.TabIndex = 0
        Me.spCParam.Text = "SplitContainerControl3"
        '
        'pnlBarCode
        '
        Me.pnlBarCode.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlBarCode.Controls.Add(Me.PanelControl1)
        Me.pnlBarCode.Controls.Add(Me.PanelControl2)
        Me.pnlBarCode.Controls.Add(Me.rdGrpBCAdd)
        Me.pnlBarCode.Controls.Add(Me.TextEdit2)
        Me.pnlBarCode.Controls.Add(Me.txtBCFormula)
        Me.pnlBarCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBarCode.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarCode.Name = "pnlBarCode"
        Me.pnlBarCode.Size = New System.Drawing.Size(603, 209)
        Me.pnlBarCode.TabIndex = 9
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.SplitContainerControl2)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(138, 20)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(337, 169)
        Me.PanelControl1.TabIndex = 19
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.txtBarCodeText)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.splCLists)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(337, 169)
        Me.SplitContainerControl2.SplitterPosition = 25
        Me.SplitContainerControl2.TabIndex = 20
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'txtBarCodeText
        '
        Me.txtBarCodeText.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtBarCodeText.Location = New System.Drawing.Point(0, 0)
        Me.txtBarCodeText.Name = "txtBarCodeText"
        Me.txtBarCodeText.Size = New System.Drawing.Size(333, 20)
        Me.txtBarCodeText.TabIndex = 10
        '
        'splCLists
        '
        Me.splCLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splCLists.Location = New System.Drawing.Point(0, 0)
        Me.splCLists.Name = "splCLists"
        '
        'splCLists.Panel1
        '
        Me.splCLists.Panel1.Controls.Add(Me.lbBarCodes)
        Me.splCLists.Panel1.Text = "Panel1"
        '
        'splCLists.Panel2
        '
        Me.splCLists.Panel2.Controls.Add(Me.chFields)
        Me.splCLists.Panel2.Text = "Panel2"
        Me.splCLists.Size = New System.Drawing.Size(333, 134)
        Me.splCLists.SplitterPosition = 134
        Me.splCLists.TabIndex = 19
        '
        'lbBarCodes
        '
        Me.lbBarCodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbBarCodes.Location = New System.Drawing.Point(0, 0)
        Me.lbBarCodes.Name = "lbBarCodes"
        Me.lbBarCodes.Size = New System.Drawing.Size(130, 130)
        Me.lbBarCodes.TabIndex = 18
        '
        'chFields
        '
        Me.chFields.CheckOnClick = True
        Me.chFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chFields.Enabled = False
        Me.chFields.Location = New System.Drawing.Point(0, 0)
        Me.chFields.Name = "chFields"
        Me.chFields.Size = New System.Drawing.Size(189, 130)
        Me.chFields.TabIndex = 9
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.txtBCName)
        Me.PanelControl2.Controls.Add(Me.btnClrBarCode)
        Me.PanelControl2.Controls.Add(Me.btnSaveBC)
        Me.PanelControl2.Controls.Add(Me.btnAddToBC)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl2.Location = New System.Drawing.Point(475, 20)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(128, 169)
        Me.PanelControl2.TabIndex = 20
        '
        'txtBCName
        '
        Me.txtBCName.Location = New System.Drawing.Point(9, 63)
        Me.txtBCName.Name = "txtBCName"
        Me.txtBCName.Size = New System.Drawing.Size(95, 20)
        Me.txtBCName.TabIndex = 17
        '
        'btnClrBarCode
        '
        Me.btnClrBarCode.Location = New System.Drawing.Point(8, 34)
        Me.btnClrBarCode.Name = "btnClrBarCode"
        Me.btnClrBarCode.Size = New System.Drawing.Size(96, 23)
        Me.btnClrBarCode.TabIndex = 16
        Me.btnClrBarCode.Text = "Clear Bar Code"
        '
        'btnSaveBC
        '
        Me.btnSaveBC.Enabled = False
        Me.btnSaveBC.Location = New System.Drawing.Point(9, 89)
        Me.btnSaveBC.Name = "btnSaveBC"
        Me.btnSaveBC.Size = New System.Drawing.Size(96, 23)
        Me.btnSaveBC.TabIndex = 13
        Me.btnSaveBC.Text = "Save Bar Code"
        '
        'btnAddToBC
        '
        Me.btnAddToBC.Location = New System.Drawing.Point(8, 5)
        Me.btnAddToBC.Name = "btnAddToBC"
        Me.btnAddToBC.Size = New System.Drawing.Size(96, 23)
        Me.btnAddToBC.TabIndex = 11
        Me.btnAddToBC.Text = "Add To Bar Code"
        '
        'rdGrpBCAdd
        '
        Me.rdGrpBCAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.rdGrpBCAdd.EditValue = "Text"
        Me.rdGrpBCAdd.Location = New System.Drawing.Point(0, 20)
        Me.rdGrpBCAdd.Name = "rdGrpBCAdd"
        Me.rdGrpBCAdd.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdGrpBCAdd.Properties.Appearance.Options.UseBackColor = True
        Me.rdGrpBCAdd.Properties.Appearance.Options.UseTextOptions = True
        Me.rdGrpBCAdd.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.rdGrpBCAdd.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdGrpBCAdd.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Text", "Add Text"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Field", "Add Field"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Existing", "Add Existing Bar Code")})
        Me.rdGrpBCAdd.Size = New System.Drawing.Size(138, 169)
        Me.rdGrpBCAdd.TabIndex = 0
        '
        'TextEdit2
        '
        Me.TextEdit2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TextEdit2.EditValue = "Add Information to Create Bar Code"
        Me.TextEdit2.Location = New System.Drawing.Point(0, 0)
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TextEdit2.Properties.Appearance.Options.UseFont = True
        Me.TextEdit2.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TextEdit2.Properties.ReadOnly = True
        Me.TextEdit2.Size = New System.Drawing.Size(603, 20)
        Me.TextEdit2.TabIndex = 15
        '
        'txtBCFormula
        '
        Me.txtBCFormula.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtBCFormula.Location = New System.Drawing.Point(0, 189)
        Me.txtBCFormula.Name = "txtBCFormula"
        Me.txtBCFormula.Properties.ReadOnly = True
        Me.txtBCFormula.Size = New System.Drawing.Size(603, 20)
        Me.txtBCFormula.TabIndex = 14
        Me.txtBCFormula.Visible = False
        '
        'frmDesignLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 621)
        Me.Controls.Add(Me.splCLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDesignLabel"
        Me.Text = "frmDesignLabel"
        CType(Me.splCLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splCLabel.ResumeLayout(False)
        Me.scrolLabel.ResumeLayout(False)
        Me.scrolLabel.PerformLayout()
        CType(Me.txtTitleBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chLBForms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splCTableBtns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splCTableBtns.ResumeLayout(False)
        CType(Me.chLBTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLabelBtns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLabelBtns.ResumeLayout(False)
        CType(Me.spCLBut1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spCLBut1.ResumeLayout(False)
        CType(Me.spCLBut2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spCLBut2.ResumeLayout(False)
        CType(Me.txtLabName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spCLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spCLabel.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.pnlResize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlResize.ResumeLayout(False)
        CType(Me.chParameter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelHeight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabelWidth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbBarCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spCParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spCParam.ResumeLayout(False)
        CType(Me.pnlBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBarCode.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.txtBarCodeText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splCLists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splCLists.ResumeLayout(False)
        CType(Me.lbBarCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.txtBCName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdGrpBCAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBCFormula.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
