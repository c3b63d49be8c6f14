Partial Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm



    Friend WithEvents bttnRemoveCourse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SplitContainerControl6 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents PanelControl6 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents XtraScrollableControl2 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents pnlPlans As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlCourses As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl8 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl7 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl10 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnUpdateLevel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents comboCurrLvl As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSalary As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents XtraScrollableControl4 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents SplitContainerControl7 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gridPrint As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewPrint As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents picPrint As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents bttnInsert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnCancelPrint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnBarcode As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ImageCollection2 As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageCollection3 As DevExpress.Utils.ImageCollection
    Friend WithEvents bttnRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblStartTitleDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStartTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents radiogroupRate As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents radiogroupEmpType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents radiogroupTime As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLeave As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkPayed As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gridEPhone As DevExpress.XtraGrid.GridControl
    Private WithEvents gridviewEPhone As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents radioDay As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents bttnAddPhone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnRemovePhone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtStartDate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTotalEntitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEntitleLeft As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtID As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl30 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bttnOpenPic As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl37 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboWeek As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents bttnRemoveWeek As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bttnAddWeek As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlTemplateHour As DevExpress.XtraEditors.PanelControl
End Class
