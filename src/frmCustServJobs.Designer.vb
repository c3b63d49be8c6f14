<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustServJobs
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.gridJobs = New DevExpress.XtraGrid.GridControl
        Me.gridviewJobs = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.TxtJobNumber = New DevExpress.XtraEditors.TextEdit
        Me.lblDate = New DevExpress.XtraEditors.LabelControl
        Me.lblTime = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.comboboxStatus = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.comboboxPriority = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.comboboxAssigned = New DevExpress.XtraEditors.ComboBoxEdit
        Me.radiogroupRequest = New DevExpress.XtraEditors.RadioGroup
        Me.comboboxRequest = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lookupNo = New DevExpress.XtraEditors.LookUpEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.dateEstComp = New DevExpress.XtraEditors.DateEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.txtLegacyNo = New DevExpress.XtraEditors.TextEdit
        Me.pnlCategories = New System.Windows.Forms.FlowLayoutPanel
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.memoNotes = New DevExpress.XtraEditors.MemoEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.memoexAdd = New DevExpress.XtraEditors.MemoExEdit
        Me.btnUndoLastProb = New DevExpress.XtraEditors.SimpleButton
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridJobs)
        Me.SplitContainer1.Panel2.Controls.Add(Me.XtraTabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(815, 376)
        Me.SplitContainer1.SplitterDistance = 150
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
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.AutoScroll = True
        Me.XtraTabPage1.Controls.Add(Me.LabelControl1)
        Me.XtraTabPage1.Controls.Add(Me.TxtJobNumber)
        Me.XtraTabPage1.Controls.Add(Me.lblDate)
        Me.XtraTabPage1.Controls.Add(Me.lblTime)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl2)
        Me.XtraTabPage1.Controls.Add(Me.comboboxStatus)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl3)
        Me.XtraTabPage1.Controls.Add(Me.comboboxPriority)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl4)
        Me.XtraTabPage1.Controls.Add(Me.comboboxAssigned)
        Me.XtraTabPage1.Controls.Add(Me.radiogroupRequest)
        Me.XtraTabPage1.Controls.Add(Me.comboboxRequest)
        Me.XtraTabPage1.Controls.Add(Me.lookupNo)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl5)
        Me.XtraTabPage1.Controls.Add(Me.dateEstComp)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl6)
        Me.XtraTabPage1.Controls.Add(Me.txtLegacyNo)
        Me.XtraTabPage1.Controls.Add(Me.pnlCategories)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl7)
        Me.XtraTabPage1.Controls.Add(Me.memoNotes)
        Me.XtraTabPage1.Controls.Add(Me.LabelControl8)
        Me.XtraTabPage1.Controls.Add(Me.memoexAdd)
        Me.XtraTabPage1.Controls.Add(Me.btnUndoLastProb)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Text = "Job Details"
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Text = "Documents"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(8, 10)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl1.Text = "Job No"
        '
        'TxtJobNumber
        '
        Me.TxtJobNumber.Location = New System.Drawing.Point(80, 8)
        Me.TxtJobNumber.Name = "TxtJobNumber"
        Me.TxtJobNumber.ReadOnly = True
        Me.TxtJobNumber.Size = New System.Drawing.Size(80, 20)
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(170, 10)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(80, 16)
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(255, 10)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(60, 16)
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(8, 36)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl2.Text = "Status"
        '
        'comboboxStatus
        '
        Me.comboboxStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxStatus.Location = New System.Drawing.Point(80, 34)
        Me.comboboxStatus.Name = "comboboxStatus"
        Me.comboboxStatus.Size = New System.Drawing.Size(140, 20)
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(8, 62)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl3.Text = "SLA"
        '
        'comboboxPriority
        '
        Me.comboboxPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxPriority.Location = New System.Drawing.Point(80, 60)
        Me.comboboxPriority.Name = "comboboxPriority"
        Me.comboboxPriority.Size = New System.Drawing.Size(140, 20)
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(8, 88)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(60, 16)
        Me.LabelControl4.Text = "Given To"
        '
        'comboboxAssigned
        '
        Me.comboboxAssigned.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxAssigned.Location = New System.Drawing.Point(80, 86)
        Me.comboboxAssigned.Name = "comboboxAssigned"
        Me.comboboxAssigned.Size = New System.Drawing.Size(140, 20)
        '
        'radiogroupRequest
        '
        Me.radiogroupRequest.Location = New System.Drawing.Point(8, 112)
        Me.radiogroupRequest.Name = "radiogroupRequest"
        Me.radiogroupRequest.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("Staff", "Staff"), New DevExpress.XtraEditors.Controls.RadioGroupItem("Customer", "Customer")})
        Me.radiogroupRequest.Size = New System.Drawing.Size(100, 50)
        '
        'comboboxRequest
        '
        Me.comboboxRequest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboboxRequest.Location = New System.Drawing.Point(110, 114)
        Me.comboboxRequest.Name = "comboboxRequest"
        Me.comboboxRequest.Size = New System.Drawing.Size(140, 20)
        '
        'lookupNo
        '
        Me.lookupNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lookupNo.Location = New System.Drawing.Point(110, 138)
        Me.lookupNo.Name = "lookupNo"
        Me.lookupNo.Size = New System.Drawing.Size(140, 20)
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(260, 36)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(70, 16)
        Me.LabelControl5.Text = "Est. Comp."
        '
        'dateEstComp
        '
        Me.dateEstComp.Location = New System.Drawing.Point(335, 34)
        Me.dateEstComp.Name = "dateEstComp"
        Me.dateEstComp.Size = New System.Drawing.Size(90, 20)
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(260, 62)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(70, 16)
        Me.LabelControl6.Text = "Legacy No"
        '
        'txtLegacyNo
        '
        Me.txtLegacyNo.Location = New System.Drawing.Point(335, 60)
        Me.txtLegacyNo.Name = "txtLegacyNo"
        Me.txtLegacyNo.Size = New System.Drawing.Size(90, 20)
        '
        'pnlCategories
        '
        Me.pnlCategories.AutoScroll = True
        Me.pnlCategories.Location = New System.Drawing.Point(260, 86)
        Me.pnlCategories.Name = "pnlCategories"
        Me.pnlCategories.Size = New System.Drawing.Size(200, 90)
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(470, 10)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(80, 16)
        Me.LabelControl7.Text = "Notes"
        '
        'memoNotes
        '
        Me.memoNotes.Location = New System.Drawing.Point(470, 28)
        Me.memoNotes.Name = "memoNotes"
        Me.memoNotes.ReadOnly = True
        Me.memoNotes.Size = New System.Drawing.Size(330, 70)
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(470, 102)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(120, 16)
        Me.LabelControl8.Text = "Problem / add a note"
        '
        'memoexAdd
        '
        Me.memoexAdd.Location = New System.Drawing.Point(470, 120)
        Me.memoexAdd.Name = "memoexAdd"
        Me.memoexAdd.Size = New System.Drawing.Size(330, 50)
        '
        'btnUndoLastProb
        '
        Me.btnUndoLastProb.Location = New System.Drawing.Point(680, 174)
        Me.btnUndoLastProb.Name = "btnUndoLastProb"
        Me.btnUndoLastProb.Size = New System.Drawing.Size(120, 23)
        Me.btnUndoLastProb.Text = "Undo Last Note"
        '
        'frmCustServJobs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 376)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCustServJobs"
        Me.Text = "frmCustServJobs"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gridJobs As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewJobs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtJobNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTime As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboboxStatus As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboboxPriority As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboboxAssigned As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents radiogroupRequest As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents comboboxRequest As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lookupNo As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dateEstComp As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLegacyNo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlCategories As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents memoNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents memoexAdd As DevExpress.XtraEditors.MemoExEdit
    Friend WithEvents btnUndoLastProb As DevExpress.XtraEditors.SimpleButton
End Class
