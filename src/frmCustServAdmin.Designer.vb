<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustServAdmin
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gridTypes = New DevExpress.XtraGrid.GridControl
        Me.gridviewTypes = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PopupControlContainer1 = New DevExpress.XtraBars.PopupControlContainer
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.txtNewType = New DevExpress.XtraEditors.TextEdit
        Me.comboNewKind = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnAddType = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.comboItemType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtNewItem = New DevExpress.XtraEditors.TextEdit
        Me.btnAddItem = New DevExpress.XtraEditors.SimpleButton
        Me.PopupControlContainer2 = New DevExpress.XtraBars.PopupControlContainer
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.comboRemoveType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnRemoveType = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.comboRemoveItem = New DevExpress.XtraEditors.ComboBoxEdit
        Me.btnRemoveItem = New DevExpress.XtraEditors.SimpleButton
        Me.PopupControlContainer1.SuspendLayout()
        Me.PopupControlContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gridTypes
        '
        Me.gridTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridTypes.MainView = Me.gridviewTypes
        Me.gridTypes.Name = "gridTypes"
        '
        'gridviewTypes
        '
        Me.gridviewTypes.Name = "gridviewTypes"
        Me.gridviewTypes.OptionsBehavior.Editable = False
        '
        'PopupControlContainer1
        '
        Me.PopupControlContainer1.Controls.Add(Me.LabelControl1)
        Me.PopupControlContainer1.Controls.Add(Me.txtNewType)
        Me.PopupControlContainer1.Controls.Add(Me.comboNewKind)
        Me.PopupControlContainer1.Controls.Add(Me.btnAddType)
        Me.PopupControlContainer1.Controls.Add(Me.LabelControl2)
        Me.PopupControlContainer1.Controls.Add(Me.comboItemType)
        Me.PopupControlContainer1.Controls.Add(Me.txtNewItem)
        Me.PopupControlContainer1.Controls.Add(Me.btnAddItem)
        Me.PopupControlContainer1.Name = "PopupControlContainer1"
        Me.PopupControlContainer1.Size = New System.Drawing.Size(300, 130)
        Me.PopupControlContainer1.Visible = False
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(280, 16)
        Me.LabelControl1.Text = "New type (a list, ticks or text)"
        '
        'txtNewType
        '
        Me.txtNewType.Location = New System.Drawing.Point(8, 28)
        Me.txtNewType.Name = "txtNewType"
        Me.txtNewType.Size = New System.Drawing.Size(120, 20)
        '
        'comboNewKind
        '
        Me.comboNewKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboNewKind.Items.AddRange(New Object() {"List", "Check", "Text"})
        Me.comboNewKind.Location = New System.Drawing.Point(132, 28)
        Me.comboNewKind.Name = "comboNewKind"
        Me.comboNewKind.Size = New System.Drawing.Size(70, 20)
        '
        'btnAddType
        '
        Me.btnAddType.Location = New System.Drawing.Point(208, 26)
        Me.btnAddType.Name = "btnAddType"
        Me.btnAddType.Size = New System.Drawing.Size(84, 23)
        Me.btnAddType.Text = "Add Type"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(8, 60)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(280, 16)
        Me.LabelControl2.Text = "New item of a type"
        '
        'comboItemType
        '
        Me.comboItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboItemType.Location = New System.Drawing.Point(8, 80)
        Me.comboItemType.Name = "comboItemType"
        Me.comboItemType.Size = New System.Drawing.Size(100, 20)
        '
        'txtNewItem
        '
        Me.txtNewItem.Location = New System.Drawing.Point(112, 80)
        Me.txtNewItem.Name = "txtNewItem"
        Me.txtNewItem.Size = New System.Drawing.Size(90, 20)
        '
        'btnAddItem
        '
        Me.btnAddItem.Location = New System.Drawing.Point(208, 78)
        Me.btnAddItem.Name = "btnAddItem"
        Me.btnAddItem.Size = New System.Drawing.Size(84, 23)
        Me.btnAddItem.Text = "Add Item"
        '
        'PopupControlContainer2
        '
        Me.PopupControlContainer2.Controls.Add(Me.LabelControl3)
        Me.PopupControlContainer2.Controls.Add(Me.comboRemoveType)
        Me.PopupControlContainer2.Controls.Add(Me.btnRemoveType)
        Me.PopupControlContainer2.Controls.Add(Me.LabelControl4)
        Me.PopupControlContainer2.Controls.Add(Me.comboRemoveItem)
        Me.PopupControlContainer2.Controls.Add(Me.btnRemoveItem)
        Me.PopupControlContainer2.Name = "PopupControlContainer2"
        Me.PopupControlContainer2.Size = New System.Drawing.Size(300, 130)
        Me.PopupControlContainer2.Visible = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(280, 16)
        Me.LabelControl3.Text = "Remove a type and its items"
        '
        'comboRemoveType
        '
        Me.comboRemoveType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRemoveType.Location = New System.Drawing.Point(8, 28)
        Me.comboRemoveType.Name = "comboRemoveType"
        Me.comboRemoveType.Size = New System.Drawing.Size(194, 20)
        '
        'btnRemoveType
        '
        Me.btnRemoveType.Location = New System.Drawing.Point(208, 26)
        Me.btnRemoveType.Name = "btnRemoveType"
        Me.btnRemoveType.Size = New System.Drawing.Size(84, 23)
        Me.btnRemoveType.Text = "Remove Type"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(8, 60)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(280, 16)
        Me.LabelControl4.Text = "Remove an item of the type"
        '
        'comboRemoveItem
        '
        Me.comboRemoveItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRemoveItem.Location = New System.Drawing.Point(8, 80)
        Me.comboRemoveItem.Name = "comboRemoveItem"
        Me.comboRemoveItem.Size = New System.Drawing.Size(194, 20)
        '
        'btnRemoveItem
        '
        Me.btnRemoveItem.Location = New System.Drawing.Point(208, 78)
        Me.btnRemoveItem.Name = "btnRemoveItem"
        Me.btnRemoveItem.Size = New System.Drawing.Size(84, 23)
        Me.btnRemoveItem.Text = "Remove Item"
        '
        'frmCustServAdmin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 376)
        Me.Controls.Add(Me.gridTypes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCustServAdmin"
        Me.Text = "frmCustServAdmin"
        Me.PopupControlContainer1.ResumeLayout(False)
        Me.PopupControlContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridTypes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewTypes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PopupControlContainer1 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNewType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents comboNewKind As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnAddType As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboItemType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtNewItem As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnAddItem As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PopupControlContainer2 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboRemoveType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnRemoveType As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboRemoveItem As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnRemoveItem As DevExpress.XtraEditors.SimpleButton
End Class
