' Builds the customer service form through the designer's InitializeComponent and releases its
' designer components on dispose. It also holds the form-level state that its other members share:
' filter operators, search flags, filter strings and lookup lists.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports System.Data.OleDb

Partial Public Class frmCustServ
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are disposed only on an explicit Dispose call, not during
        ' finalization, while the base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region
    Public blnAdmin As Boolean = False
    Dim blnDateClick As Boolean = False
    Dim arrayUserDepts As New ArrayList
    Dim myGivenOp As String = "="
    Dim myPriorityOp As String = "="
    Dim myStatusOp As String = "<>"

    Public DoNotIncludeSQLStr As String = ""
    Dim filterschanged As Boolean = False
    Dim myExec As New OleDb.OleDbCommand
    Dim blnMaintLoad As Boolean = False
    Dim blnDisplay As Boolean = True
    Dim arrayComboFilter As New ArrayList
    Dim arrCust As New ArrayList
    Dim arrStaff As New ArrayList
    Dim arrStaffTo As New ArrayList
    ''' <summary>
    ''' A document store form is created along with each instance of this form.
    ''' </summary>
    Dim frmDoc As New frmDocumentStore
    Dim bInfoSearch As Boolean = False
    Dim bJobNoSearch As Boolean = False
    Dim bLegacySearch As Boolean = False
    Public sFilterString As String = ""
#End Region

    Dim arrStatus As New ArrayList
    Dim arrPriority As New ArrayList


End Class
