Imports System.Data.SqlClient
Imports DevExpress.XtraScheduler
Imports System.Math
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid
Imports CrystalDecisions.CrystalReports.Engine
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler.iCalendar.Native

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl8 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GaugeControl7 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents gaugeCancelled As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge
    ''' <summary>
    ''' The radio group's selected value is read as an Object. Compare it with the value type set
    ''' for its items.
    ''' </summary>
    Friend WithEvents radioSummary As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl10 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GaugeControl9 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents gaugeActioned As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl9 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GaugeControl8 As DevExpress.XtraGauges.Win.GaugeControl
    Friend WithEvents gaugeMonitored As DevExpress.XtraGauges.Win.Gauges.Digital.DigitalGauge

    Public blnJobs As Boolean
    Public blnSched As Boolean
    Public blnManage As Boolean
    ''' <summary>
    ''' Both fields hold an frmBellerophon reference and are Nothing until assigned. Check for
    ''' Nothing before calling through either one.
    ''' </summary>
    Public myDad As frmBellerophon
    Public myMum As frmBellerophon
    ''' <summary>
    ''' The department id defaults to 0 until it is assigned. A query built from it before then uses
    ''' 0 as its value.
    ''' </summary>
    Public myDeptID As Long
    ''' <summary>
    ''' This flag starts False. It stays False until code sets it, so anything that checks it sees
    ''' False before then.
    ''' </summary>
    Private blnLoaded As Boolean
    Private mySQLString As String 'global variable for filter SQL statements for the jobs grid.  Set in functions but used in the 
    'iBloop loop for priority filters
    Private myDeptText As String
    ''' <summary>
    ''' This counter lives at form level rather than in a method. Its value carries over between
    ''' calls, so reset it before each loop that uses it.
    ''' </summary>
    Private iAloop As Integer
    Private blnMaintRec As Boolean 'bool for maint menu
    Private myType As Long     'global vars for the aded,updated sp to vars captured when a general or specific item has been changed
    Private mySubType As Long     'or dummy if that is the changee
    ''' <summary>
    ''' Like iAloop, this index keeps its value between calls. The comment on mySQLString ties this
    ''' loop to the priority filters.
    ''' </summary>
    Private iBloop As Integer
    ''' <summary>
    ''' The array stays Nothing until ReDim or assignment gives it a size. Reading Length before
    ''' then throws.
    ''' </summary>
    Private mySelection() As Integer

End Class
