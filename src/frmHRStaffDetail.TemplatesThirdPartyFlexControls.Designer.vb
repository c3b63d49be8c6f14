Partial Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents LabelControl38 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents comboTemplates As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PanelControl13 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnApplyTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dateWeek As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl39 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlWeek As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblCurrWeek As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl14 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl15 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl16 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl50 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents memoNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents pnl3rdParty As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnTypeChange As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl51 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl54 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl55 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents time3rdEnd As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents date3rdEnd As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl53 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl52 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents time3rdStart As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents date3rdStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents bttnSave3rdParty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlBttnView As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bttnHourView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txt3rdName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents radio3rdDay As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chk3rdPayed As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents schedStoreAttend As DevExpress.XtraScheduler.SchedulerStorage

    Friend WithEvents XtraTabControl2 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabPageJobDetail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabPageSchedule As DevExpress.XtraTab.XtraTabPage
    Private WithEvents myReader As AxGrFingerXLib.AxGrFingerXCtrl
    Friend WithEvents pnlFlex As DevExpress.XtraEditors.PanelControl
    Friend WithEvents timeFlexStartThursday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexStartMonday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexStartTuesday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexStartSaturday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexStartSunday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexStartWednesday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexStartFriday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelControl56 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents timeFlexFinThursday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexFinMonday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexFinTuesday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexFinSaturday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexFinSunday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeFlexFinWednesday As DevExpress.XtraEditors.TimeEdit
End Class
