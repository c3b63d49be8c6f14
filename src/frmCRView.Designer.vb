<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCRView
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
        Me.crRPT = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SuspendLayout()
        '
        'crRPT
        '
        Me.crRPT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.crRPT.Location = New System.Drawing.Point(0, 0)
        Me.crRPT.Name = "crRPT"
        Me.crRPT.Size = New System.Drawing.Size(800, 600)
        Me.crRPT.TabIndex = 0
        '
        'frmCRView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.crRPT)
        Me.Name = "frmCRView"
        Me.Text = "Report"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents crRPT As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
