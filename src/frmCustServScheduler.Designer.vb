<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustServScheduler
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
        Me.components = New System.ComponentModel.Container
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.gridJobs = New DevExpress.XtraGrid.GridControl
        Me.gridviewJobs = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.schedJobs = New DevExpress.XtraScheduler.SchedulerControl
        Me.schedStore = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridJobs)
        Me.SplitContainer1.Panel2.Controls.Add(Me.schedJobs)
        Me.SplitContainer1.Size = New System.Drawing.Size(815, 376)
        Me.SplitContainer1.SplitterDistance = 300
        '
        'gridJobs
        '
        Me.gridJobs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridJobs.MainView = Me.gridviewJobs
        Me.gridJobs.Name = "gridJobs"
        '
        'gridviewJobs
        '
        Me.gridviewJobs.Name = "gridviewJobs"
        Me.gridviewJobs.OptionsBehavior.Editable = False
        '
        'schedJobs
        '
        Me.schedJobs.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Week
        Me.schedJobs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.schedJobs.Name = "schedJobs"
        Me.schedJobs.Storage = Me.schedStore
        '
        'frmCustServScheduler
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 376)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCustServScheduler"
        Me.Text = "frmCustServScheduler"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gridJobs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewJobs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents schedJobs As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents schedStore As DevExpress.XtraScheduler.SchedulerStorage
End Class
