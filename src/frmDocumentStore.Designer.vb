<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentStore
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
        Me.gridDocs = New DevExpress.XtraGrid.GridControl
        Me.gridviewDocs = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnSearchCust = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gridDocs
        '
        Me.gridDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridDocs.MainView = Me.gridviewDocs
        Me.gridDocs.Name = "gridDocs"
        '
        'gridviewDocs
        '
        Me.gridviewDocs.Name = "gridviewDocs"
        Me.gridviewDocs.OptionsBehavior.Editable = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.btnSearchCust)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(600, 32)
        '
        'btnSearchCust
        '
        Me.btnSearchCust.Location = New System.Drawing.Point(4, 4)
        Me.btnSearchCust.Name = "btnSearchCust"
        Me.btnSearchCust.Size = New System.Drawing.Size(160, 23)
        Me.btnSearchCust.Text = "Document Search"
        '
        'frmDocumentStore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 300)
        Me.Controls.Add(Me.gridDocs)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDocumentStore"
        Me.Text = "frmDocumentStore"
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridDocs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewDocs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnSearchCust As DevExpress.XtraEditors.SimpleButton
End Class
