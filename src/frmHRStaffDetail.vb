' Declares part of a DevExpress XtraForm: time, check and text editors, labels and panels, plus
' fields for staff, education and outlet data, a parent-form link and Win32 device-context
' functions.
Imports GARTATEC.modMain
Imports GARTATEC.DBAccess
Imports GARTATEC.DBStaff
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports System
Imports System.Data.OleDb
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraPrinting
Imports System.Drawing
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets event handlers elsewhere in the class attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents timeFlexFinFriday As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LabelControl57 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkFlex As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtReqHours As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl58 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents panelcontrol As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlView As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlApply As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlStaffHour As DevExpress.XtraEditors.PanelControl
    Friend WithEvents XtraScrollableControl5 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents XtraScrollableControl6 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents pnlTimes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtOverHours As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl59 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl60 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlReqFlex As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDOB As DevExpress.XtraEditors.TextEdit

    ''' <summary>
    ''' Public, so whichever form opens this one can assign it; it stays Nothing until then.
    ''' </summary>
    Public myDad As frmBellerophon
    Public myStaffID As String
    Private mySQLString, myExecString As String
    ''' <summary>
    ''' A Boolean field starts as False, so the form is not treated as new unless a caller sets
    ''' this.
    ''' </summary>
    Public blnNew As Boolean
    Private iAloop As Integer
    Private blnUpdateAttendance As Boolean
    Private blnStaffAttGridClick As Boolean
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized or assigned, and any code
    ''' reading it first must expect that.
    ''' </summary>
    Private arrEducation() As EducationInfo
    Private iBloop As Integer
    Private myStaffInfo As StaffGeneralInfo
    ''' <summary>
    ''' Also unsized and Nothing until it is filled.
    ''' </summary>
    Private arrOutlet() As RetailOutlet
    Private myStaffOutletID As Long
    Private myPrint As Image

    'Yearly rota

    'Holidays
    Public myMum As frmHRCalendar

    ''' <summary>
    ''' Returns a Win32 device-context handle for the given window, and each handle obtained here
    ''' must be returned through ReleaseDC.
    ''' </summary>
    Private Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hwnd As Integer, ByVal hdc As Integer) As Integer
End Class
