' Declares the control fields of a DevExpress XtraForm and a few private state fields, and
' disposes its component container with the form. The constructor calls InitializeComponent, and
' the WithEvents control fields are Nothing until they are assigned. Callers can also set the two
' public frmBellerophon fields directly.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMachineProcessList
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing True) and only if it
        ' was created, so a finalizer pass never touches managed components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths, so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Friend gives any code in the
    ''' assembly access to them.
    ''' </summary>
    Friend WithEvents CountUnitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents testlbl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents RemChecked As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btremove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btchkedtobin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl7 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnExplodeOrders As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelMiss As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbremove As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDefWeeks As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' In DevExpress, a BarManager uses the four BarDockControls as the docking areas along the
    ''' form's edges. PopupMenu1 can show the BarButtonItems as bar items.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' These are public fields with no validation, and they stay Nothing unless a caller assigns
    ''' them.
    ''' </summary>
    Public myDad As frmBellerophon
    Public myMum As frmBellerophon
    ''' <summary>
    ''' Int16 limits this to -32768..32767. The initializer sets it to 0 before the constructor body
    ''' runs.
    ''' </summary>
    Private myMonth As Int16 = 0
    Private MyDate As Date
    Private GlobGroupName As String
    Private GlobGroupNumber As String
    Private globGroupdispType As String
    Private loadin As Boolean = False
    Private xx As Int16

    ''' <summary>
    ''' InitializeComponent must run before any control field is read, or those fields are still
    ''' Nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
