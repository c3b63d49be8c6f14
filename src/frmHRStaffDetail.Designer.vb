Partial Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    '''<summary>
    '''Required designer variable.
    '''</summary>
    Friend WithEvents tabStaffDetail As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabPageInfo As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtERelationship As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEPostcode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEContact As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEAddress4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEAddress3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEAddress2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEAddress1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBradfordNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtSurname As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtForename As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtTitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtMobilePhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtHomePhone As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPostcode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtAddress4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtAddress3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtAddress2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAddress1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picStaff As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents tabpageJobRole As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents schedStaffHours As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents tabpageTrainingAndDevelopment As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabpageSicknessAndHolidays As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SplitContainerControl3 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents LabelControl35 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl34 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl33 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl32 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridStaffAttendance As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridviewStaffAttendance As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents schedStaffAttendance As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents tabpageClockIn As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblEndDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEndTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl36 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents schedStoreStaffHours As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents schedStoreStaffAttendance As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents txtEMail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl40 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl42 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl44 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents timeStartFriday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents timeStartThursday As DevExpress.XtraEditors.TimeEdit
#End Region

End Class
