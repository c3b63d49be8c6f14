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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tabStaffDetail = New DevExpress.XtraTab.XtraTabControl
        Me.tabPageInfo = New DevExpress.XtraTab.XtraTabPage
        Me.tabpageJobRole = New DevExpress.XtraTab.XtraTabPage
        Me.tabpageTrainingAndDevelopment = New DevExpress.XtraTab.XtraTabPage
        Me.tabpageSicknessAndHolidays = New DevExpress.XtraTab.XtraTabPage
        Me.tabpageClockIn = New DevExpress.XtraTab.XtraTabPage
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.txtTitle = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.txtForename = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl
        Me.txtSurname = New DevExpress.XtraEditors.TextEdit
        Me.chkEnabled = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl
        Me.txtID = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl
        Me.txtStartDate = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl
        Me.lblBradfordNo = New DevExpress.XtraEditors.LabelControl
        Me.lblEndTitle = New DevExpress.XtraEditors.LabelControl
        Me.lblEndDate = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl37 = New DevExpress.XtraEditors.LabelControl
        Me.bttnOpenPic = New DevExpress.XtraEditors.SimpleButton
        Me.picStaff = New DevExpress.XtraEditors.PictureEdit
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.txtAddress1 = New DevExpress.XtraEditors.TextEdit
        Me.txtAddress2 = New DevExpress.XtraEditors.TextEdit
        Me.txtAddress3 = New DevExpress.XtraEditors.TextEdit
        Me.txtAddress4 = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl
        Me.txtPostcode = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl
        Me.txtHomePhone = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl
        Me.txtMobilePhone = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl40 = New DevExpress.XtraEditors.LabelControl
        Me.txtEMail = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl42 = New DevExpress.XtraEditors.LabelControl
        Me.txtDOB = New DevExpress.XtraEditors.TextEdit
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl44 = New DevExpress.XtraEditors.LabelControl
        Me.txtNINumber = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl46 = New DevExpress.XtraEditors.LabelControl
        Me.comboDeptGen = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkCanSell = New DevExpress.XtraEditors.CheckEdit
        Me.LabelControl50 = New DevExpress.XtraEditors.LabelControl
        Me.memoNotes = New DevExpress.XtraEditors.MemoEdit
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl
        Me.txtEContact = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl
        Me.txtERelationship = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl
        Me.txtEAddress1 = New DevExpress.XtraEditors.TextEdit
        Me.txtEAddress2 = New DevExpress.XtraEditors.TextEdit
        Me.txtEAddress3 = New DevExpress.XtraEditors.TextEdit
        Me.txtEAddress4 = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl
        Me.txtEPostcode = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl
        Me.gridEPhone = New DevExpress.XtraGrid.GridControl
        Me.gridviewEPhone = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.bttnAddPhone = New DevExpress.XtraEditors.SimpleButton
        Me.bttnRemovePhone = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl
        Me.bttnApplyGeneral = New DevExpress.XtraEditors.SimpleButton
        Me.XtraTabControl2 = New DevExpress.XtraTab.XtraTabControl
        Me.tabPageJobDetail = New DevExpress.XtraTab.XtraTabPage
        Me.tabPageSchedule = New DevExpress.XtraTab.XtraTabPage
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl
        Me.txtJobTitle = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl
        Me.lblRole = New DevExpress.XtraEditors.LabelControl
        Me.lblStartTitle = New DevExpress.XtraEditors.LabelControl
        Me.lblStartTitleDate = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl
        Me.comboDivision = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl
        Me.comboDepartment = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl36 = New DevExpress.XtraEditors.LabelControl
        Me.comboLine = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl
        Me.txtSalary = New DevExpress.XtraEditors.TextEdit
        Me.lblRate = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl30 = New DevExpress.XtraEditors.LabelControl
        Me.txtOverHours = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl
        Me.txtLeave = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl54 = New DevExpress.XtraEditors.LabelControl
        Me.radiogroupTime = New DevExpress.XtraEditors.RadioGroup
        Me.radiogroupEmpType = New DevExpress.XtraEditors.RadioGroup
        Me.radiogroupRate = New DevExpress.XtraEditors.RadioGroup
        Me.chkFlex = New DevExpress.XtraEditors.CheckEdit
        Me.pnlReqFlex = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl57 = New DevExpress.XtraEditors.LabelControl
        Me.txtReqHours = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl58 = New DevExpress.XtraEditors.LabelControl
        Me.chkRoleCanSell = New DevExpress.XtraEditors.CheckEdit
        Me.pnlSalesOutlets = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl49 = New DevExpress.XtraEditors.LabelControl
        Me.gridSalesOutlets = New DevExpress.XtraGrid.GridControl
        Me.gridviewSalesOutlets = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.comboOutlet = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkCodeReq = New DevExpress.XtraEditors.CheckEdit
        Me.bttnOutletAdd = New DevExpress.XtraEditors.SimpleButton
        Me.bttnOutletRemove = New DevExpress.XtraEditors.SimpleButton
        Me.bttnOutletDefault = New DevExpress.XtraEditors.SimpleButton
        Me.bttnSaveJobRole = New DevExpress.XtraEditors.SimpleButton
        Me.XtraScrollableControl5 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.pnlWeek = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl
        Me.comboWeek = New DevExpress.XtraEditors.ComboBoxEdit
        Me.panelcontrol = New DevExpress.XtraEditors.PanelControl
        Me.bttnAddWeek = New DevExpress.XtraEditors.SimpleButton
        Me.bttnRemoveWeek = New DevExpress.XtraEditors.SimpleButton
        Me.lblCurrWeek = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl38 = New DevExpress.XtraEditors.LabelControl
        Me.dateWeek = New DevExpress.XtraEditors.DateEdit
        Me.bttnHourView = New DevExpress.XtraEditors.SimpleButton
        Me.pnlTemplateHour = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl39 = New DevExpress.XtraEditors.LabelControl
        Me.comboTemplates = New DevExpress.XtraEditors.ComboBoxEdit
        Me.pnlApply = New DevExpress.XtraEditors.PanelControl
        Me.bttnApplyTemplate = New DevExpress.XtraEditors.SimpleButton
        Me.pnlStaffHour = New DevExpress.XtraEditors.PanelControl
        Me.pnlTimes = New DevExpress.XtraEditors.PanelControl
        Me.pnlFlex = New DevExpress.XtraEditors.PanelControl
        Me.pnlView = New DevExpress.XtraEditors.PanelControl
        Me.schedStaffHours = New DevExpress.XtraScheduler.SchedulerControl
        Me.tabTandD = New DevExpress.XtraTab.XtraTabControl
        Me.tabPageQualifications = New DevExpress.XtraTab.XtraTabPage
        Me.tabpageTraining = New DevExpress.XtraTab.XtraTabPage
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl
        Me.groupEducation = New DevExpress.XtraEditors.GroupControl
        Me.scrollEducation = New DevExpress.XtraEditors.XtraScrollableControl
        Me.SplitContainerControl4 = New DevExpress.XtraEditors.SplitContainerControl
        Me.groupProfessional = New DevExpress.XtraEditors.GroupControl
        Me.scrollProfessional = New DevExpress.XtraEditors.XtraScrollableControl
        Me.groupVocational = New DevExpress.XtraEditors.GroupControl
        Me.scrollVocational = New DevExpress.XtraEditors.XtraScrollableControl
        Me.gridviewEduInfo = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.SplitContainerControl6 = New DevExpress.XtraEditors.SplitContainerControl
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl
        Me.bttnTypeChange = New DevExpress.XtraEditors.SimpleButton
        Me.pnlBttnView = New DevExpress.XtraEditors.PanelControl
        Me.bttnView = New DevExpress.XtraEditors.SimpleButton
        Me.bttnAdd = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl7 = New DevExpress.XtraEditors.PanelControl
        Me.pnlCourses = New DevExpress.XtraEditors.PanelControl
        Me.gridCourses = New DevExpress.XtraGrid.GridControl
        Me.gridviewCourses = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.pnlPlans = New DevExpress.XtraEditors.PanelControl
        Me.gridPlans = New DevExpress.XtraGrid.GridControl
        Me.gridviewPlans = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.pnl3rdParty = New DevExpress.XtraEditors.PanelControl
        Me.XtraScrollableControl6 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.LabelControl51 = New DevExpress.XtraEditors.LabelControl
        Me.txt3rdName = New DevExpress.XtraEditors.TextEdit
        Me.LabelControl52 = New DevExpress.XtraEditors.LabelControl
        Me.date3rdStart = New DevExpress.XtraEditors.DateEdit
        Me.time3rdStart = New DevExpress.XtraEditors.TimeEdit
        Me.LabelControl53 = New DevExpress.XtraEditors.LabelControl
        Me.date3rdEnd = New DevExpress.XtraEditors.DateEdit
        Me.time3rdEnd = New DevExpress.XtraEditors.TimeEdit
        Me.radio3rdDay = New DevExpress.XtraEditors.RadioGroup
        Me.chk3rdPayed = New DevExpress.XtraEditors.CheckEdit
        Me.bttnSave3rdParty = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl8 = New DevExpress.XtraEditors.PanelControl
        Me.lblCourseTitle = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl31 = New DevExpress.XtraEditors.LabelControl
        Me.comboCurrLvl = New DevExpress.XtraEditors.ComboBoxEdit
        Me.bttnUpdateLevel = New DevExpress.XtraEditors.SimpleButton
        Me.bttnRemoveCourse = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl10 = New DevExpress.XtraEditors.PanelControl
        Me.gridTraining = New DevExpress.XtraGrid.GridControl
        Me.gridviewTraining = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.SplitContainerControl3 = New DevExpress.XtraEditors.SplitContainerControl
        Me.PanelControl15 = New DevExpress.XtraEditors.PanelControl
        Me.gridStaffAttendance = New DevExpress.XtraGrid.GridControl
        Me.gridviewStaffAttendance = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.PanelControl13 = New DevExpress.XtraEditors.PanelControl
        Me.PanelControl14 = New DevExpress.XtraEditors.PanelControl
        Me.bttnViewAdd = New DevExpress.XtraEditors.SimpleButton
        Me.bttnViewUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.bttnRemove = New DevExpress.XtraEditors.SimpleButton
        Me.scrollView = New DevExpress.XtraEditors.XtraScrollableControl
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotHol = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl32 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotIll = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl33 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotTrain = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl34 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotMatPat = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl35 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotUnauth = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl
        Me.lblTotalEntitle = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl
        Me.lblEntitleLeft = New DevExpress.XtraEditors.LabelControl
        Me.scrollEdit = New DevExpress.XtraEditors.XtraScrollableControl
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl
        Me.comboType = New DevExpress.XtraEditors.ComboBoxEdit
        Me.LabelControl41 = New DevExpress.XtraEditors.LabelControl
        Me.comboDateStart = New DevExpress.XtraEditors.DateEdit
        Me.LabelControl43 = New DevExpress.XtraEditors.LabelControl
        Me.comboDateEnd = New DevExpress.XtraEditors.DateEdit
        Me.radioDay = New DevExpress.XtraEditors.RadioGroup
        Me.LabelControl45 = New DevExpress.XtraEditors.LabelControl
        Me.txtEditNotes = New DevExpress.XtraEditors.TextEdit
        Me.chkDoctorsNote = New DevExpress.XtraEditors.CheckEdit
        Me.chkPayed = New DevExpress.XtraEditors.CheckEdit
        Me.bttnEditSave = New DevExpress.XtraEditors.SimpleButton
        Me.bttnEditCancel = New DevExpress.XtraEditors.SimpleButton
        Me.schedStaffAttendance = New DevExpress.XtraScheduler.SchedulerControl
        Me.PanelControl16 = New DevExpress.XtraEditors.PanelControl
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl
        Me.SplitContainerControl7 = New DevExpress.XtraEditors.SplitContainerControl
        Me.gridPrint = New DevExpress.XtraGrid.GridControl
        Me.gridviewPrint = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.XtraScrollableControl4 = New DevExpress.XtraEditors.XtraScrollableControl
        Me.picPrint = New DevExpress.XtraEditors.PictureEdit
        Me.bttnInsert = New DevExpress.XtraEditors.SimpleButton
        Me.bttnCancelPrint = New DevExpress.XtraEditors.SimpleButton
        Me.bttnBarcode = New DevExpress.XtraEditors.SimpleButton
        Me.myReader = New AxGrFingerXLib.AxGrFingerXCtrl
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection2 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection3 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.schedStoreStaffHours = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.schedStoreStaffAttendance = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.schedStoreAttend = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.LabelControl47 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl48 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl59 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl60 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl56 = New DevExpress.XtraEditors.LabelControl
        Me.LabelControl55 = New DevExpress.XtraEditors.LabelControl
        Me.chkMonday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartMonday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartMonday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinMonday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinMonday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartMonday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinMonday = New DevExpress.XtraEditors.TimeEdit
        Me.chkTuesday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartTuesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartTuesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinTuesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinTuesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartTuesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinTuesday = New DevExpress.XtraEditors.TimeEdit
        Me.chkWednesday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartWednesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartWednesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinWednesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinWednesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartWednesday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinWednesday = New DevExpress.XtraEditors.TimeEdit
        Me.chkThursday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartThursday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartThursday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinThursday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinThursday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartThursday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinThursday = New DevExpress.XtraEditors.TimeEdit
        Me.chkFriday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartFriday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartFriday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinFriday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinFriday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartFriday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinFriday = New DevExpress.XtraEditors.TimeEdit
        Me.chkSaturday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartSaturday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartSaturday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinSaturday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinSaturday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartSaturday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinSaturday = New DevExpress.XtraEditors.TimeEdit
        Me.chkSunday = New DevExpress.XtraEditors.CheckEdit
        Me.timeStartSunday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchStartSunday = New DevExpress.XtraEditors.TimeEdit
        Me.timeLunchFinSunday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFinSunday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexStartSunday = New DevExpress.XtraEditors.TimeEdit
        Me.timeFlexFinSunday = New DevExpress.XtraEditors.TimeEdit
        CType(Me.tabStaffDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtForename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStaff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHomePhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobilePhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDOB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNINumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboDeptGen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCanSell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.memoNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtERelationship.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEAddress3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEAddress4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPostcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridEPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewEPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJobTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboDivision.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboDepartment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSalary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOverHours.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLeave.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radiogroupTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radiogroupEmpType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radiogroupRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFlex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlReqFlex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReqHours.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRoleCanSell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlSalesOutlets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridSalesOutlets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewSalesOutlets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboOutlet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCodeReq.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelcontrol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateWeek.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTemplateHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlStaffHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTimes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFlex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schedStaffHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabTandD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupEducation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupProfessional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupVocational, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewEduInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBttnView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCourses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridCourses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewCourses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl3rdParty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt3rdName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.date3rdStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.time3rdStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.date3rdEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.time3rdEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radio3rdDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk3rdPayed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboCurrLvl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewTraining, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridStaffAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewStaffAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboDateStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comboDateEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radioDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoctorsNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPayed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schedStaffAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridviewPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myReader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schedStoreStaffHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schedStoreStaffAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schedStoreAttend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeStartSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchStartSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLunchFinSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFinSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexStartSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeFlexFinSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStaffDetail.SuspendLayout()
        Me.tabPageInfo.SuspendLayout()
        Me.tabpageJobRole.SuspendLayout()
        Me.tabpageTrainingAndDevelopment.SuspendLayout()
        Me.tabpageSicknessAndHolidays.SuspendLayout()
        Me.tabpageClockIn.SuspendLayout()
        Me.PanelControl2.SuspendLayout()
        Me.PanelControl1.SuspendLayout()
        Me.PanelControl3.SuspendLayout()
        Me.PanelControl4.SuspendLayout()
        Me.PanelControl5.SuspendLayout()
        Me.XtraTabControl2.SuspendLayout()
        Me.tabPageJobDetail.SuspendLayout()
        Me.tabPageSchedule.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.pnlReqFlex.SuspendLayout()
        Me.pnlSalesOutlets.SuspendLayout()
        Me.XtraScrollableControl5.SuspendLayout()
        Me.pnlWeek.SuspendLayout()
        Me.panelcontrol.SuspendLayout()
        Me.pnlTemplateHour.SuspendLayout()
        Me.pnlApply.SuspendLayout()
        Me.pnlStaffHour.SuspendLayout()
        Me.pnlTimes.SuspendLayout()
        Me.pnlFlex.SuspendLayout()
        Me.pnlView.SuspendLayout()
        Me.tabTandD.SuspendLayout()
        Me.tabPageQualifications.SuspendLayout()
        Me.tabpageTraining.SuspendLayout()
        Me.XtraScrollableControl2.SuspendLayout()
        Me.SplitContainerControl2.SuspendLayout()
        Me.groupEducation.SuspendLayout()
        Me.scrollEducation.SuspendLayout()
        Me.SplitContainerControl4.SuspendLayout()
        Me.groupProfessional.SuspendLayout()
        Me.scrollProfessional.SuspendLayout()
        Me.groupVocational.SuspendLayout()
        Me.scrollVocational.SuspendLayout()
        Me.SplitContainerControl6.SuspendLayout()
        Me.PanelControl6.SuspendLayout()
        Me.pnlBttnView.SuspendLayout()
        Me.PanelControl7.SuspendLayout()
        Me.pnlCourses.SuspendLayout()
        Me.pnlPlans.SuspendLayout()
        Me.pnl3rdParty.SuspendLayout()
        Me.XtraScrollableControl6.SuspendLayout()
        Me.PanelControl8.SuspendLayout()
        Me.PanelControl10.SuspendLayout()
        Me.SplitContainerControl3.SuspendLayout()
        Me.PanelControl15.SuspendLayout()
        Me.PanelControl13.SuspendLayout()
        Me.PanelControl14.SuspendLayout()
        Me.scrollView.SuspendLayout()
        Me.scrollEdit.SuspendLayout()
        Me.PanelControl16.SuspendLayout()
        Me.SplitContainerControl7.SuspendLayout()
        Me.XtraScrollableControl4.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabStaffDetail
        '
        Me.tabStaffDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabStaffDetail.Name = "tabStaffDetail"
        Me.tabStaffDetail.SelectedTabPage = Me.tabPageInfo
        Me.tabStaffDetail.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageInfo, Me.tabpageJobRole, Me.tabpageTrainingAndDevelopment, Me.tabpageSicknessAndHolidays, Me.tabpageClockIn})
        '
        'tabPageInfo
        '
        Me.tabPageInfo.Controls.Add(Me.PanelControl5)
        Me.tabPageInfo.Controls.Add(Me.PanelControl4)
        Me.tabPageInfo.Controls.Add(Me.PanelControl3)
        Me.tabPageInfo.Controls.Add(Me.PanelControl1)
        Me.tabPageInfo.Controls.Add(Me.PanelControl2)
        Me.tabPageInfo.Name = "tabPageInfo"
        Me.tabPageInfo.Text = "General"
        '
        'tabpageJobRole
        '
        Me.tabpageJobRole.Controls.Add(Me.XtraTabControl2)
        Me.tabpageJobRole.Name = "tabpageJobRole"
        Me.tabpageJobRole.Text = "Job Role"
        '
        'tabpageTrainingAndDevelopment
        '
        Me.tabpageTrainingAndDevelopment.Controls.Add(Me.tabTandD)
        Me.tabpageTrainingAndDevelopment.Name = "tabpageTrainingAndDevelopment"
        Me.tabpageTrainingAndDevelopment.Text = "Training And Development"
        '
        'tabpageSicknessAndHolidays
        '
        Me.tabpageSicknessAndHolidays.Controls.Add(Me.SplitContainerControl3)
        Me.tabpageSicknessAndHolidays.Name = "tabpageSicknessAndHolidays"
        Me.tabpageSicknessAndHolidays.Text = "Sickness And Holidays"
        '
        'tabpageClockIn
        '
        Me.tabpageClockIn.Controls.Add(Me.SplitContainerControl7)
        Me.tabpageClockIn.Name = "tabpageClockIn"
        Me.tabpageClockIn.Text = "Clock In"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.picStaff)
        Me.PanelControl2.Controls.Add(Me.bttnOpenPic)
        Me.PanelControl2.Controls.Add(Me.LabelControl37)
        Me.PanelControl2.Controls.Add(Me.lblEndDate)
        Me.PanelControl2.Controls.Add(Me.lblEndTitle)
        Me.PanelControl2.Controls.Add(Me.lblBradfordNo)
        Me.PanelControl2.Controls.Add(Me.LabelControl8)
        Me.PanelControl2.Controls.Add(Me.txtStartDate)
        Me.PanelControl2.Controls.Add(Me.LabelControl10)
        Me.PanelControl2.Controls.Add(Me.txtID)
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        Me.PanelControl2.Controls.Add(Me.chkEnabled)
        Me.PanelControl2.Controls.Add(Me.txtSurname)
        Me.PanelControl2.Controls.Add(Me.LabelControl5)
        Me.PanelControl2.Controls.Add(Me.txtForename)
        Me.PanelControl2.Controls.Add(Me.LabelControl2)
        Me.PanelControl2.Controls.Add(Me.txtTitle)
        Me.PanelControl2.Controls.Add(Me.LabelControl1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(100, 132)
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(10, 13)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl1.Text = "Title"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(100, 10)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(80, 20)
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(10, 39)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl2.Text = "Forename"
        '
        'txtForename
        '
        Me.txtForename.Location = New System.Drawing.Point(100, 36)
        Me.txtForename.Name = "txtForename"
        Me.txtForename.Size = New System.Drawing.Size(180, 20)
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(10, 65)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl5.Text = "Surname"
        '
        'txtSurname
        '
        Me.txtSurname.Location = New System.Drawing.Point(100, 62)
        Me.txtSurname.Name = "txtSurname"
        Me.txtSurname.Size = New System.Drawing.Size(180, 20)
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(100, 88)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(100, 19)
        Me.chkEnabled.Properties.Caption = "Enabled"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(310, 13)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl6.Text = "Staff ID"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(410, 10)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(120, 20)
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(310, 39)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl10.Text = "Start Date"
        '
        'txtStartDate
        '
        Me.txtStartDate.Location = New System.Drawing.Point(410, 36)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.Size = New System.Drawing.Size(120, 20)
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(310, 65)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl8.Text = "Bradford No."
        '
        'lblBradfordNo
        '
        Me.lblBradfordNo.Location = New System.Drawing.Point(410, 65)
        Me.lblBradfordNo.Name = "lblBradfordNo"
        Me.lblBradfordNo.Size = New System.Drawing.Size(80, 13)
        '
        'lblEndTitle
        '
        Me.lblEndTitle.Location = New System.Drawing.Point(310, 91)
        Me.lblEndTitle.Name = "lblEndTitle"
        Me.lblEndTitle.Size = New System.Drawing.Size(90, 13)
        Me.lblEndTitle.Text = "End Date"
        '
        'lblEndDate
        '
        Me.lblEndDate.Location = New System.Drawing.Point(410, 91)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(120, 13)
        '
        'LabelControl37
        '
        Me.LabelControl37.Location = New System.Drawing.Point(640, 80)
        Me.LabelControl37.Name = "LabelControl37"
        Me.LabelControl37.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl37.Text = "Photo"
        '
        'bttnOpenPic
        '
        Me.bttnOpenPic.Location = New System.Drawing.Point(640, 100)
        Me.bttnOpenPic.Name = "bttnOpenPic"
        Me.bttnOpenPic.Size = New System.Drawing.Size(110, 23)
        Me.bttnOpenPic.Text = "Change Photo"
        '
        'picStaff
        '
        Me.picStaff.Location = New System.Drawing.Point(760, 5)
        Me.picStaff.Name = "picStaff"
        Me.picStaff.Size = New System.Drawing.Size(120, 120)
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtDOB)
        Me.PanelControl1.Controls.Add(Me.LabelControl42)
        Me.PanelControl1.Controls.Add(Me.txtEMail)
        Me.PanelControl1.Controls.Add(Me.LabelControl40)
        Me.PanelControl1.Controls.Add(Me.txtMobilePhone)
        Me.PanelControl1.Controls.Add(Me.LabelControl11)
        Me.PanelControl1.Controls.Add(Me.txtHomePhone)
        Me.PanelControl1.Controls.Add(Me.LabelControl7)
        Me.PanelControl1.Controls.Add(Me.txtPostcode)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.txtAddress4)
        Me.PanelControl1.Controls.Add(Me.txtAddress3)
        Me.PanelControl1.Controls.Add(Me.txtAddress2)
        Me.PanelControl1.Controls.Add(Me.txtAddress1)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Location = New System.Drawing.Point(0, 132)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(445, 246)
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(10, 13)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl3.Text = "Address"
        '
        'txtAddress1
        '
        Me.txtAddress1.Location = New System.Drawing.Point(100, 10)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Size = New System.Drawing.Size(220, 20)
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(100, 34)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Size = New System.Drawing.Size(220, 20)
        '
        'txtAddress3
        '
        Me.txtAddress3.Location = New System.Drawing.Point(100, 58)
        Me.txtAddress3.Name = "txtAddress3"
        Me.txtAddress3.Size = New System.Drawing.Size(220, 20)
        '
        'txtAddress4
        '
        Me.txtAddress4.Location = New System.Drawing.Point(100, 82)
        Me.txtAddress4.Name = "txtAddress4"
        Me.txtAddress4.Size = New System.Drawing.Size(220, 20)
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(10, 109)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl4.Text = "Postcode"
        '
        'txtPostcode
        '
        Me.txtPostcode.Location = New System.Drawing.Point(100, 106)
        Me.txtPostcode.Name = "txtPostcode"
        Me.txtPostcode.Size = New System.Drawing.Size(100, 20)
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(10, 135)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl7.Text = "Home Phone"
        '
        'txtHomePhone
        '
        Me.txtHomePhone.Location = New System.Drawing.Point(100, 132)
        Me.txtHomePhone.Name = "txtHomePhone"
        Me.txtHomePhone.Size = New System.Drawing.Size(140, 20)
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(10, 161)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl11.Text = "Mobile"
        '
        'txtMobilePhone
        '
        Me.txtMobilePhone.Location = New System.Drawing.Point(100, 158)
        Me.txtMobilePhone.Name = "txtMobilePhone"
        Me.txtMobilePhone.Size = New System.Drawing.Size(140, 20)
        '
        'LabelControl40
        '
        Me.LabelControl40.Location = New System.Drawing.Point(10, 187)
        Me.LabelControl40.Name = "LabelControl40"
        Me.LabelControl40.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl40.Text = "E-Mail"
        '
        'txtEMail
        '
        Me.txtEMail.Location = New System.Drawing.Point(100, 184)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(220, 20)
        '
        'LabelControl42
        '
        Me.LabelControl42.Location = New System.Drawing.Point(10, 213)
        Me.LabelControl42.Name = "LabelControl42"
        Me.LabelControl42.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl42.Text = "Date Of Birth"
        '
        'txtDOB
        '
        Me.txtDOB.Location = New System.Drawing.Point(100, 210)
        Me.txtDOB.Name = "txtDOB"
        Me.txtDOB.Size = New System.Drawing.Size(100, 20)
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.memoNotes)
        Me.PanelControl3.Controls.Add(Me.LabelControl50)
        Me.PanelControl3.Controls.Add(Me.chkCanSell)
        Me.PanelControl3.Controls.Add(Me.comboDeptGen)
        Me.PanelControl3.Controls.Add(Me.LabelControl46)
        Me.PanelControl3.Controls.Add(Me.txtNINumber)
        Me.PanelControl3.Controls.Add(Me.LabelControl44)
        Me.PanelControl3.Location = New System.Drawing.Point(445, 132)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(447, 246)
        '
        'LabelControl44
        '
        Me.LabelControl44.Location = New System.Drawing.Point(10, 13)
        Me.LabelControl44.Name = "LabelControl44"
        Me.LabelControl44.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl44.Text = "NI Number"
        '
        'txtNINumber
        '
        Me.txtNINumber.Location = New System.Drawing.Point(110, 10)
        Me.txtNINumber.Name = "txtNINumber"
        Me.txtNINumber.Size = New System.Drawing.Size(140, 20)
        '
        'LabelControl46
        '
        Me.LabelControl46.Location = New System.Drawing.Point(10, 39)
        Me.LabelControl46.Name = "LabelControl46"
        Me.LabelControl46.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl46.Text = "Department"
        '
        'comboDeptGen
        '
        Me.comboDeptGen.Location = New System.Drawing.Point(110, 36)
        Me.comboDeptGen.Name = "comboDeptGen"
        Me.comboDeptGen.Size = New System.Drawing.Size(180, 20)
        '
        'chkCanSell
        '
        Me.chkCanSell.Location = New System.Drawing.Point(110, 62)
        Me.chkCanSell.Name = "chkCanSell"
        Me.chkCanSell.Size = New System.Drawing.Size(120, 19)
        Me.chkCanSell.Properties.Caption = "Can Sell"
        '
        'LabelControl50
        '
        Me.LabelControl50.Location = New System.Drawing.Point(10, 91)
        Me.LabelControl50.Name = "LabelControl50"
        Me.LabelControl50.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl50.Text = "Notes"
        '
        'memoNotes
        '
        Me.memoNotes.Location = New System.Drawing.Point(110, 88)
        Me.memoNotes.Name = "memoNotes"
        Me.memoNotes.Size = New System.Drawing.Size(320, 150)
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.bttnRemovePhone)
        Me.PanelControl4.Controls.Add(Me.bttnAddPhone)
        Me.PanelControl4.Controls.Add(Me.gridEPhone)
        Me.PanelControl4.Controls.Add(Me.LabelControl15)
        Me.PanelControl4.Controls.Add(Me.txtEPostcode)
        Me.PanelControl4.Controls.Add(Me.LabelControl14)
        Me.PanelControl4.Controls.Add(Me.txtEAddress4)
        Me.PanelControl4.Controls.Add(Me.txtEAddress3)
        Me.PanelControl4.Controls.Add(Me.txtEAddress2)
        Me.PanelControl4.Controls.Add(Me.txtEAddress1)
        Me.PanelControl4.Controls.Add(Me.LabelControl13)
        Me.PanelControl4.Controls.Add(Me.txtERelationship)
        Me.PanelControl4.Controls.Add(Me.LabelControl12)
        Me.PanelControl4.Controls.Add(Me.txtEContact)
        Me.PanelControl4.Controls.Add(Me.LabelControl9)
        Me.PanelControl4.Location = New System.Drawing.Point(0, 378)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(892, 196)
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(10, 13)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl9.Text = "Emergency Contact"
        '
        'txtEContact
        '
        Me.txtEContact.Location = New System.Drawing.Point(130, 10)
        Me.txtEContact.Name = "txtEContact"
        Me.txtEContact.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(10, 39)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl12.Text = "Relationship"
        '
        'txtERelationship
        '
        Me.txtERelationship.Location = New System.Drawing.Point(130, 36)
        Me.txtERelationship.Name = "txtERelationship"
        Me.txtERelationship.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(10, 65)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl13.Text = "Address"
        '
        'txtEAddress1
        '
        Me.txtEAddress1.Location = New System.Drawing.Point(130, 62)
        Me.txtEAddress1.Name = "txtEAddress1"
        Me.txtEAddress1.Size = New System.Drawing.Size(200, 20)
        '
        'txtEAddress2
        '
        Me.txtEAddress2.Location = New System.Drawing.Point(130, 86)
        Me.txtEAddress2.Name = "txtEAddress2"
        Me.txtEAddress2.Size = New System.Drawing.Size(200, 20)
        '
        'txtEAddress3
        '
        Me.txtEAddress3.Location = New System.Drawing.Point(130, 110)
        Me.txtEAddress3.Name = "txtEAddress3"
        Me.txtEAddress3.Size = New System.Drawing.Size(200, 20)
        '
        'txtEAddress4
        '
        Me.txtEAddress4.Location = New System.Drawing.Point(130, 134)
        Me.txtEAddress4.Name = "txtEAddress4"
        Me.txtEAddress4.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(10, 163)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl14.Text = "Postcode"
        '
        'txtEPostcode
        '
        Me.txtEPostcode.Location = New System.Drawing.Point(130, 160)
        Me.txtEPostcode.Name = "txtEPostcode"
        Me.txtEPostcode.Size = New System.Drawing.Size(100, 20)
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(360, 13)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl15.Text = "Phone Numbers"
        '
        'gridEPhone
        '
        Me.gridEPhone.Location = New System.Drawing.Point(360, 30)
        Me.gridEPhone.MainView = Me.gridviewEPhone
        Me.gridEPhone.Name = "gridEPhone"
        Me.gridEPhone.Size = New System.Drawing.Size(360, 155)
        Me.gridEPhone.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewEPhone})
        '
        'gridviewEPhone
        '
        Me.gridviewEPhone.Name = "gridviewEPhone"
        Me.gridviewEPhone.GridControl = Me.gridEPhone
        '
        'bttnAddPhone
        '
        Me.bttnAddPhone.Location = New System.Drawing.Point(730, 30)
        Me.bttnAddPhone.Name = "bttnAddPhone"
        Me.bttnAddPhone.Size = New System.Drawing.Size(90, 23)
        Me.bttnAddPhone.Text = "Add"
        '
        'bttnRemovePhone
        '
        Me.bttnRemovePhone.Location = New System.Drawing.Point(730, 58)
        Me.bttnRemovePhone.Name = "bttnRemovePhone"
        Me.bttnRemovePhone.Size = New System.Drawing.Size(90, 23)
        Me.bttnRemovePhone.Text = "Remove"
        '
        'PanelControl5
        '
        Me.PanelControl5.Controls.Add(Me.bttnApplyGeneral)
        Me.PanelControl5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(100, 34)
        '
        'bttnApplyGeneral
        '
        Me.bttnApplyGeneral.Location = New System.Drawing.Point(780, 5)
        Me.bttnApplyGeneral.Name = "bttnApplyGeneral"
        Me.bttnApplyGeneral.Size = New System.Drawing.Size(100, 23)
        Me.bttnApplyGeneral.Text = "Apply Changes"
        '
        'XtraTabControl2
        '
        Me.XtraTabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl2.Name = "XtraTabControl2"
        Me.XtraTabControl2.SelectedTabPage = Me.tabPageJobDetail
        Me.XtraTabControl2.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageJobDetail, Me.tabPageSchedule})
        '
        'tabPageJobDetail
        '
        Me.tabPageJobDetail.Controls.Add(Me.XtraScrollableControl1)
        Me.tabPageJobDetail.Name = "tabPageJobDetail"
        Me.tabPageJobDetail.Text = "Job Detail"
        '
        'tabPageSchedule
        '
        Me.tabPageSchedule.Controls.Add(Me.XtraScrollableControl5)
        Me.tabPageSchedule.Name = "tabPageSchedule"
        Me.tabPageSchedule.Text = "Working Hours"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.bttnSaveJobRole)
        Me.XtraScrollableControl1.Controls.Add(Me.pnlSalesOutlets)
        Me.XtraScrollableControl1.Controls.Add(Me.chkRoleCanSell)
        Me.XtraScrollableControl1.Controls.Add(Me.pnlReqFlex)
        Me.XtraScrollableControl1.Controls.Add(Me.chkFlex)
        Me.XtraScrollableControl1.Controls.Add(Me.radiogroupRate)
        Me.XtraScrollableControl1.Controls.Add(Me.radiogroupEmpType)
        Me.XtraScrollableControl1.Controls.Add(Me.radiogroupTime)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl54)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl21)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl22)
        Me.XtraScrollableControl1.Controls.Add(Me.txtLeave)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl27)
        Me.XtraScrollableControl1.Controls.Add(Me.txtOverHours)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl30)
        Me.XtraScrollableControl1.Controls.Add(Me.lblRate)
        Me.XtraScrollableControl1.Controls.Add(Me.txtSalary)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl24)
        Me.XtraScrollableControl1.Controls.Add(Me.comboLine)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl36)
        Me.XtraScrollableControl1.Controls.Add(Me.comboDepartment)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl25)
        Me.XtraScrollableControl1.Controls.Add(Me.comboDivision)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl18)
        Me.XtraScrollableControl1.Controls.Add(Me.lblStartTitleDate)
        Me.XtraScrollableControl1.Controls.Add(Me.lblStartTitle)
        Me.XtraScrollableControl1.Controls.Add(Me.lblRole)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl17)
        Me.XtraScrollableControl1.Controls.Add(Me.txtJobTitle)
        Me.XtraScrollableControl1.Controls.Add(Me.LabelControl16)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(10, 13)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl16.Text = "Job Title"
        '
        'txtJobTitle
        '
        Me.txtJobTitle.Location = New System.Drawing.Point(120, 10)
        Me.txtJobTitle.Name = "txtJobTitle"
        Me.txtJobTitle.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(10, 39)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl17.Text = "Role"
        '
        'lblRole
        '
        Me.lblRole.Location = New System.Drawing.Point(120, 39)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.Size = New System.Drawing.Size(200, 13)
        '
        'lblStartTitle
        '
        Me.lblStartTitle.Location = New System.Drawing.Point(10, 65)
        Me.lblStartTitle.Name = "lblStartTitle"
        Me.lblStartTitle.Size = New System.Drawing.Size(200, 13)
        '
        'lblStartTitleDate
        '
        Me.lblStartTitleDate.Location = New System.Drawing.Point(220, 65)
        Me.lblStartTitleDate.Name = "lblStartTitleDate"
        Me.lblStartTitleDate.Size = New System.Drawing.Size(100, 13)
        '
        'LabelControl18
        '
        Me.LabelControl18.Location = New System.Drawing.Point(10, 91)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl18.Text = "Division"
        '
        'comboDivision
        '
        Me.comboDivision.Location = New System.Drawing.Point(120, 88)
        Me.comboDivision.Name = "comboDivision"
        Me.comboDivision.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl25
        '
        Me.LabelControl25.Location = New System.Drawing.Point(10, 117)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl25.Text = "Department"
        '
        'comboDepartment
        '
        Me.comboDepartment.Location = New System.Drawing.Point(120, 114)
        Me.comboDepartment.Name = "comboDepartment"
        Me.comboDepartment.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl36
        '
        Me.LabelControl36.Location = New System.Drawing.Point(10, 143)
        Me.LabelControl36.Name = "LabelControl36"
        Me.LabelControl36.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl36.Text = "Line Manager"
        '
        'comboLine
        '
        Me.comboLine.Location = New System.Drawing.Point(120, 140)
        Me.comboLine.Name = "comboLine"
        Me.comboLine.Size = New System.Drawing.Size(200, 20)
        '
        'LabelControl24
        '
        Me.LabelControl24.Location = New System.Drawing.Point(10, 169)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl24.Text = "Salary"
        '
        'txtSalary
        '
        Me.txtSalary.Location = New System.Drawing.Point(120, 166)
        Me.txtSalary.Name = "txtSalary"
        Me.txtSalary.Size = New System.Drawing.Size(100, 20)
        '
        'lblRate
        '
        Me.lblRate.Location = New System.Drawing.Point(230, 169)
        Me.lblRate.Name = "lblRate"
        Me.lblRate.Size = New System.Drawing.Size(150, 13)
        '
        'LabelControl30
        '
        Me.LabelControl30.Location = New System.Drawing.Point(10, 195)
        Me.LabelControl30.Name = "LabelControl30"
        Me.LabelControl30.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl30.Text = "Overtime Hours"
        '
        'txtOverHours
        '
        Me.txtOverHours.Location = New System.Drawing.Point(120, 192)
        Me.txtOverHours.Name = "txtOverHours"
        Me.txtOverHours.Size = New System.Drawing.Size(100, 20)
        '
        'LabelControl27
        '
        Me.LabelControl27.Location = New System.Drawing.Point(10, 221)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl27.Text = "Leave Entitlement"
        '
        'txtLeave
        '
        Me.txtLeave.Location = New System.Drawing.Point(120, 218)
        Me.txtLeave.Name = "txtLeave"
        Me.txtLeave.Size = New System.Drawing.Size(100, 20)
        '
        'LabelControl22
        '
        Me.LabelControl22.Location = New System.Drawing.Point(530, 12)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl22.Text = "Hours"
        '
        'LabelControl21
        '
        Me.LabelControl21.Location = New System.Drawing.Point(530, 70)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl21.Text = "Employment"
        '
        'LabelControl54
        '
        Me.LabelControl54.Location = New System.Drawing.Point(530, 150)
        Me.LabelControl54.Name = "LabelControl54"
        Me.LabelControl54.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl54.Text = "Pay Rate"
        '
        'radiogroupTime
        '
        Me.radiogroupTime.Location = New System.Drawing.Point(360, 10)
        Me.radiogroupTime.Name = "radiogroupTime"
        Me.radiogroupTime.Size = New System.Drawing.Size(160, 52)
        Me.radiogroupTime.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Full Time"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Part Time")})
        '
        'radiogroupEmpType
        '
        Me.radiogroupEmpType.Location = New System.Drawing.Point(360, 68)
        Me.radiogroupEmpType.Name = "radiogroupEmpType"
        Me.radiogroupEmpType.Size = New System.Drawing.Size(160, 74)
        Me.radiogroupEmpType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Permanent"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Temporary"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Contract")})
        '
        'radiogroupRate
        '
        Me.radiogroupRate.Location = New System.Drawing.Point(360, 148)
        Me.radiogroupRate.Name = "radiogroupRate"
        Me.radiogroupRate.Size = New System.Drawing.Size(160, 74)
        Me.radiogroupRate.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Hourly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Monthly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Yearly")})
        '
        'chkFlex
        '
        Me.chkFlex.Location = New System.Drawing.Point(10, 246)
        Me.chkFlex.Name = "chkFlex"
        Me.chkFlex.Size = New System.Drawing.Size(120, 19)
        Me.chkFlex.Properties.Caption = "Flexi Time"
        '
        'pnlReqFlex
        '
        Me.pnlReqFlex.Controls.Add(Me.LabelControl58)
        Me.pnlReqFlex.Controls.Add(Me.txtReqHours)
        Me.pnlReqFlex.Controls.Add(Me.LabelControl57)
        Me.pnlReqFlex.Location = New System.Drawing.Point(10, 268)
        Me.pnlReqFlex.Name = "pnlReqFlex"
        Me.pnlReqFlex.Size = New System.Drawing.Size(330, 34)
        Me.pnlReqFlex.Visible = False
        '
        'LabelControl57
        '
        Me.LabelControl57.Location = New System.Drawing.Point(5, 11)
        Me.LabelControl57.Name = "LabelControl57"
        Me.LabelControl57.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl57.Text = "Required Hours"
        '
        'txtReqHours
        '
        Me.txtReqHours.Location = New System.Drawing.Point(110, 8)
        Me.txtReqHours.Name = "txtReqHours"
        Me.txtReqHours.Size = New System.Drawing.Size(80, 20)
        '
        'LabelControl58
        '
        Me.LabelControl58.Location = New System.Drawing.Point(200, 11)
        Me.LabelControl58.Name = "LabelControl58"
        Me.LabelControl58.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl58.Text = "per week"
        '
        'chkRoleCanSell
        '
        Me.chkRoleCanSell.Location = New System.Drawing.Point(10, 308)
        Me.chkRoleCanSell.Name = "chkRoleCanSell"
        Me.chkRoleCanSell.Size = New System.Drawing.Size(120, 19)
        Me.chkRoleCanSell.Properties.Caption = "Can Sell"
        '
        'pnlSalesOutlets
        '
        Me.pnlSalesOutlets.Controls.Add(Me.bttnOutletDefault)
        Me.pnlSalesOutlets.Controls.Add(Me.bttnOutletRemove)
        Me.pnlSalesOutlets.Controls.Add(Me.bttnOutletAdd)
        Me.pnlSalesOutlets.Controls.Add(Me.chkCodeReq)
        Me.pnlSalesOutlets.Controls.Add(Me.comboOutlet)
        Me.pnlSalesOutlets.Controls.Add(Me.gridSalesOutlets)
        Me.pnlSalesOutlets.Controls.Add(Me.LabelControl49)
        Me.pnlSalesOutlets.Location = New System.Drawing.Point(10, 330)
        Me.pnlSalesOutlets.Name = "pnlSalesOutlets"
        Me.pnlSalesOutlets.Size = New System.Drawing.Size(600, 200)
        '
        'LabelControl49
        '
        Me.LabelControl49.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl49.Name = "LabelControl49"
        Me.LabelControl49.Size = New System.Drawing.Size(100, 13)
        Me.LabelControl49.Text = "Sales Outlets"
        '
        'gridSalesOutlets
        '
        Me.gridSalesOutlets.Location = New System.Drawing.Point(5, 26)
        Me.gridSalesOutlets.MainView = Me.gridviewSalesOutlets
        Me.gridSalesOutlets.Name = "gridSalesOutlets"
        Me.gridSalesOutlets.Size = New System.Drawing.Size(400, 165)
        Me.gridSalesOutlets.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewSalesOutlets})
        '
        'gridviewSalesOutlets
        '
        Me.gridviewSalesOutlets.Name = "gridviewSalesOutlets"
        Me.gridviewSalesOutlets.GridControl = Me.gridSalesOutlets
        '
        'comboOutlet
        '
        Me.comboOutlet.Location = New System.Drawing.Point(415, 26)
        Me.comboOutlet.Name = "comboOutlet"
        Me.comboOutlet.Size = New System.Drawing.Size(170, 20)
        '
        'chkCodeReq
        '
        Me.chkCodeReq.Location = New System.Drawing.Point(415, 50)
        Me.chkCodeReq.Name = "chkCodeReq"
        Me.chkCodeReq.Size = New System.Drawing.Size(150, 19)
        Me.chkCodeReq.Properties.Caption = "Code Required"
        '
        'bttnOutletAdd
        '
        Me.bttnOutletAdd.Location = New System.Drawing.Point(415, 76)
        Me.bttnOutletAdd.Name = "bttnOutletAdd"
        Me.bttnOutletAdd.Size = New System.Drawing.Size(90, 23)
        Me.bttnOutletAdd.Text = "Add"
        '
        'bttnOutletRemove
        '
        Me.bttnOutletRemove.Location = New System.Drawing.Point(415, 104)
        Me.bttnOutletRemove.Name = "bttnOutletRemove"
        Me.bttnOutletRemove.Size = New System.Drawing.Size(90, 23)
        Me.bttnOutletRemove.Text = "Remove"
        '
        'bttnOutletDefault
        '
        Me.bttnOutletDefault.Location = New System.Drawing.Point(415, 132)
        Me.bttnOutletDefault.Name = "bttnOutletDefault"
        Me.bttnOutletDefault.Size = New System.Drawing.Size(90, 23)
        Me.bttnOutletDefault.Text = "Set Default"
        '
        'bttnSaveJobRole
        '
        Me.bttnSaveJobRole.Location = New System.Drawing.Point(620, 507)
        Me.bttnSaveJobRole.Name = "bttnSaveJobRole"
        Me.bttnSaveJobRole.Size = New System.Drawing.Size(100, 23)
        Me.bttnSaveJobRole.Text = "Apply Changes"
        '
        'XtraScrollableControl5
        '
        Me.XtraScrollableControl5.Controls.Add(Me.pnlView)
        Me.XtraScrollableControl5.Controls.Add(Me.pnlStaffHour)
        Me.XtraScrollableControl5.Controls.Add(Me.pnlWeek)
        Me.XtraScrollableControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl5.Name = "XtraScrollableControl5"
        '
        'pnlWeek
        '
        Me.pnlWeek.Controls.Add(Me.pnlApply)
        Me.pnlWeek.Controls.Add(Me.pnlTemplateHour)
        Me.pnlWeek.Controls.Add(Me.bttnHourView)
        Me.pnlWeek.Controls.Add(Me.dateWeek)
        Me.pnlWeek.Controls.Add(Me.LabelControl38)
        Me.pnlWeek.Controls.Add(Me.panelcontrol)
        Me.pnlWeek.Controls.Add(Me.comboWeek)
        Me.pnlWeek.Controls.Add(Me.LabelControl19)
        Me.pnlWeek.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlWeek.Name = "pnlWeek"
        Me.pnlWeek.Size = New System.Drawing.Size(100, 66)
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(10, 11)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl19.Text = "Week"
        '
        'comboWeek
        '
        Me.comboWeek.Location = New System.Drawing.Point(50, 8)
        Me.comboWeek.Name = "comboWeek"
        Me.comboWeek.Size = New System.Drawing.Size(60, 20)
        '
        'panelcontrol
        '
        Me.panelcontrol.Controls.Add(Me.lblCurrWeek)
        Me.panelcontrol.Controls.Add(Me.bttnRemoveWeek)
        Me.panelcontrol.Controls.Add(Me.bttnAddWeek)
        Me.panelcontrol.Location = New System.Drawing.Point(120, 2)
        Me.panelcontrol.Name = "panelcontrol"
        Me.panelcontrol.Size = New System.Drawing.Size(420, 30)
        '
        'bttnAddWeek
        '
        Me.bttnAddWeek.Location = New System.Drawing.Point(0, 4)
        Me.bttnAddWeek.Name = "bttnAddWeek"
        Me.bttnAddWeek.Size = New System.Drawing.Size(90, 23)
        Me.bttnAddWeek.Text = "Add Week"
        '
        'bttnRemoveWeek
        '
        Me.bttnRemoveWeek.Location = New System.Drawing.Point(95, 4)
        Me.bttnRemoveWeek.Name = "bttnRemoveWeek"
        Me.bttnRemoveWeek.Size = New System.Drawing.Size(90, 23)
        Me.bttnRemoveWeek.Text = "Remove Week"
        '
        'lblCurrWeek
        '
        Me.lblCurrWeek.Location = New System.Drawing.Point(195, 9)
        Me.lblCurrWeek.Name = "lblCurrWeek"
        Me.lblCurrWeek.Size = New System.Drawing.Size(150, 13)
        '
        'LabelControl38
        '
        Me.LabelControl38.Location = New System.Drawing.Point(550, 11)
        Me.LabelControl38.Name = "LabelControl38"
        Me.LabelControl38.Size = New System.Drawing.Size(85, 13)
        Me.LabelControl38.Text = "Week 1 Starts"
        '
        'dateWeek
        '
        Me.dateWeek.Location = New System.Drawing.Point(640, 8)
        Me.dateWeek.Name = "dateWeek"
        Me.dateWeek.Size = New System.Drawing.Size(100, 20)
        '
        'bttnHourView
        '
        Me.bttnHourView.Location = New System.Drawing.Point(750, 6)
        Me.bttnHourView.Name = "bttnHourView"
        Me.bttnHourView.Size = New System.Drawing.Size(130, 23)
        Me.bttnHourView.Text = "View Templates"
        '
        'pnlTemplateHour
        '
        Me.pnlTemplateHour.Controls.Add(Me.comboTemplates)
        Me.pnlTemplateHour.Controls.Add(Me.LabelControl39)
        Me.pnlTemplateHour.Location = New System.Drawing.Point(10, 34)
        Me.pnlTemplateHour.Name = "pnlTemplateHour"
        Me.pnlTemplateHour.Size = New System.Drawing.Size(400, 28)
        Me.pnlTemplateHour.Visible = False
        '
        'LabelControl39
        '
        Me.LabelControl39.Location = New System.Drawing.Point(5, 8)
        Me.LabelControl39.Name = "LabelControl39"
        Me.LabelControl39.Size = New System.Drawing.Size(60, 13)
        Me.LabelControl39.Text = "Template"
        '
        'comboTemplates
        '
        Me.comboTemplates.Location = New System.Drawing.Point(70, 5)
        Me.comboTemplates.Name = "comboTemplates"
        Me.comboTemplates.Size = New System.Drawing.Size(200, 20)
        '
        'pnlApply
        '
        Me.pnlApply.Controls.Add(Me.bttnApplyTemplate)
        Me.pnlApply.Location = New System.Drawing.Point(420, 34)
        Me.pnlApply.Name = "pnlApply"
        Me.pnlApply.Size = New System.Drawing.Size(150, 28)
        Me.pnlApply.Visible = False
        '
        'bttnApplyTemplate
        '
        Me.bttnApplyTemplate.Location = New System.Drawing.Point(0, 2)
        Me.bttnApplyTemplate.Name = "bttnApplyTemplate"
        Me.bttnApplyTemplate.Size = New System.Drawing.Size(140, 23)
        Me.bttnApplyTemplate.Text = "Apply Template"
        '
        'pnlStaffHour
        '
        Me.pnlStaffHour.Controls.Add(Me.pnlTimes)
        Me.pnlStaffHour.Controls.Add(Me.pnlFlex)
        Me.pnlStaffHour.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStaffHour.Name = "pnlStaffHour"
        Me.pnlStaffHour.Size = New System.Drawing.Size(100, 232)
        '
        'pnlTimes
        '
        Me.pnlTimes.Controls.Add(Me.timeFinSunday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinSunday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartSunday)
        Me.pnlTimes.Controls.Add(Me.timeStartSunday)
        Me.pnlTimes.Controls.Add(Me.chkSunday)
        Me.pnlTimes.Controls.Add(Me.timeFinSaturday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinSaturday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartSaturday)
        Me.pnlTimes.Controls.Add(Me.timeStartSaturday)
        Me.pnlTimes.Controls.Add(Me.chkSaturday)
        Me.pnlTimes.Controls.Add(Me.timeFinFriday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinFriday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartFriday)
        Me.pnlTimes.Controls.Add(Me.timeStartFriday)
        Me.pnlTimes.Controls.Add(Me.chkFriday)
        Me.pnlTimes.Controls.Add(Me.timeFinThursday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinThursday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartThursday)
        Me.pnlTimes.Controls.Add(Me.timeStartThursday)
        Me.pnlTimes.Controls.Add(Me.chkThursday)
        Me.pnlTimes.Controls.Add(Me.timeFinWednesday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinWednesday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartWednesday)
        Me.pnlTimes.Controls.Add(Me.timeStartWednesday)
        Me.pnlTimes.Controls.Add(Me.chkWednesday)
        Me.pnlTimes.Controls.Add(Me.timeFinTuesday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinTuesday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartTuesday)
        Me.pnlTimes.Controls.Add(Me.timeStartTuesday)
        Me.pnlTimes.Controls.Add(Me.chkTuesday)
        Me.pnlTimes.Controls.Add(Me.timeFinMonday)
        Me.pnlTimes.Controls.Add(Me.timeLunchFinMonday)
        Me.pnlTimes.Controls.Add(Me.timeLunchStartMonday)
        Me.pnlTimes.Controls.Add(Me.timeStartMonday)
        Me.pnlTimes.Controls.Add(Me.chkMonday)
        Me.pnlTimes.Controls.Add(Me.LabelControl60)
        Me.pnlTimes.Controls.Add(Me.LabelControl59)
        Me.pnlTimes.Controls.Add(Me.LabelControl48)
        Me.pnlTimes.Controls.Add(Me.LabelControl47)
        Me.pnlTimes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTimes.Name = "pnlTimes"
        '
        'pnlFlex
        '
        Me.pnlFlex.Controls.Add(Me.timeFlexFinSunday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartSunday)
        Me.pnlFlex.Controls.Add(Me.timeFlexFinSaturday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartSaturday)
        Me.pnlFlex.Controls.Add(Me.timeFlexFinFriday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartFriday)
        Me.pnlFlex.Controls.Add(Me.timeFlexFinThursday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartThursday)
        Me.pnlFlex.Controls.Add(Me.timeFlexFinWednesday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartWednesday)
        Me.pnlFlex.Controls.Add(Me.timeFlexFinTuesday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartTuesday)
        Me.pnlFlex.Controls.Add(Me.timeFlexFinMonday)
        Me.pnlFlex.Controls.Add(Me.timeFlexStartMonday)
        Me.pnlFlex.Controls.Add(Me.LabelControl55)
        Me.pnlFlex.Controls.Add(Me.LabelControl56)
        Me.pnlFlex.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFlex.Name = "pnlFlex"
        Me.pnlFlex.Size = New System.Drawing.Size(220, 100)
        Me.pnlFlex.Visible = False
        '
        'pnlView
        '
        Me.pnlView.Controls.Add(Me.schedStaffHours)
        Me.pnlView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlView.Name = "pnlView"
        '
        'schedStaffHours
        '
        Me.schedStaffHours.Dock = System.Windows.Forms.DockStyle.Fill
        Me.schedStaffHours.Name = "schedStaffHours"
        Me.schedStaffHours.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Week
        Me.schedStaffHours.Start = New Date(2007, 10, 1)
        Me.schedStaffHours.Storage = Me.schedStoreStaffHours
        '
        'tabTandD
        '
        Me.tabTandD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTandD.Name = "tabTandD"
        Me.tabTandD.SelectedTabPage = Me.tabPageQualifications
        Me.tabTandD.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageQualifications, Me.tabpageTraining})
        '
        'tabPageQualifications
        '
        Me.tabPageQualifications.Controls.Add(Me.XtraScrollableControl2)
        Me.tabPageQualifications.Name = "tabPageQualifications"
        Me.tabPageQualifications.Text = "Qualifications"
        '
        'tabpageTraining
        '
        Me.tabpageTraining.Controls.Add(Me.SplitContainerControl6)
        Me.tabpageTraining.Name = "tabpageTraining"
        Me.tabpageTraining.Text = "Training"
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Controls.Add(Me.SplitContainerControl2)
        Me.XtraScrollableControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.groupEducation)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.SplitContainerControl4)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.SplitterPosition = 230
        '
        'groupEducation
        '
        Me.groupEducation.Controls.Add(Me.scrollEducation)
        Me.groupEducation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupEducation.Name = "groupEducation"
        Me.groupEducation.Text = "Education"
        '
        'scrollEducation
        '
        Me.scrollEducation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrollEducation.Name = "scrollEducation"
        '
        'SplitContainerControl4
        '
        Me.SplitContainerControl4.Horizontal = False
        Me.SplitContainerControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl4.Name = "SplitContainerControl4"
        Me.SplitContainerControl4.Panel1.Controls.Add(Me.groupProfessional)
        Me.SplitContainerControl4.Panel1.Text = "Panel1"
        Me.SplitContainerControl4.Panel2.Controls.Add(Me.groupVocational)
        Me.SplitContainerControl4.Panel2.Text = "Panel2"
        Me.SplitContainerControl4.SplitterPosition = 150
        '
        'groupProfessional
        '
        Me.groupProfessional.Controls.Add(Me.scrollProfessional)
        Me.groupProfessional.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupProfessional.Name = "groupProfessional"
        Me.groupProfessional.Text = "Professional"
        '
        'scrollProfessional
        '
        Me.scrollProfessional.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrollProfessional.Name = "scrollProfessional"
        '
        'groupVocational
        '
        Me.groupVocational.Controls.Add(Me.scrollVocational)
        Me.groupVocational.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupVocational.Name = "groupVocational"
        Me.groupVocational.Text = "Vocational"
        '
        'scrollVocational
        '
        Me.scrollVocational.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrollVocational.Name = "scrollVocational"
        '
        'gridviewEduInfo
        '
        Me.gridviewEduInfo.Name = "gridviewEduInfo"
        '
        'SplitContainerControl6
        '
        Me.SplitContainerControl6.Horizontal = False
        Me.SplitContainerControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl6.Name = "SplitContainerControl6"
        Me.SplitContainerControl6.Panel1.Controls.Add(Me.PanelControl7)
        Me.SplitContainerControl6.Panel1.Controls.Add(Me.PanelControl6)
        Me.SplitContainerControl6.Panel1.Text = "Panel1"
        Me.SplitContainerControl6.Panel2.Controls.Add(Me.PanelControl10)
        Me.SplitContainerControl6.Panel2.Controls.Add(Me.PanelControl8)
        Me.SplitContainerControl6.Panel2.Text = "Panel2"
        Me.SplitContainerControl6.SplitterPosition = 280
        '
        'PanelControl6
        '
        Me.PanelControl6.Controls.Add(Me.pnlBttnView)
        Me.PanelControl6.Controls.Add(Me.bttnTypeChange)
        Me.PanelControl6.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl6.Name = "PanelControl6"
        Me.PanelControl6.Size = New System.Drawing.Size(100, 34)
        '
        'bttnTypeChange
        '
        Me.bttnTypeChange.Location = New System.Drawing.Point(10, 5)
        Me.bttnTypeChange.Name = "bttnTypeChange"
        Me.bttnTypeChange.Size = New System.Drawing.Size(170, 23)
        Me.bttnTypeChange.Text = "Add 3rd Party Training"
        '
        'pnlBttnView
        '
        Me.pnlBttnView.Controls.Add(Me.bttnAdd)
        Me.pnlBttnView.Controls.Add(Me.bttnView)
        Me.pnlBttnView.Location = New System.Drawing.Point(190, 0)
        Me.pnlBttnView.Name = "pnlBttnView"
        Me.pnlBttnView.Size = New System.Drawing.Size(300, 32)
        '
        'bttnView
        '
        Me.bttnView.Location = New System.Drawing.Point(0, 5)
        Me.bttnView.Name = "bttnView"
        Me.bttnView.Size = New System.Drawing.Size(120, 23)
        Me.bttnView.Text = "View Plans"
        '
        'bttnAdd
        '
        Me.bttnAdd.Location = New System.Drawing.Point(125, 5)
        Me.bttnAdd.Name = "bttnAdd"
        Me.bttnAdd.Size = New System.Drawing.Size(120, 23)
        Me.bttnAdd.Text = "Add Course"
        '
        'PanelControl7
        '
        Me.PanelControl7.Controls.Add(Me.pnlCourses)
        Me.PanelControl7.Controls.Add(Me.pnl3rdParty)
        Me.PanelControl7.Controls.Add(Me.pnlPlans)
        Me.PanelControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl7.Name = "PanelControl7"
        '
        'pnlCourses
        '
        Me.pnlCourses.Controls.Add(Me.gridCourses)
        Me.pnlCourses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCourses.Name = "pnlCourses"
        '
        'gridCourses
        '
        Me.gridCourses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridCourses.MainView = Me.gridviewCourses
        Me.gridCourses.Name = "gridCourses"
        Me.gridCourses.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewCourses})
        '
        'gridviewCourses
        '
        Me.gridviewCourses.Name = "gridviewCourses"
        Me.gridviewCourses.GridControl = Me.gridCourses
        '
        'pnlPlans
        '
        Me.pnlPlans.Controls.Add(Me.gridPlans)
        Me.pnlPlans.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPlans.Name = "pnlPlans"
        Me.pnlPlans.Size = New System.Drawing.Size(250, 100)
        Me.pnlPlans.Visible = False
        '
        'gridPlans
        '
        Me.gridPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridPlans.MainView = Me.gridviewPlans
        Me.gridPlans.Name = "gridPlans"
        Me.gridPlans.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewPlans})
        '
        'gridviewPlans
        '
        Me.gridviewPlans.Name = "gridviewPlans"
        Me.gridviewPlans.GridControl = Me.gridPlans
        '
        'pnl3rdParty
        '
        Me.pnl3rdParty.Controls.Add(Me.XtraScrollableControl6)
        Me.pnl3rdParty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl3rdParty.Name = "pnl3rdParty"
        Me.pnl3rdParty.Visible = False
        '
        'XtraScrollableControl6
        '
        Me.XtraScrollableControl6.Controls.Add(Me.bttnSave3rdParty)
        Me.XtraScrollableControl6.Controls.Add(Me.chk3rdPayed)
        Me.XtraScrollableControl6.Controls.Add(Me.radio3rdDay)
        Me.XtraScrollableControl6.Controls.Add(Me.time3rdEnd)
        Me.XtraScrollableControl6.Controls.Add(Me.date3rdEnd)
        Me.XtraScrollableControl6.Controls.Add(Me.LabelControl53)
        Me.XtraScrollableControl6.Controls.Add(Me.time3rdStart)
        Me.XtraScrollableControl6.Controls.Add(Me.date3rdStart)
        Me.XtraScrollableControl6.Controls.Add(Me.LabelControl52)
        Me.XtraScrollableControl6.Controls.Add(Me.txt3rdName)
        Me.XtraScrollableControl6.Controls.Add(Me.LabelControl51)
        Me.XtraScrollableControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl6.Name = "XtraScrollableControl6"
        '
        'LabelControl51
        '
        Me.LabelControl51.Location = New System.Drawing.Point(10, 13)
        Me.LabelControl51.Name = "LabelControl51"
        Me.LabelControl51.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl51.Text = "Course Name"
        '
        'txt3rdName
        '
        Me.txt3rdName.Location = New System.Drawing.Point(100, 10)
        Me.txt3rdName.Name = "txt3rdName"
        Me.txt3rdName.Size = New System.Drawing.Size(250, 20)
        '
        'LabelControl52
        '
        Me.LabelControl52.Location = New System.Drawing.Point(10, 39)
        Me.LabelControl52.Name = "LabelControl52"
        Me.LabelControl52.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl52.Text = "Start"
        '
        'date3rdStart
        '
        Me.date3rdStart.Location = New System.Drawing.Point(100, 36)
        Me.date3rdStart.Name = "date3rdStart"
        Me.date3rdStart.Size = New System.Drawing.Size(100, 20)
        '
        'time3rdStart
        '
        Me.time3rdStart.Location = New System.Drawing.Point(210, 36)
        Me.time3rdStart.Name = "time3rdStart"
        Me.time3rdStart.Size = New System.Drawing.Size(80, 20)
        '
        'LabelControl53
        '
        Me.LabelControl53.Location = New System.Drawing.Point(10, 65)
        Me.LabelControl53.Name = "LabelControl53"
        Me.LabelControl53.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl53.Text = "End"
        '
        'date3rdEnd
        '
        Me.date3rdEnd.Location = New System.Drawing.Point(100, 62)
        Me.date3rdEnd.Name = "date3rdEnd"
        Me.date3rdEnd.Size = New System.Drawing.Size(100, 20)
        '
        'time3rdEnd
        '
        Me.time3rdEnd.Location = New System.Drawing.Point(210, 62)
        Me.time3rdEnd.Name = "time3rdEnd"
        Me.time3rdEnd.Size = New System.Drawing.Size(80, 20)
        '
        'radio3rdDay
        '
        Me.radio3rdDay.Location = New System.Drawing.Point(300, 36)
        Me.radio3rdDay.Name = "radio3rdDay"
        Me.radio3rdDay.Size = New System.Drawing.Size(120, 50)
        Me.radio3rdDay.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Full Day"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Half Day")})
        '
        'chk3rdPayed
        '
        Me.chk3rdPayed.Location = New System.Drawing.Point(100, 88)
        Me.chk3rdPayed.Name = "chk3rdPayed"
        Me.chk3rdPayed.Size = New System.Drawing.Size(100, 19)
        Me.chk3rdPayed.Properties.Caption = "Paid"
        '
        'bttnSave3rdParty
        '
        Me.bttnSave3rdParty.Location = New System.Drawing.Point(100, 114)
        Me.bttnSave3rdParty.Name = "bttnSave3rdParty"
        Me.bttnSave3rdParty.Size = New System.Drawing.Size(90, 23)
        Me.bttnSave3rdParty.Text = "Save"
        '
        'PanelControl8
        '
        Me.PanelControl8.Controls.Add(Me.bttnRemoveCourse)
        Me.PanelControl8.Controls.Add(Me.bttnUpdateLevel)
        Me.PanelControl8.Controls.Add(Me.comboCurrLvl)
        Me.PanelControl8.Controls.Add(Me.LabelControl31)
        Me.PanelControl8.Controls.Add(Me.lblCourseTitle)
        Me.PanelControl8.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl8.Name = "PanelControl8"
        Me.PanelControl8.Size = New System.Drawing.Size(100, 34)
        '
        'lblCourseTitle
        '
        Me.lblCourseTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblCourseTitle.Name = "lblCourseTitle"
        Me.lblCourseTitle.Size = New System.Drawing.Size(150, 13)
        Me.lblCourseTitle.Text = "Current Training"
        '
        'LabelControl31
        '
        Me.LabelControl31.Location = New System.Drawing.Point(300, 10)
        Me.LabelControl31.Name = "LabelControl31"
        Me.LabelControl31.Size = New System.Drawing.Size(35, 13)
        Me.LabelControl31.Text = "Level"
        '
        'comboCurrLvl
        '
        Me.comboCurrLvl.Location = New System.Drawing.Point(340, 7)
        Me.comboCurrLvl.Name = "comboCurrLvl"
        Me.comboCurrLvl.Size = New System.Drawing.Size(150, 20)
        '
        'bttnUpdateLevel
        '
        Me.bttnUpdateLevel.Location = New System.Drawing.Point(500, 5)
        Me.bttnUpdateLevel.Name = "bttnUpdateLevel"
        Me.bttnUpdateLevel.Size = New System.Drawing.Size(100, 23)
        Me.bttnUpdateLevel.Text = "Update Level"
        '
        'bttnRemoveCourse
        '
        Me.bttnRemoveCourse.Location = New System.Drawing.Point(610, 5)
        Me.bttnRemoveCourse.Name = "bttnRemoveCourse"
        Me.bttnRemoveCourse.Size = New System.Drawing.Size(110, 23)
        Me.bttnRemoveCourse.Text = "Remove Course"
        '
        'PanelControl10
        '
        Me.PanelControl10.Controls.Add(Me.gridTraining)
        Me.PanelControl10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl10.Name = "PanelControl10"
        '
        'gridTraining
        '
        Me.gridTraining.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridTraining.MainView = Me.gridviewTraining
        Me.gridTraining.Name = "gridTraining"
        Me.gridTraining.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewTraining})
        '
        'gridviewTraining
        '
        Me.gridviewTraining.Name = "gridviewTraining"
        Me.gridviewTraining.GridControl = Me.gridTraining
        '
        'SplitContainerControl3
        '
        Me.SplitContainerControl3.Horizontal = False
        Me.SplitContainerControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl3.Name = "SplitContainerControl3"
        Me.SplitContainerControl3.Panel1.Controls.Add(Me.PanelControl15)
        Me.SplitContainerControl3.Panel1.Controls.Add(Me.PanelControl13)
        Me.SplitContainerControl3.Panel1.Text = "Panel1"
        Me.SplitContainerControl3.Panel2.Controls.Add(Me.schedStaffAttendance)
        Me.SplitContainerControl3.Panel2.Controls.Add(Me.PanelControl16)
        Me.SplitContainerControl3.Panel2.Text = "Panel2"
        Me.SplitContainerControl3.SplitterPosition = 260
        '
        'PanelControl15
        '
        Me.PanelControl15.Controls.Add(Me.gridStaffAttendance)
        Me.PanelControl15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl15.Name = "PanelControl15"
        '
        'gridStaffAttendance
        '
        Me.gridStaffAttendance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridStaffAttendance.MainView = Me.gridviewStaffAttendance
        Me.gridStaffAttendance.Name = "gridStaffAttendance"
        Me.gridStaffAttendance.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewStaffAttendance})
        '
        'gridviewStaffAttendance
        '
        Me.gridviewStaffAttendance.Name = "gridviewStaffAttendance"
        Me.gridviewStaffAttendance.GridControl = Me.gridStaffAttendance
        '
        'PanelControl13
        '
        Me.PanelControl13.Controls.Add(Me.scrollView)
        Me.PanelControl13.Controls.Add(Me.scrollEdit)
        Me.PanelControl13.Controls.Add(Me.PanelControl14)
        Me.PanelControl13.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelControl13.Name = "PanelControl13"
        Me.PanelControl13.Size = New System.Drawing.Size(340, 100)
        '
        'PanelControl14
        '
        Me.PanelControl14.Controls.Add(Me.bttnRemove)
        Me.PanelControl14.Controls.Add(Me.bttnViewUpdate)
        Me.PanelControl14.Controls.Add(Me.bttnViewAdd)
        Me.PanelControl14.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl14.Name = "PanelControl14"
        Me.PanelControl14.Size = New System.Drawing.Size(100, 34)
        '
        'bttnViewAdd
        '
        Me.bttnViewAdd.Location = New System.Drawing.Point(5, 5)
        Me.bttnViewAdd.Name = "bttnViewAdd"
        Me.bttnViewAdd.Size = New System.Drawing.Size(80, 23)
        Me.bttnViewAdd.Text = "Add"
        '
        'bttnViewUpdate
        '
        Me.bttnViewUpdate.Location = New System.Drawing.Point(90, 5)
        Me.bttnViewUpdate.Name = "bttnViewUpdate"
        Me.bttnViewUpdate.Size = New System.Drawing.Size(80, 23)
        Me.bttnViewUpdate.Text = "Update"
        '
        'bttnRemove
        '
        Me.bttnRemove.Location = New System.Drawing.Point(175, 5)
        Me.bttnRemove.Name = "bttnRemove"
        Me.bttnRemove.Size = New System.Drawing.Size(80, 23)
        Me.bttnRemove.Text = "Remove"
        '
        'scrollView
        '
        Me.scrollView.Controls.Add(Me.lblEntitleLeft)
        Me.scrollView.Controls.Add(Me.LabelControl29)
        Me.scrollView.Controls.Add(Me.lblTotalEntitle)
        Me.scrollView.Controls.Add(Me.LabelControl28)
        Me.scrollView.Controls.Add(Me.lblTotUnauth)
        Me.scrollView.Controls.Add(Me.LabelControl35)
        Me.scrollView.Controls.Add(Me.lblTotMatPat)
        Me.scrollView.Controls.Add(Me.LabelControl34)
        Me.scrollView.Controls.Add(Me.lblTotTrain)
        Me.scrollView.Controls.Add(Me.LabelControl33)
        Me.scrollView.Controls.Add(Me.lblTotIll)
        Me.scrollView.Controls.Add(Me.LabelControl32)
        Me.scrollView.Controls.Add(Me.lblTotHol)
        Me.scrollView.Controls.Add(Me.LabelControl26)
        Me.scrollView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrollView.Name = "scrollView"
        '
        'LabelControl26
        '
        Me.LabelControl26.Location = New System.Drawing.Point(10, 10)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl26.Text = "Holiday"
        '
        'lblTotHol
        '
        Me.lblTotHol.Location = New System.Drawing.Point(130, 10)
        Me.lblTotHol.Name = "lblTotHol"
        Me.lblTotHol.Size = New System.Drawing.Size(200, 13)
        '
        'LabelControl32
        '
        Me.LabelControl32.Location = New System.Drawing.Point(10, 30)
        Me.LabelControl32.Name = "LabelControl32"
        Me.LabelControl32.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl32.Text = "Illness"
        '
        'lblTotIll
        '
        Me.lblTotIll.Location = New System.Drawing.Point(130, 30)
        Me.lblTotIll.Name = "lblTotIll"
        Me.lblTotIll.Size = New System.Drawing.Size(200, 13)
        '
        'LabelControl33
        '
        Me.LabelControl33.Location = New System.Drawing.Point(10, 50)
        Me.LabelControl33.Name = "LabelControl33"
        Me.LabelControl33.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl33.Text = "Training"
        '
        'lblTotTrain
        '
        Me.lblTotTrain.Location = New System.Drawing.Point(130, 50)
        Me.lblTotTrain.Name = "lblTotTrain"
        Me.lblTotTrain.Size = New System.Drawing.Size(200, 13)
        '
        'LabelControl34
        '
        Me.LabelControl34.Location = New System.Drawing.Point(10, 70)
        Me.LabelControl34.Name = "LabelControl34"
        Me.LabelControl34.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl34.Text = "Maternity/Paternity"
        '
        'lblTotMatPat
        '
        Me.lblTotMatPat.Location = New System.Drawing.Point(130, 70)
        Me.lblTotMatPat.Name = "lblTotMatPat"
        Me.lblTotMatPat.Size = New System.Drawing.Size(200, 13)
        '
        'LabelControl35
        '
        Me.LabelControl35.Location = New System.Drawing.Point(10, 90)
        Me.LabelControl35.Name = "LabelControl35"
        Me.LabelControl35.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl35.Text = "Unauthorised"
        '
        'lblTotUnauth
        '
        Me.lblTotUnauth.Location = New System.Drawing.Point(130, 90)
        Me.lblTotUnauth.Name = "lblTotUnauth"
        Me.lblTotUnauth.Size = New System.Drawing.Size(200, 13)
        '
        'LabelControl28
        '
        Me.LabelControl28.Location = New System.Drawing.Point(10, 120)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl28.Text = "Total Entitlement"
        '
        'lblTotalEntitle
        '
        Me.lblTotalEntitle.Location = New System.Drawing.Point(130, 120)
        Me.lblTotalEntitle.Name = "lblTotalEntitle"
        Me.lblTotalEntitle.Size = New System.Drawing.Size(100, 13)
        '
        'LabelControl29
        '
        Me.LabelControl29.Location = New System.Drawing.Point(10, 140)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(110, 13)
        Me.LabelControl29.Text = "Entitlement Left"
        '
        'lblEntitleLeft
        '
        Me.lblEntitleLeft.Location = New System.Drawing.Point(130, 140)
        Me.lblEntitleLeft.Name = "lblEntitleLeft"
        Me.lblEntitleLeft.Size = New System.Drawing.Size(100, 13)
        '
        'scrollEdit
        '
        Me.scrollEdit.Controls.Add(Me.bttnEditCancel)
        Me.scrollEdit.Controls.Add(Me.bttnEditSave)
        Me.scrollEdit.Controls.Add(Me.chkPayed)
        Me.scrollEdit.Controls.Add(Me.chkDoctorsNote)
        Me.scrollEdit.Controls.Add(Me.txtEditNotes)
        Me.scrollEdit.Controls.Add(Me.LabelControl45)
        Me.scrollEdit.Controls.Add(Me.radioDay)
        Me.scrollEdit.Controls.Add(Me.comboDateEnd)
        Me.scrollEdit.Controls.Add(Me.LabelControl43)
        Me.scrollEdit.Controls.Add(Me.comboDateStart)
        Me.scrollEdit.Controls.Add(Me.LabelControl41)
        Me.scrollEdit.Controls.Add(Me.comboType)
        Me.scrollEdit.Controls.Add(Me.LabelControl23)
        Me.scrollEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scrollEdit.Name = "scrollEdit"
        Me.scrollEdit.Visible = False
        '
        'LabelControl23
        '
        Me.LabelControl23.Location = New System.Drawing.Point(10, 11)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl23.Text = "Type"
        '
        'comboType
        '
        Me.comboType.Location = New System.Drawing.Point(100, 8)
        Me.comboType.Name = "comboType"
        Me.comboType.Size = New System.Drawing.Size(180, 20)
        Me.comboType.Properties.Items.AddRange(New Object() {"Holiday", "Training", "Illness", "Maternity/Paternity", "Unauthorised"})
        '
        'LabelControl41
        '
        Me.LabelControl41.Location = New System.Drawing.Point(10, 37)
        Me.LabelControl41.Name = "LabelControl41"
        Me.LabelControl41.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl41.Text = "Start Date"
        '
        'comboDateStart
        '
        Me.comboDateStart.Location = New System.Drawing.Point(100, 34)
        Me.comboDateStart.Name = "comboDateStart"
        Me.comboDateStart.Size = New System.Drawing.Size(100, 20)
        '
        'LabelControl43
        '
        Me.LabelControl43.Location = New System.Drawing.Point(10, 63)
        Me.LabelControl43.Name = "LabelControl43"
        Me.LabelControl43.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl43.Text = "End Date"
        '
        'comboDateEnd
        '
        Me.comboDateEnd.Location = New System.Drawing.Point(100, 60)
        Me.comboDateEnd.Name = "comboDateEnd"
        Me.comboDateEnd.Size = New System.Drawing.Size(100, 20)
        '
        'radioDay
        '
        Me.radioDay.Location = New System.Drawing.Point(210, 34)
        Me.radioDay.Name = "radioDay"
        Me.radioDay.Size = New System.Drawing.Size(110, 50)
        Me.radioDay.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Full Day"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Half Day")})
        Me.radioDay.Visible = False
        '
        'LabelControl45
        '
        Me.LabelControl45.Location = New System.Drawing.Point(10, 89)
        Me.LabelControl45.Name = "LabelControl45"
        Me.LabelControl45.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl45.Text = "Notes"
        '
        'txtEditNotes
        '
        Me.txtEditNotes.Location = New System.Drawing.Point(100, 86)
        Me.txtEditNotes.Name = "txtEditNotes"
        Me.txtEditNotes.Size = New System.Drawing.Size(200, 20)
        '
        'chkDoctorsNote
        '
        Me.chkDoctorsNote.Location = New System.Drawing.Point(100, 112)
        Me.chkDoctorsNote.Name = "chkDoctorsNote"
        Me.chkDoctorsNote.Size = New System.Drawing.Size(150, 19)
        Me.chkDoctorsNote.Properties.Caption = "Doctor's Note"
        '
        'chkPayed
        '
        Me.chkPayed.Location = New System.Drawing.Point(100, 134)
        Me.chkPayed.Name = "chkPayed"
        Me.chkPayed.Size = New System.Drawing.Size(150, 19)
        Me.chkPayed.Properties.Caption = "Paid"
        '
        'bttnEditSave
        '
        Me.bttnEditSave.Location = New System.Drawing.Point(100, 160)
        Me.bttnEditSave.Name = "bttnEditSave"
        Me.bttnEditSave.Size = New System.Drawing.Size(80, 23)
        Me.bttnEditSave.Text = "Save"
        '
        'bttnEditCancel
        '
        Me.bttnEditCancel.Location = New System.Drawing.Point(190, 160)
        Me.bttnEditCancel.Name = "bttnEditCancel"
        Me.bttnEditCancel.Size = New System.Drawing.Size(80, 23)
        Me.bttnEditCancel.Text = "Cancel"
        '
        'schedStaffAttendance
        '
        Me.schedStaffAttendance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.schedStaffAttendance.Name = "schedStaffAttendance"
        Me.schedStaffAttendance.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Timeline
        Me.schedStaffAttendance.Storage = Me.schedStoreStaffAttendance
        '
        'PanelControl16
        '
        Me.PanelControl16.Controls.Add(Me.LabelControl20)
        Me.PanelControl16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl16.Name = "PanelControl16"
        Me.PanelControl16.Size = New System.Drawing.Size(100, 24)
        '
        'LabelControl20
        '
        Me.LabelControl20.Location = New System.Drawing.Point(5, 5)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(500, 13)
        Me.LabelControl20.Text = "Holiday, Training, Illness, Unauthorised, Maternity/Paternity"
        '
        'SplitContainerControl7
        '
        Me.SplitContainerControl7.Horizontal = True
        Me.SplitContainerControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl7.Name = "SplitContainerControl7"
        Me.SplitContainerControl7.Panel1.Controls.Add(Me.gridPrint)
        Me.SplitContainerControl7.Panel1.Text = "Panel1"
        Me.SplitContainerControl7.Panel2.Controls.Add(Me.XtraScrollableControl4)
        Me.SplitContainerControl7.Panel2.Text = "Panel2"
        Me.SplitContainerControl7.SplitterPosition = 300
        '
        'gridPrint
        '
        Me.gridPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridPrint.MainView = Me.gridviewPrint
        Me.gridPrint.Name = "gridPrint"
        Me.gridPrint.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridviewPrint})
        '
        'gridviewPrint
        '
        Me.gridviewPrint.Name = "gridviewPrint"
        Me.gridviewPrint.GridControl = Me.gridPrint
        '
        'XtraScrollableControl4
        '
        Me.XtraScrollableControl4.Controls.Add(Me.myReader)
        Me.XtraScrollableControl4.Controls.Add(Me.bttnBarcode)
        Me.XtraScrollableControl4.Controls.Add(Me.bttnCancelPrint)
        Me.XtraScrollableControl4.Controls.Add(Me.bttnInsert)
        Me.XtraScrollableControl4.Controls.Add(Me.picPrint)
        Me.XtraScrollableControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl4.Name = "XtraScrollableControl4"
        '
        'picPrint
        '
        Me.picPrint.Location = New System.Drawing.Point(10, 10)
        Me.picPrint.Name = "picPrint"
        Me.picPrint.Size = New System.Drawing.Size(200, 250)
        '
        'bttnInsert
        '
        Me.bttnInsert.Location = New System.Drawing.Point(220, 10)
        Me.bttnInsert.Name = "bttnInsert"
        Me.bttnInsert.Size = New System.Drawing.Size(190, 23)
        Me.bttnInsert.Text = "New Print"
        '
        'bttnCancelPrint
        '
        Me.bttnCancelPrint.Location = New System.Drawing.Point(220, 38)
        Me.bttnCancelPrint.Name = "bttnCancelPrint"
        Me.bttnCancelPrint.Size = New System.Drawing.Size(190, 23)
        Me.bttnCancelPrint.Text = "Cancel"
        Me.bttnCancelPrint.Visible = False
        '
        'bttnBarcode
        '
        Me.bttnBarcode.Location = New System.Drawing.Point(220, 80)
        Me.bttnBarcode.Name = "bttnBarcode"
        Me.bttnBarcode.Size = New System.Drawing.Size(190, 23)
        Me.bttnBarcode.Text = "Print Sign-In Card"
        '
        'myReader
        '
        Me.myReader.Location = New System.Drawing.Point(220, 120)
        Me.myReader.Name = "myReader"
        Me.myReader.Size = New System.Drawing.Size(32, 32)
        Me.myReader.Visible = False
        '
        'ImageCollection1
        '
        '
        'ImageCollection2
        '
        '
        'ImageCollection3
        '
        Me.ImageCollection3.ImageSize = New System.Drawing.Size(120, 150)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
        '
        'schedStoreStaffHours
        '
        '
        'schedStoreStaffAttendance
        '
        Me.schedStoreStaffAttendance.Appointments.CustomFieldMappings.Add(New DevExpress.XtraScheduler.AppointmentCustomFieldMapping("SYSID", "SYSID"))
        '
        'schedStoreAttend
        '
        '
        'LabelControl47
        '
        Me.LabelControl47.Location = New System.Drawing.Point(130, 8)
        Me.LabelControl47.Name = "LabelControl47"
        Me.LabelControl47.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl47.Text = "Start"
        '
        'LabelControl48
        '
        Me.LabelControl48.Location = New System.Drawing.Point(230, 8)
        Me.LabelControl48.Name = "LabelControl48"
        Me.LabelControl48.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl48.Text = "Lunch Start"
        '
        'LabelControl59
        '
        Me.LabelControl59.Location = New System.Drawing.Point(330, 8)
        Me.LabelControl59.Name = "LabelControl59"
        Me.LabelControl59.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl59.Text = "Lunch Finish"
        '
        'LabelControl60
        '
        Me.LabelControl60.Location = New System.Drawing.Point(430, 8)
        Me.LabelControl60.Name = "LabelControl60"
        Me.LabelControl60.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl60.Text = "Finish"
        '
        'LabelControl56
        '
        Me.LabelControl56.Location = New System.Drawing.Point(10, 8)
        Me.LabelControl56.Name = "LabelControl56"
        Me.LabelControl56.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl56.Text = "Flexi Start"
        '
        'LabelControl55
        '
        Me.LabelControl55.Location = New System.Drawing.Point(110, 8)
        Me.LabelControl55.Name = "LabelControl55"
        Me.LabelControl55.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl55.Text = "Flexi Finish"
        '
        'chkMonday
        '
        Me.chkMonday.Location = New System.Drawing.Point(10, 28)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(110, 19)
        Me.chkMonday.Properties.Caption = "Monday"
        '
        'timeStartMonday
        '
        Me.timeStartMonday.Location = New System.Drawing.Point(130, 28)
        Me.timeStartMonday.Name = "timeStartMonday"
        Me.timeStartMonday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartMonday
        '
        Me.timeLunchStartMonday.Location = New System.Drawing.Point(230, 28)
        Me.timeLunchStartMonday.Name = "timeLunchStartMonday"
        Me.timeLunchStartMonday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinMonday
        '
        Me.timeLunchFinMonday.Location = New System.Drawing.Point(330, 28)
        Me.timeLunchFinMonday.Name = "timeLunchFinMonday"
        Me.timeLunchFinMonday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinMonday
        '
        Me.timeFinMonday.Location = New System.Drawing.Point(430, 28)
        Me.timeFinMonday.Name = "timeFinMonday"
        Me.timeFinMonday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartMonday
        '
        Me.timeFlexStartMonday.Location = New System.Drawing.Point(10, 28)
        Me.timeFlexStartMonday.Name = "timeFlexStartMonday"
        Me.timeFlexStartMonday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinMonday
        '
        Me.timeFlexFinMonday.Location = New System.Drawing.Point(110, 28)
        Me.timeFlexFinMonday.Name = "timeFlexFinMonday"
        Me.timeFlexFinMonday.Size = New System.Drawing.Size(90, 20)
        '
        'chkTuesday
        '
        Me.chkTuesday.Location = New System.Drawing.Point(10, 56)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(110, 19)
        Me.chkTuesday.Properties.Caption = "Tuesday"
        '
        'timeStartTuesday
        '
        Me.timeStartTuesday.Location = New System.Drawing.Point(130, 56)
        Me.timeStartTuesday.Name = "timeStartTuesday"
        Me.timeStartTuesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartTuesday
        '
        Me.timeLunchStartTuesday.Location = New System.Drawing.Point(230, 56)
        Me.timeLunchStartTuesday.Name = "timeLunchStartTuesday"
        Me.timeLunchStartTuesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinTuesday
        '
        Me.timeLunchFinTuesday.Location = New System.Drawing.Point(330, 56)
        Me.timeLunchFinTuesday.Name = "timeLunchFinTuesday"
        Me.timeLunchFinTuesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinTuesday
        '
        Me.timeFinTuesday.Location = New System.Drawing.Point(430, 56)
        Me.timeFinTuesday.Name = "timeFinTuesday"
        Me.timeFinTuesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartTuesday
        '
        Me.timeFlexStartTuesday.Location = New System.Drawing.Point(10, 56)
        Me.timeFlexStartTuesday.Name = "timeFlexStartTuesday"
        Me.timeFlexStartTuesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinTuesday
        '
        Me.timeFlexFinTuesday.Location = New System.Drawing.Point(110, 56)
        Me.timeFlexFinTuesday.Name = "timeFlexFinTuesday"
        Me.timeFlexFinTuesday.Size = New System.Drawing.Size(90, 20)
        '
        'chkWednesday
        '
        Me.chkWednesday.Location = New System.Drawing.Point(10, 84)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(110, 19)
        Me.chkWednesday.Properties.Caption = "Wednesday"
        '
        'timeStartWednesday
        '
        Me.timeStartWednesday.Location = New System.Drawing.Point(130, 84)
        Me.timeStartWednesday.Name = "timeStartWednesday"
        Me.timeStartWednesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartWednesday
        '
        Me.timeLunchStartWednesday.Location = New System.Drawing.Point(230, 84)
        Me.timeLunchStartWednesday.Name = "timeLunchStartWednesday"
        Me.timeLunchStartWednesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinWednesday
        '
        Me.timeLunchFinWednesday.Location = New System.Drawing.Point(330, 84)
        Me.timeLunchFinWednesday.Name = "timeLunchFinWednesday"
        Me.timeLunchFinWednesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinWednesday
        '
        Me.timeFinWednesday.Location = New System.Drawing.Point(430, 84)
        Me.timeFinWednesday.Name = "timeFinWednesday"
        Me.timeFinWednesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartWednesday
        '
        Me.timeFlexStartWednesday.Location = New System.Drawing.Point(10, 84)
        Me.timeFlexStartWednesday.Name = "timeFlexStartWednesday"
        Me.timeFlexStartWednesday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinWednesday
        '
        Me.timeFlexFinWednesday.Location = New System.Drawing.Point(110, 84)
        Me.timeFlexFinWednesday.Name = "timeFlexFinWednesday"
        Me.timeFlexFinWednesday.Size = New System.Drawing.Size(90, 20)
        '
        'chkThursday
        '
        Me.chkThursday.Location = New System.Drawing.Point(10, 112)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(110, 19)
        Me.chkThursday.Properties.Caption = "Thursday"
        '
        'timeStartThursday
        '
        Me.timeStartThursday.Location = New System.Drawing.Point(130, 112)
        Me.timeStartThursday.Name = "timeStartThursday"
        Me.timeStartThursday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartThursday
        '
        Me.timeLunchStartThursday.Location = New System.Drawing.Point(230, 112)
        Me.timeLunchStartThursday.Name = "timeLunchStartThursday"
        Me.timeLunchStartThursday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinThursday
        '
        Me.timeLunchFinThursday.Location = New System.Drawing.Point(330, 112)
        Me.timeLunchFinThursday.Name = "timeLunchFinThursday"
        Me.timeLunchFinThursday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinThursday
        '
        Me.timeFinThursday.Location = New System.Drawing.Point(430, 112)
        Me.timeFinThursday.Name = "timeFinThursday"
        Me.timeFinThursday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartThursday
        '
        Me.timeFlexStartThursday.Location = New System.Drawing.Point(10, 112)
        Me.timeFlexStartThursday.Name = "timeFlexStartThursday"
        Me.timeFlexStartThursday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinThursday
        '
        Me.timeFlexFinThursday.Location = New System.Drawing.Point(110, 112)
        Me.timeFlexFinThursday.Name = "timeFlexFinThursday"
        Me.timeFlexFinThursday.Size = New System.Drawing.Size(90, 20)
        '
        'chkFriday
        '
        Me.chkFriday.Location = New System.Drawing.Point(10, 140)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(110, 19)
        Me.chkFriday.Properties.Caption = "Friday"
        '
        'timeStartFriday
        '
        Me.timeStartFriday.Location = New System.Drawing.Point(130, 140)
        Me.timeStartFriday.Name = "timeStartFriday"
        Me.timeStartFriday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartFriday
        '
        Me.timeLunchStartFriday.Location = New System.Drawing.Point(230, 140)
        Me.timeLunchStartFriday.Name = "timeLunchStartFriday"
        Me.timeLunchStartFriday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinFriday
        '
        Me.timeLunchFinFriday.Location = New System.Drawing.Point(330, 140)
        Me.timeLunchFinFriday.Name = "timeLunchFinFriday"
        Me.timeLunchFinFriday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinFriday
        '
        Me.timeFinFriday.Location = New System.Drawing.Point(430, 140)
        Me.timeFinFriday.Name = "timeFinFriday"
        Me.timeFinFriday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartFriday
        '
        Me.timeFlexStartFriday.Location = New System.Drawing.Point(10, 140)
        Me.timeFlexStartFriday.Name = "timeFlexStartFriday"
        Me.timeFlexStartFriday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinFriday
        '
        Me.timeFlexFinFriday.Location = New System.Drawing.Point(110, 140)
        Me.timeFlexFinFriday.Name = "timeFlexFinFriday"
        Me.timeFlexFinFriday.Size = New System.Drawing.Size(90, 20)
        '
        'chkSaturday
        '
        Me.chkSaturday.Location = New System.Drawing.Point(10, 168)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(110, 19)
        Me.chkSaturday.Properties.Caption = "Saturday"
        '
        'timeStartSaturday
        '
        Me.timeStartSaturday.Location = New System.Drawing.Point(130, 168)
        Me.timeStartSaturday.Name = "timeStartSaturday"
        Me.timeStartSaturday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartSaturday
        '
        Me.timeLunchStartSaturday.Location = New System.Drawing.Point(230, 168)
        Me.timeLunchStartSaturday.Name = "timeLunchStartSaturday"
        Me.timeLunchStartSaturday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinSaturday
        '
        Me.timeLunchFinSaturday.Location = New System.Drawing.Point(330, 168)
        Me.timeLunchFinSaturday.Name = "timeLunchFinSaturday"
        Me.timeLunchFinSaturday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinSaturday
        '
        Me.timeFinSaturday.Location = New System.Drawing.Point(430, 168)
        Me.timeFinSaturday.Name = "timeFinSaturday"
        Me.timeFinSaturday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartSaturday
        '
        Me.timeFlexStartSaturday.Location = New System.Drawing.Point(10, 168)
        Me.timeFlexStartSaturday.Name = "timeFlexStartSaturday"
        Me.timeFlexStartSaturday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinSaturday
        '
        Me.timeFlexFinSaturday.Location = New System.Drawing.Point(110, 168)
        Me.timeFlexFinSaturday.Name = "timeFlexFinSaturday"
        Me.timeFlexFinSaturday.Size = New System.Drawing.Size(90, 20)
        '
        'chkSunday
        '
        Me.chkSunday.Location = New System.Drawing.Point(10, 196)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(110, 19)
        Me.chkSunday.Properties.Caption = "Sunday"
        '
        'timeStartSunday
        '
        Me.timeStartSunday.Location = New System.Drawing.Point(130, 196)
        Me.timeStartSunday.Name = "timeStartSunday"
        Me.timeStartSunday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchStartSunday
        '
        Me.timeLunchStartSunday.Location = New System.Drawing.Point(230, 196)
        Me.timeLunchStartSunday.Name = "timeLunchStartSunday"
        Me.timeLunchStartSunday.Size = New System.Drawing.Size(90, 20)
        '
        'timeLunchFinSunday
        '
        Me.timeLunchFinSunday.Location = New System.Drawing.Point(330, 196)
        Me.timeLunchFinSunday.Name = "timeLunchFinSunday"
        Me.timeLunchFinSunday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFinSunday
        '
        Me.timeFinSunday.Location = New System.Drawing.Point(430, 196)
        Me.timeFinSunday.Name = "timeFinSunday"
        Me.timeFinSunday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexStartSunday
        '
        Me.timeFlexStartSunday.Location = New System.Drawing.Point(10, 196)
        Me.timeFlexStartSunday.Name = "timeFlexStartSunday"
        Me.timeFlexStartSunday.Size = New System.Drawing.Size(90, 20)
        '
        'timeFlexFinSunday
        '
        Me.timeFlexFinSunday.Location = New System.Drawing.Point(110, 196)
        Me.timeFlexFinSunday.Name = "timeFlexFinSunday"
        Me.timeFlexFinSunday.Size = New System.Drawing.Size(90, 20)
        '
        'frmHRStaffDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.tabStaffDetail)
        Me.Name = "frmHRStaffDetail"
        Me.Text = "Staff Detail"
        CType(Me.tabStaffDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtForename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStaff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHomePhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobilePhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDOB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNINumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboDeptGen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCanSell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.memoNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtERelationship.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEAddress3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEAddress4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPostcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridEPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewEPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJobTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboDivision.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboDepartment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSalary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOverHours.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLeave.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radiogroupTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radiogroupEmpType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radiogroupRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFlex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlReqFlex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReqHours.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRoleCanSell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlSalesOutlets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridSalesOutlets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewSalesOutlets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboOutlet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCodeReq.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlWeek, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelcontrol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateWeek.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTemplateHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlStaffHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTimes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFlex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schedStaffHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabTandD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupEducation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupProfessional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupVocational, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewEduInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBttnView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCourses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridCourses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewCourses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPlans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridPlans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewPlans, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl3rdParty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt3rdName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.date3rdStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.time3rdStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.date3rdEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.time3rdEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radio3rdDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk3rdPayed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboCurrLvl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridTraining, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewTraining, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridStaffAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewStaffAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboDateStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboDateEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radioDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoctorsNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schedStaffAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridviewPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myReader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schedStoreStaffHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schedStoreStaffAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schedStoreAttend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeStartSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchStartSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLunchFinSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFinSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexStartSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeFlexFinSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl4.ResumeLayout(False)
        Me.SplitContainerControl7.ResumeLayout(False)
        Me.PanelControl16.ResumeLayout(False)
        Me.scrollEdit.ResumeLayout(False)
        Me.scrollView.ResumeLayout(False)
        Me.PanelControl14.ResumeLayout(False)
        Me.PanelControl13.ResumeLayout(False)
        Me.PanelControl15.ResumeLayout(False)
        Me.SplitContainerControl3.ResumeLayout(False)
        Me.PanelControl10.ResumeLayout(False)
        Me.PanelControl8.ResumeLayout(False)
        Me.XtraScrollableControl6.ResumeLayout(False)
        Me.pnl3rdParty.ResumeLayout(False)
        Me.pnlPlans.ResumeLayout(False)
        Me.pnlCourses.ResumeLayout(False)
        Me.PanelControl7.ResumeLayout(False)
        Me.pnlBttnView.ResumeLayout(False)
        Me.PanelControl6.ResumeLayout(False)
        Me.SplitContainerControl6.ResumeLayout(False)
        Me.scrollVocational.ResumeLayout(False)
        Me.groupVocational.ResumeLayout(False)
        Me.scrollProfessional.ResumeLayout(False)
        Me.groupProfessional.ResumeLayout(False)
        Me.SplitContainerControl4.ResumeLayout(False)
        Me.scrollEducation.ResumeLayout(False)
        Me.groupEducation.ResumeLayout(False)
        Me.SplitContainerControl2.ResumeLayout(False)
        Me.XtraScrollableControl2.ResumeLayout(False)
        Me.tabpageTraining.ResumeLayout(False)
        Me.tabPageQualifications.ResumeLayout(False)
        Me.tabTandD.ResumeLayout(False)
        Me.pnlView.ResumeLayout(False)
        Me.pnlFlex.ResumeLayout(False)
        Me.pnlTimes.ResumeLayout(False)
        Me.pnlStaffHour.ResumeLayout(False)
        Me.pnlApply.ResumeLayout(False)
        Me.pnlTemplateHour.ResumeLayout(False)
        Me.panelcontrol.ResumeLayout(False)
        Me.pnlWeek.ResumeLayout(False)
        Me.XtraScrollableControl5.ResumeLayout(False)
        Me.pnlSalesOutlets.ResumeLayout(False)
        Me.pnlReqFlex.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.tabPageSchedule.ResumeLayout(False)
        Me.tabPageJobDetail.ResumeLayout(False)
        Me.XtraTabControl2.ResumeLayout(False)
        Me.PanelControl5.ResumeLayout(False)
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl2.ResumeLayout(False)
        Me.tabpageClockIn.ResumeLayout(False)
        Me.tabpageSicknessAndHolidays.ResumeLayout(False)
        Me.tabpageTrainingAndDevelopment.ResumeLayout(False)
        Me.tabpageJobRole.ResumeLayout(False)
        Me.tabPageInfo.ResumeLayout(False)
        Me.tabStaffDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
