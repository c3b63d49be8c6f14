' Holds the designer-managed half of a DevExpress label-design form: the control fields, the
' constructor and the disposal logic, plus three fields for an image-view form, an owner reference
' and a resize flag. The constructor calls InitializeComponent, which creates the controls, so
' they are ready before any other code uses them. Dispose releases the designer's component
' container before the base form tears down its own handle and child controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDesignLabel
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' VB runs field initializers, such as the new frmImageView and the False resize flag, before
    ''' this body, so both are already set when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, not from the finalizer, so managed
        ' components are released only then; components stays Nothing when the designer registered
        ' none, and the check avoids a null call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both the disposing and finalizer paths, so the base form always gets to release
        ' its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields let Handles clauses attach automatically, and assigning a new control to a
    ''' field moves those handlers to it; Friend access exposes the controls to the rest of the
    ''' assembly.
    ''' </summary>
    Friend WithEvents splCLabel As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents scrolLabel As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents txtTitleBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents pnlLabel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlResize As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnBarCode As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chFields As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnSaveLabel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlBarCode As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnAddToBC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBarCodeText As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rdGrpBCAdd As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents txtBCFormula As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSaveBC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnClrBarCode As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtBCName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lbBarCodes As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents spCLabel As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents cbBarCode As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SplitContainerControl2 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents splCLists As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents btnAddLabel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cbLabels As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TextEdit3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chLBTables As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents TextEdit4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnAddTable As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelTable As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtLabName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chLBForms As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents TextEdit6 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnCreateLabel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUpdateLabel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteLabel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddLabToForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnResizeLab As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtLabelHeight As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit8 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit7 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLabelWidth As DevExpress.XtraEditors.TextEdit
    Friend WithEvents splCTableBtns As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents pnlLabelBtns As DevExpress.XtraEditors.PanelControl
    Friend WithEvents spCLBut1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents spCLBut2 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents chParameter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents spCParam As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' A class-level Dim is Private. A separate frmImageView is built for each instance of this
    ''' form at construction, whether or not it is ever shown.
    ''' </summary>
    Dim myPublicImageView As New frmImageView

    ''' <summary>
    ''' Nothing is assigned here, so it stays Nothing until outside code sets it.
    ''' </summary>
    Public myDAD As frmBellerophon
    ''' <summary>
    ''' Starts False for each new instance of the form.
    ''' </summary>
    Dim resizeKey As Boolean = False
End Class
