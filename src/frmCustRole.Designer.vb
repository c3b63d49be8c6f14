<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustRole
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
        Me.LabelControl42 = New DevExpress.XtraEditors.LabelControl
        Me.cbEscStaffRoleAssign = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cbStaffRoleAssign = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl41 = New DevExpress.XtraEditors.LabelControl
        Me.lblAssignRole = New DevExpress.XtraEditors.LabelControl
        Me.lsbAssignRoleID = New DevExpress.XtraEditors.ListBoxControl
        Me.lsbAssignRole = New DevExpress.XtraEditors.ListBoxControl
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.lsbStaffAssignID = New DevExpress.XtraEditors.ListBoxControl
        Me.lsbStaffAssign = New DevExpress.XtraEditors.ListBoxControl
        Me.lbCustFoundID = New DevExpress.XtraEditors.ListBoxControl
        Me.btnFindStaff = New System.Windows.Forms.Button
        Me.txtCustAssignSearch = New DevExpress.XtraEditors.TextEdit
        Me.lbCustFound = New DevExpress.XtraEditors.ListBoxControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.cmbRoleEscStaff = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cmbRoleStaff = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.lsbRoleName = New DevExpress.XtraEditors.ListBoxControl
        Me.lsbCustID = New DevExpress.XtraEditors.ListBoxControl
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        Me.lsbCustName = New DevExpress.XtraEditors.ListBoxControl
        Me.lblStaffSearch = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.btnStaffSearch = New DevExpress.XtraEditors.SimpleButton
        Me.btnAssignRole = New DevExpress.XtraEditors.SimpleButton
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl
        Me.scrollRole = New DevExpress.XtraEditors.XtraScrollableControl
        Me.SplitContainerControl3 = New DevExpress.XtraEditors.SplitContainerControl
        Me.gridStaffAll = New DevExpress.XtraGrid.GridControl
        Me.gridviewStaffAll = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.chklstArea = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.Button1 = New DevExpress.XtraEditors.SimpleButton
        Me.lbCustType = New DevExpress.XtraEditors.ListBoxControl
        Me.cbEscStaff = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.cbRoles = New DevExpress.XtraEditors.ComboBoxEdit
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl
        Me.SplitContainerControl4 = New DevExpress.XtraEditors.SplitContainerControl
        Me.gridStaff = New DevExpress.XtraGrid.GridControl
        Me.gridviewStaff = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl
        Me.grdRoles = New DevExpress.XtraGrid.GridControl
        Me.grdViewRoles = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.gridRoles = New DevExpress.XtraGrid.GridControl
        Me.gridviewRoles = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.bttnRemoveRole = New DevExpress.XtraEditors.SimpleButton
        Me.bttnEditRole = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.lblRoleAssigned = New DevExpress.XtraEditors.LabelControl
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.cbEscStaffRoleAssign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbStaffRoleAssign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbAssignRoleID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbAssignRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbStaffAssignID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbStaffAssign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbCustFoundID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustAssignSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbCustFound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRoleEscStaff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbRoleStaff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbRoleName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbCustID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsbCustName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.scrollRole.SuspendLayout()
        CType(Me.SplitContainerControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl3.SuspendLayout()
        CType(Me.gridStaffAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewStaffAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.chklstArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbCustType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbEscStaff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbRoles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.SplitContainerControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl4.SuspendLayout()
        CType(Me.gridStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.grdRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdViewRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl6.SuspendLayout()
        Me.XtraScrollableControl2.SuspendLayout()
        CType(Me.gridRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelControl42
        '
        Me.LabelControl42.Location = New System.Drawing.Point(14, 337)
        Me.LabelControl42.Name = "LabelControl42"
        Me.LabelControl42.Size = New System.Drawing.Size(199, 13)
        Me.LabelControl42.TabIndex = 15
        Me.LabelControl42.Text = "Please select the escalation staff member"
        '
        'cbEscStaffRoleAssign
        '
        Me.cbEscStaffRoleAssign.Location = New System.Drawing.Point(294, 335)
        Me.cbEscStaffRoleAssign.Name = "cbEscStaffRoleAssign"
        Me.cbEscStaffRoleAssign.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEscStaffRoleAssign.Size = New System.Drawing.Size(230, 20)
        Me.cbEscStaffRoleAssign.TabIndex = 14
        '
        'cbStaffRoleAssign
        '
        Me.cbStaffRoleAssign.Location = New System.Drawing.Point(294, 255)
        Me.cbStaffRoleAssign.Name = "cbStaffRoleAssign"
        Me.cbStaffRoleAssign.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbStaffRoleAssign.Size = New System.Drawing.Size(230, 20)
        Me.cbStaffRoleAssign.TabIndex = 13
        '
        'LabelControl41
        '
        Me.LabelControl41.Location = New System.Drawing.Point(14, 258)
        Me.LabelControl41.Name = "LabelControl41"
        Me.LabelControl41.Size = New System.Drawing.Size(274, 13)
        Me.LabelControl41.TabIndex = 12
        Me.LabelControl41.Text = "Please select the staff that you wish to assign the role to"
        '
        'lblAssignRole
        '
        Me.lblAssignRole.Location = New System.Drawing.Point(14, 130)
        Me.lblAssignRole.Name = "lblAssignRole"
        Me.lblAssignRole.Size = New System.Drawing.Size(216, 13)
        Me.lblAssignRole.TabIndex = 11
        Me.lblAssignRole.Text = "Please select the role that you wish to assign"
        '
        'lsbAssignRoleID
        '
        Me.lsbAssignRoleID.Location = New System.Drawing.Point(14, 197)
        Me.lsbAssignRoleID.Name = "lsbAssignRoleID"
        Me.lsbAssignRoleID.Size = New System.Drawing.Size(510, 34)
        Me.lsbAssignRoleID.TabIndex = 10
        Me.lsbAssignRoleID.Visible = False
        '
        'lsbAssignRole
        '
        Me.lsbAssignRole.Location = New System.Drawing.Point(14, 156)
        Me.lsbAssignRole.Name = "lsbAssignRole"
        Me.lsbAssignRole.Size = New System.Drawing.Size(510, 75)
        Me.lsbAssignRole.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 378)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Label4"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(548, 332)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(93, 23)
        Me.Button7.TabIndex = 7
        Me.Button7.Text = "Assign Role"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'lsbStaffAssignID
        '
        Me.lsbStaffAssignID.Location = New System.Drawing.Point(564, 155)
        Me.lsbStaffAssignID.Name = "lsbStaffAssignID"
        Me.lsbStaffAssignID.Size = New System.Drawing.Size(100, 29)
        Me.lsbStaffAssignID.TabIndex = 6
        Me.lsbStaffAssignID.Visible = False
        '
        'lsbStaffAssign
        '
        Me.lsbStaffAssign.Location = New System.Drawing.Point(564, 102)
        Me.lsbStaffAssign.Name = "lsbStaffAssign"
        Me.lsbStaffAssign.Size = New System.Drawing.Size(100, 82)
        Me.lsbStaffAssign.TabIndex = 5
        '
        'lbCustFoundID
        '
        Me.lbCustFoundID.Location = New System.Drawing.Point(14, 80)
        Me.lbCustFoundID.Name = "lbCustFoundID"
        Me.lbCustFoundID.Size = New System.Drawing.Size(510, 22)
        Me.lbCustFoundID.TabIndex = 4
        Me.lbCustFoundID.Visible = False
        '
        'btnFindStaff
        '
        Me.btnFindStaff.Location = New System.Drawing.Point(548, 17)
        Me.btnFindStaff.Name = "btnFindStaff"
        Me.btnFindStaff.Size = New System.Drawing.Size(75, 23)
        Me.btnFindStaff.TabIndex = 3
        Me.btnFindStaff.Text = "Search"
        Me.btnFindStaff.UseVisualStyleBackColor = True
        '
        'txtCustAssignSearch
        '
        Me.txtCustAssignSearch.EditValue = "txtCustAssignSearch"
        Me.txtCustAssignSearch.Location = New System.Drawing.Point(383, 19)
        Me.txtCustAssignSearch.Name = "txtCustAssignSearch"
        Me.txtCustAssignSearch.Size = New System.Drawing.Size(141, 20)
        Me.txtCustAssignSearch.TabIndex = 2
        '
        'lbCustFound
        '
        Me.lbCustFound.Location = New System.Drawing.Point(14, 46)
        Me.lbCustFound.Name = "lbCustFound"
        Me.lbCustFound.Size = New System.Drawing.Size(510, 56)
        Me.lbCustFound.TabIndex = 1
        Me.lbCustFound.Visible = False
        '
        'LabelControl1
        '
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.Location = New System.Drawing.Point(8, 152)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(272, 13)
        Me.LabelControl1.TabIndex = 31
        Me.LabelControl1.Text = "Please select the escalation staff member"
        '
        'cmbRoleEscStaff
        '
        Me.cmbRoleEscStaff.Location = New System.Drawing.Point(288, 144)
        Me.cmbRoleEscStaff.Name = "cmbRoleEscStaff"
        Me.cmbRoleEscStaff.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRoleEscStaff.Size = New System.Drawing.Size(224, 20)
        Me.cmbRoleEscStaff.TabIndex = 30
        '
        'cmbRoleStaff
        '
        Me.cmbRoleStaff.Location = New System.Drawing.Point(288, 112)
        Me.cmbRoleStaff.Name = "cmbRoleStaff"
        Me.cmbRoleStaff.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbRoleStaff.Size = New System.Drawing.Size(224, 20)
        Me.cmbRoleStaff.TabIndex = 29
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl2.Location = New System.Drawing.Point(8, 112)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(272, 32)
        Me.LabelControl2.TabIndex = 28
        Me.LabelControl2.Text = "Please select the staff member that you wish to assign the role to"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(216, 13)
        Me.LabelControl3.TabIndex = 27
        Me.LabelControl3.Text = "Please select the role that you wish to assign"
        '
        'lsbRoleName
        '
        Me.lsbRoleName.Location = New System.Drawing.Point(8, 24)
        Me.lsbRoleName.Name = "lsbRoleName"
        Me.lsbRoleName.Size = New System.Drawing.Size(509, 75)
        Me.lsbRoleName.TabIndex = 25
        '
        'lsbCustID
        '
        Me.lsbCustID.Location = New System.Drawing.Point(8, 74)
        Me.lsbCustID.Name = "lsbCustID"
        Me.lsbCustID.Size = New System.Drawing.Size(510, 22)
        Me.lsbCustID.TabIndex = 20
        Me.lsbCustID.Visible = False
        '
        'TextEdit1
        '
        Me.TextEdit1.EditValue = ""
        Me.TextEdit1.Location = New System.Drawing.Point(120, 0)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(141, 20)
        Me.TextEdit1.TabIndex = 18
        '
        'lsbCustName
        '
        Me.lsbCustName.Location = New System.Drawing.Point(8, 40)
        Me.lsbCustName.Name = "lsbCustName"
        Me.lsbCustName.Size = New System.Drawing.Size(510, 56)
        Me.lsbCustName.TabIndex = 17
        '
        'lblStaffSearch
        '
        Me.lblStaffSearch.Location = New System.Drawing.Point(11, 5)
        Me.lblStaffSearch.Name = "lblStaffSearch"
        Me.lblStaffSearch.Size = New System.Drawing.Size(97, 13)
        Me.lblStaffSearch.TabIndex = 16
        Me.lblStaffSearch.Text = "Search for customer"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(8, 216)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl4.TabIndex = 32
        Me.LabelControl4.Text = "LabelControl4"
        Me.LabelControl4.Visible = False
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl1.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(800, 503)
        Me.XtraTabControl1.TabIndex = 33
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        Me.XtraTabControl1.Text = "XtraTabControl1"
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.PanelControl4)
        Me.XtraTabPage1.Controls.Add(Me.btnAssignRole)
        Me.XtraTabPage1.Controls.Add(Me.cmbRoleEscStaff)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl4)
        Me.XtraTabPage1.Controls.Add(Me.cmbRoleStaff)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl1)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl2)
        Me.XtraTabPage1.Controls.Add(Me.lsbRoleName)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl3)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(791, 472)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Controls.Add(Me.lsbCustName)
        Me.PanelControl4.Controls.Add(Me.lsbCustID)
        Me.PanelControl4.Controls.Add(Me.btnStaffSearch)
        Me.PanelControl4.Controls.Add(Me.TextEdit1)
        Me.PanelControl4.Controls.Add(Me.lblStaffSearch)
        Me.PanelControl4.Location = New System.Drawing.Point(0, 344)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(648, 104)
        Me.PanelControl4.TabIndex = 35
        Me.PanelControl4.Visible = False
        '
        'btnStaffSearch
        '
        Me.btnStaffSearch.Location = New System.Drawing.Point(272, 0)
        Me.btnStaffSearch.Name = "btnStaffSearch"
        Me.btnStaffSearch.Size = New System.Drawing.Size(96, 24)
        Me.btnStaffSearch.TabIndex = 33
        Me.btnStaffSearch.Text = "Search"
        '
        'btnAssignRole
        '
        Me.btnAssignRole.Location = New System.Drawing.Point(416, 176)
        Me.btnAssignRole.Name = "btnAssignRole"
        Me.btnAssignRole.Size = New System.Drawing.Size(96, 24)
        Me.btnAssignRole.TabIndex = 34
        Me.btnAssignRole.Text = "Assign Role"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.SplitContainerControl1)
        Me.XtraTabPage2.Controls.Add(Me.Label1)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(791, 472)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.scrollRole)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.SplitContainerControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(791, 472)
        Me.SplitContainerControl1.SplitterPosition = 451
        Me.SplitContainerControl1.TabIndex = 16
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'scrollRole
        '
        Me.scrollRole.Controls.Add(Me.SplitContainerControl3)
        Me.scrollRole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrollRole.Location = New System.Drawing.Point(0, 0)
        Me.scrollRole.Name = "scrollRole"
        Me.scrollRole.Size = New System.Drawing.Size(451, 472)
        Me.scrollRole.TabIndex = 0
        '
        'SplitContainerControl3
        '
        Me.SplitContainerControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl3.Horizontal = False
        Me.SplitContainerControl3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl3.Name = "SplitContainerControl3"
        Me.SplitContainerControl3.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl3.Panel1.Controls.Add(Me.gridStaffAll)
        Me.SplitContainerControl3.Panel1.Controls.Add(Me.PanelControl5)
        Me.SplitContainerControl3.Panel1.Text = "Panel1"
        Me.SplitContainerControl3.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl3.Panel2.Controls.Add(Me.XtraScrollableControl1)
        Me.SplitContainerControl3.Panel2.Text = "Panel2"
        Me.SplitContainerControl3.Size = New System.Drawing.Size(451, 472)
        Me.SplitContainerControl3.SplitterPosition = 188
        Me.SplitContainerControl3.TabIndex = 13
        Me.SplitContainerControl3.Text = "SplitContainerControl3"
        '
        'gridStaffAll
        '
        Me.gridStaffAll.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'gridStaffAll.EmbeddedNavigator
        '
        Me.gridStaffAll.EmbeddedNavigator.Name = ""
        Me.gridStaffAll.Location = New System.Drawing.Point(0, 26)
        Me.gridStaffAll.MainView = Me.gridviewStaffAll
        Me.gridStaffAll.Name = "gridStaffAll"
        Me.gridStaffAll.Size = New System.Drawing.Size(451, 162)
        Me.gridStaffAll.TabIndex = 20
        Me.gridStaffAll.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewStaffAll})
        '
        'gridviewStaffAll
        '
        Me.gridviewStaffAll.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gridviewStaffAll.GridControl = Me.gridStaffAll
        Me.gridviewStaffAll.Name = "gridviewStaffAll"
        Me.gridviewStaffAll.OptionsBehavior.Editable = False
        Me.gridviewStaffAll.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gridviewStaffAll.OptionsSelection.MultiSelect = True
        Me.gridviewStaffAll.OptionsView.ShowGroupPanel = False
        Me.gridviewStaffAll.OptionsView.ShowIndicator = False
        '
        'PanelControl5
        '
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.Controls.Add(Me.LabelControl6)
        Me.PanelControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl5.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(451, 26)
        Me.PanelControl5.TabIndex = 4
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(161, 13)
        Me.LabelControl6.TabIndex = 3
        Me.LabelControl6.Text = "Please select the staff member(s)"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl5)
        Me.XtraScrollableControl1.Controls.Add(Me.chklstArea)
        Me.XtraScrollableControl1.Controls.Add(Me.Button1)
        Me.XtraScrollableControl1.Controls.Add(Me.lbCustType)
        Me.XtraScrollableControl1.Controls.Add(Me.cbEscStaff)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl7)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl8)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl9)
        Me.XtraScrollableControl1.Controls.Add(Me.cbRoles)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(451, 278)
        Me.XtraScrollableControl1.TabIndex = 13
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(2, 6)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(149, 13)
        Me.LabelControl5.TabIndex = 0
        Me.LabelControl5.Text = "Please select the customer role"
        '
        'chklstArea
        '
        Me.chklstArea.CheckOnClick = True
        Me.chklstArea.Location = New System.Drawing.Point(247, 55)
        Me.chklstArea.Name = "chklstArea"
        Me.chklstArea.Size = New System.Drawing.Size(201, 95)
        Me.chklstArea.TabIndex = 11
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(373, 260)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Assign"
        '
        'lbCustType
        '
        Me.lbCustType.Location = New System.Drawing.Point(247, 156)
        Me.lbCustType.Name = "lbCustType"
        Me.lbCustType.Size = New System.Drawing.Size(201, 98)
        Me.lbCustType.TabIndex = 5
        '
        'cbEscStaff
        '
        Me.cbEscStaff.Location = New System.Drawing.Point(247, 29)
        Me.cbEscStaff.Name = "cbEscStaff"
        Me.cbEscStaff.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbEscStaff.Size = New System.Drawing.Size(201, 20)
        Me.cbEscStaff.TabIndex = 7
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(2, 156)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(153, 13)
        Me.LabelControl7.TabIndex = 4
        Me.LabelControl7.Text = "Please select the customer type"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(2, 32)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(236, 13)
        Me.LabelControl8.TabIndex = 6
        Me.LabelControl8.Text = "Please select the default escalation staff member"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(2, 55)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(153, 13)
        Me.LabelControl9.TabIndex = 10
        Me.LabelControl9.Text = "Please select the included areas"
        '
        'cbRoles
        '
        Me.cbRoles.Location = New System.Drawing.Point(247, 3)
        Me.cbRoles.Name = "cbRoles"
        Me.cbRoles.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbRoles.Size = New System.Drawing.Size(201, 20)
        Me.cbRoles.TabIndex = 1
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        Me.SplitContainerControl2.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.SplitContainerControl4)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        Me.SplitContainerControl2.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.XtraScrollableControl2)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(334, 472)
        Me.SplitContainerControl2.SplitterPosition = 188
        Me.SplitContainerControl2.TabIndex = 18
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'SplitContainerControl4
        '
        Me.SplitContainerControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl4.Name = "SplitContainerControl4"
        Me.SplitContainerControl4.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl4.Panel1.Controls.Add(Me.gridStaff)
        Me.SplitContainerControl4.Panel1.Controls.Add(Me.PanelControl3)
        Me.SplitContainerControl4.Panel1.Text = "Panel1"
        Me.SplitContainerControl4.Panel2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl4.Panel2.Controls.Add(Me.grdRoles)
        Me.SplitContainerControl4.Panel2.Controls.Add(Me.PanelControl6)
        Me.SplitContainerControl4.Panel2.Text = "Panel2"
        Me.SplitContainerControl4.Size = New System.Drawing.Size(334, 188)
        Me.SplitContainerControl4.SplitterPosition = 170
        Me.SplitContainerControl4.TabIndex = 20
        Me.SplitContainerControl4.Text = "SplitContainerControl4"
        '
        'gridStaff
        '
        Me.gridStaff.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'gridStaff.EmbeddedNavigator
        '
        Me.gridStaff.EmbeddedNavigator.Name = ""
        Me.gridStaff.Location = New System.Drawing.Point(0, 26)
        Me.gridStaff.MainView = Me.gridviewStaff
        Me.gridStaff.Name = "gridStaff"
        Me.gridStaff.Size = New System.Drawing.Size(170, 162)
        Me.gridStaff.TabIndex = 19
        Me.gridStaff.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewStaff})
        '
        'gridviewStaff
        '
        Me.gridviewStaff.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gridviewStaff.GridControl = Me.gridStaff
        Me.gridviewStaff.Name = "gridviewStaff"
        Me.gridviewStaff.OptionsBehavior.Editable = False
        Me.gridviewStaff.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gridviewStaff.OptionsView.ShowGroupPanel = False
        Me.gridviewStaff.OptionsView.ShowIndicator = False
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Controls.Add(Me.LabelControl10)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl3.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(170, 26)
        Me.PanelControl3.TabIndex = 18
        '
        'LabelControl10
        '
        Me.LabelControl10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelControl10.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(170, 13)
        Me.LabelControl10.TabIndex = 14
        Me.LabelControl10.Text = "Staff Members With Assigned Roles"
        '
        'grdRoles
        '
        Me.grdRoles.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grdRoles.EmbeddedNavigator
        '
        Me.grdRoles.EmbeddedNavigator.Name = ""
        Me.grdRoles.Location = New System.Drawing.Point(0, 26)
        Me.grdRoles.MainView = Me.grdViewRoles
        Me.grdRoles.Name = "grdRoles"
        Me.grdRoles.Size = New System.Drawing.Size(158, 162)
        Me.grdRoles.TabIndex = 6
        Me.grdRoles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdViewRoles})
        '
        'grdViewRoles
        '
        Me.grdViewRoles.GridControl = Me.grdRoles
        Me.grdViewRoles.Name = "grdViewRoles"
        Me.grdViewRoles.OptionsBehavior.Editable = False
        Me.grdViewRoles.OptionsView.ShowGroupPanel = False
        '
        'PanelControl6
        '
        Me.PanelControl6.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl6.Controls.Add(Me.LabelControl12)
        Me.PanelControl6.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl6.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl6.Name = "PanelControl6"
        Me.PanelControl6.Size = New System.Drawing.Size(158, 26)
        Me.PanelControl6.TabIndex = 5
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl12.TabIndex = 3
        Me.LabelControl12.Text = "Job Roles"
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Controls.Add(Me.gridRoles)
        Me.XtraScrollableControl2.Controls.Add(Me.PanelControl1)
        Me.XtraScrollableControl2.Controls.Add(Me.PanelControl2)
        Me.XtraScrollableControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl2.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
        Me.XtraScrollableControl2.Size = New System.Drawing.Size(334, 278)
        Me.XtraScrollableControl2.TabIndex = 0
        '
        'gridRoles
        '
        Me.gridRoles.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'gridRoles.EmbeddedNavigator
        '
        Me.gridRoles.EmbeddedNavigator.Name = ""
        Me.gridRoles.Location = New System.Drawing.Point(0, 26)
        Me.gridRoles.MainView = Me.gridviewRoles
        Me.gridRoles.Name = "gridRoles"
        Me.gridRoles.Size = New System.Drawing.Size(334, 218)
        Me.gridRoles.TabIndex = 12
        Me.gridRoles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewRoles})
        '
        'gridviewRoles
        '
        Me.gridviewRoles.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gridviewRoles.GridControl = Me.gridRoles
        Me.gridviewRoles.Name = "gridviewRoles"
        Me.gridviewRoles.OptionsBehavior.Editable = False
        Me.gridviewRoles.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gridviewRoles.OptionsView.ShowGroupPanel = False
        Me.gridviewRoles.OptionsView.ShowIndicator = False
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.bttnRemoveRole)
        Me.PanelControl1.Controls.Add(Me.bttnEditRole)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl1.Location = New System.Drawing.Point(0, 244)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(334, 34)
        Me.PanelControl1.TabIndex = 16
        '
        'bttnRemoveRole
        '
        Me.bttnRemoveRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bttnRemoveRole.Location = New System.Drawing.Point(251, 6)
        Me.bttnRemoveRole.Name = "bttnRemoveRole"
        Me.bttnRemoveRole.Size = New System.Drawing.Size(75, 23)
        Me.bttnRemoveRole.TabIndex = 14
        Me.bttnRemoveRole.Text = "Remove"
        '
        'bttnEditRole
        '
        Me.bttnEditRole.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bttnEditRole.Location = New System.Drawing.Point(170, 6)
        Me.bttnEditRole.Name = "bttnEditRole"
        Me.bttnEditRole.Size = New System.Drawing.Size(75, 23)
        Me.bttnEditRole.TabIndex = 13
        Me.bttnEditRole.Text = "Edit"
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.lblRoleAssigned)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(334, 26)
        Me.PanelControl2.TabIndex = 17
        '
        'lblRoleAssigned
        '
        Me.lblRoleAssigned.Location = New System.Drawing.Point(3, 3)
        Me.lblRoleAssigned.Name = "lblRoleAssigned"
        Me.lblRoleAssigned.Size = New System.Drawing.Size(87, 13)
        Me.lblRoleAssigned.TabIndex = 14
        Me.lblRoleAssigned.Text = "Roles Assigned To"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 537)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'frmCustRole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 503)
        Me.ControlBox = False
        Me.Controls.Add(Me.XtraTabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "Money Twins"
        Me.Name = "frmCustRole"
        Me.Text = "frmCustRole"
        CType(Me.cbEscStaffRoleAssign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbStaffRoleAssign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbAssignRoleID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbAssignRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbStaffAssignID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbStaffAssign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbCustFoundID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustAssignSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbCustFound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRoleEscStaff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbRoleStaff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbRoleName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbCustID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsbCustName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage1.PerformLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl4.PerformLayout()
        Me.XtraTabPage2.ResumeLayout(False)
        Me.XtraTabPage2.PerformLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.scrollRole.ResumeLayout(False)
        CType(Me.SplitContainerControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl3.ResumeLayout(False)
        CType(Me.gridStaffAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewStaffAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        Me.PanelControl5.PerformLayout()
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraScrollableControl1.PerformLayout()
        CType(Me.chklstArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbCustType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbEscStaff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbRoles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.SplitContainerControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl4.ResumeLayout(False)
        CType(Me.gridStaff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewStaff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.grdRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdViewRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl6.ResumeLayout(False)
        Me.PanelControl6.PerformLayout()
        Me.XtraScrollableControl2.ResumeLayout(False)
        CType(Me.gridRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl42 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbEscStaffRoleAssign As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbStaffRoleAssign As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl41 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAssignRole As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lsbAssignRoleID As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lsbAssignRole As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents lsbStaffAssignID As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lsbStaffAssign As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lbCustFoundID As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents btnFindStaff As System.Windows.Forms.Button
    Friend WithEvents txtCustAssignSearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbCustFound As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbRoleEscStaff As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmbRoleStaff As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lsbRoleName As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lsbCustID As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lsbCustName As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblStaffSearch As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cbRoles As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbCustType As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbEscStaff As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chklstArea As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents gridRoles As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewRoles As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblRoleAssigned As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents scrollRole As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitContainerControl2 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gridStaff As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewStaff As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnRemoveRole As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnEditRole As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnStaffSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAssignRole As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitContainerControl3 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents gridStaffAll As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewStaffAll As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitContainerControl4 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents grdRoles As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdViewRoles As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl6 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl

End Class
