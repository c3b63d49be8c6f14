<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCusts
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
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.bttnRoles = New DevExpress.XtraEditors.SimpleButton
        Me.lblSYSID = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.gridCusts = New DevExpress.XtraGrid.GridControl
        Me.gridviewCusts = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.bttnRoles)
        Me.PanelControl1.Controls.Add(Me.lblSYSID)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(600, 36)
        Me.PanelControl1.TabIndex = 0
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(8, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Customer"
        '
        'lblSYSID
        '
        Me.lblSYSID.Location = New System.Drawing.Point(72, 11)
        Me.lblSYSID.Name = "lblSYSID"
        Me.lblSYSID.Size = New System.Drawing.Size(80, 16)
        Me.lblSYSID.TabIndex = 1
        Me.lblSYSID.Text = "0"
        '
        'bttnRoles
        '
        Me.bttnRoles.Location = New System.Drawing.Point(160, 6)
        Me.bttnRoles.Name = "bttnRoles"
        Me.bttnRoles.Size = New System.Drawing.Size(96, 24)
        Me.bttnRoles.TabIndex = 2
        Me.bttnRoles.Text = "Job Roles"
        '
        'gridCusts
        '
        Me.gridCusts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCusts.Location = New System.Drawing.Point(0, 36)
        Me.gridCusts.MainView = Me.gridviewCusts
        Me.gridCusts.Name = "gridCusts"
        Me.gridCusts.Size = New System.Drawing.Size(600, 364)
        Me.gridCusts.TabIndex = 1
        '
        'gridviewCusts
        '
        Me.gridviewCusts.GridControl = Me.gridCusts
        Me.gridviewCusts.Name = "gridviewCusts"
        Me.gridviewCusts.OptionsBehavior.Editable = False
        '
        'frmCusts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.gridCusts)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "frmCusts"
        Me.Text = "Customers"
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnRoles As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblSYSID As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridCusts As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewCusts As DevExpress.XtraGrid.Views.Grid.GridView
End Class
