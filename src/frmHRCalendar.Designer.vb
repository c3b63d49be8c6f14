<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHRCalendar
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
        Me.tabStaff = New DevExpress.XtraTab.XtraTabControl
        Me.tabpageStaff = New DevExpress.XtraTab.XtraTabPage
        Me.gridStaff = New DevExpress.XtraGrid.GridControl
        Me.gridviewStaff = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.bttnNew = New DevExpress.XtraEditors.SimpleButton
        Me.bttnOpen = New DevExpress.XtraEditors.SimpleButton
        Me.bttnClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.tabStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStaff.SuspendLayout()
        Me.tabpageStaff.SuspendLayout()
        CType(Me.gridStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewStaff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabStaff
        '
        Me.tabStaff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabStaff.Location = New System.Drawing.Point(0, 34)
        Me.tabStaff.Name = "tabStaff"
        Me.tabStaff.SelectedTabPage = Me.tabpageStaff
        Me.tabStaff.Size = New System.Drawing.Size(900, 606)
        Me.tabStaff.TabIndex = 1
        Me.tabStaff.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabpageStaff})
        '
        'tabpageStaff
        '
        Me.tabpageStaff.Controls.Add(Me.gridStaff)
        Me.tabpageStaff.Name = "tabpageStaff"
        Me.tabpageStaff.Size = New System.Drawing.Size(891, 576)
        Me.tabpageStaff.Text = "Staff"
        '
        'gridStaff
        '
        Me.gridStaff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridStaff.Location = New System.Drawing.Point(0, 0)
        Me.gridStaff.MainView = Me.gridviewStaff
        Me.gridStaff.Name = "gridStaff"
        Me.gridStaff.Size = New System.Drawing.Size(891, 576)
        Me.gridStaff.TabIndex = 0
        Me.gridStaff.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewStaff})
        '
        'gridviewStaff
        '
        Me.gridviewStaff.GridControl = Me.gridStaff
        Me.gridviewStaff.Name = "gridviewStaff"
        Me.gridviewStaff.OptionsBehavior.Editable = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.bttnClose)
        Me.PanelControl1.Controls.Add(Me.bttnOpen)
        Me.PanelControl1.Controls.Add(Me.bttnNew)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(900, 34)
        Me.PanelControl1.TabIndex = 0
        '
        'bttnNew
        '
        Me.bttnNew.Location = New System.Drawing.Point(5, 5)
        Me.bttnNew.Name = "bttnNew"
        Me.bttnNew.Size = New System.Drawing.Size(110, 23)
        Me.bttnNew.TabIndex = 0
        Me.bttnNew.Text = "New Staff"
        '
        'bttnOpen
        '
        Me.bttnOpen.Location = New System.Drawing.Point(120, 5)
        Me.bttnOpen.Name = "bttnOpen"
        Me.bttnOpen.Size = New System.Drawing.Size(110, 23)
        Me.bttnOpen.TabIndex = 1
        Me.bttnOpen.Text = "Open Record"
        '
        'bttnClose
        '
        Me.bttnClose.Location = New System.Drawing.Point(235, 5)
        Me.bttnClose.Name = "bttnClose"
        Me.bttnClose.Size = New System.Drawing.Size(110, 23)
        Me.bttnClose.TabIndex = 2
        Me.bttnClose.Text = "Close Record"
        '
        'frmHRCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.tabStaff)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "frmHRCalendar"
        Me.Text = "HR Staff"
        CType(Me.tabStaff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStaff.ResumeLayout(False)
        Me.tabpageStaff.ResumeLayout(False)
        CType(Me.gridStaff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewStaff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabStaff As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabpageStaff As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gridStaff As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewStaff As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnOpen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnClose As DevExpress.XtraEditors.SimpleButton
End Class
