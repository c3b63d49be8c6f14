<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBellerophon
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
        Me.ribsMain = New DevExpress.XtraBars.Ribbon.RibbonControl
        Me.MyTopMenu1 = New GARTATEC.MyTopMenu
        Me.nbcMain = New DevExpress.XtraNavBar.NavBarControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ribsMain
        '
        Me.ribsMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ribsMain.Location = New System.Drawing.Point(0, 0)
        Me.ribsMain.Name = "ribsMain"
        Me.ribsMain.Size = New System.Drawing.Size(1000, 24)
        Me.ribsMain.TabIndex = 0
        '
        'MyTopMenu1
        '
        Me.MyTopMenu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MyTopMenu1.Location = New System.Drawing.Point(0, 24)
        Me.MyTopMenu1.Name = "MyTopMenu1"
        Me.MyTopMenu1.Size = New System.Drawing.Size(1000, 48)
        Me.MyTopMenu1.TabIndex = 1
        '
        'nbcMain
        '
        Me.nbcMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.nbcMain.Location = New System.Drawing.Point(0, 72)
        Me.nbcMain.Name = "nbcMain"
        Me.nbcMain.Size = New System.Drawing.Size(160, 628)
        Me.nbcMain.TabIndex = 2
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.FlowLayoutPanel1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl1.Location = New System.Drawing.Point(160, 72)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(840, 628)
        Me.PanelControl1.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(840, 628)
        Me.FlowLayoutPanel1.TabIndex = 0
        Me.FlowLayoutPanel1.Visible = False
        '
        'frmBellerophon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.nbcMain)
        Me.Controls.Add(Me.MyTopMenu1)
        Me.Controls.Add(Me.ribsMain)
        Me.Name = "frmBellerophon"
        Me.Text = "GARTATEC"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ribsMain As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents MyTopMenu1 As GARTATEC.MyTopMenu
    Friend WithEvents nbcMain As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
