' Declares the per-form state of the staff detail form (a command object, flags, data tables and
' lists) and builds the form through InitializeComponent. On disposal it releases the designer's
' components before the base form cleans up.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.GroupControl
Imports System.Web.Mail
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.DirectX.Direct3D
Imports Microsoft.DirectX
Imports System.Collections
Imports SHDocVw
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Partial Public Class frmHRStaffDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Private myExec As New OleDbCommand
    Private blnLoading As Boolean = True
    Private myStaffAttendanceTable As New DataTable("Staff Detailed Attendance")
    Private blnTxtChanged As Boolean = False
    Private arrayLocation As New ArrayList
    Private arrayTrainingPlans As New ArrayList
    Private arrayTrainingCourses As New ArrayList

    Private myOutletTable As New DataTable("Outlets")
    Private blnOutletsChanged As Boolean = False
    Private arrayStaffID As New ArrayList

    Private myPrintTable As New DataTable("Prints")

    ''' <summary>
    ''' Each form instance allocates a zero-filled byte array of 10000 elements.
    ''' </summary>
    Private arrTempSignIn As Array = Array.CreateInstance(GetType(Byte), 10000)
    Private arrDepts As New ArrayList
    Private myPhoneTable As New DataTable("Emergency Phone")
    Private blnEPhoneChanged As Boolean = False
    Private blnStartDateChanged As Boolean = False
    Private myUsedEntitle As Double = 0
    Private myPrevMonth As String = ""
    Dim tableCalendar As New DataTable("Calendar")
    Dim mySelectedWeek As Integer = 0

    ''' <summary>
    ''' Field initializers run before this body, so every table and list exists before the controls
    ''' are created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose, not from a finalizer, and only when
        ' a container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case.
        MyBase.Dispose(disposing)
    End Sub
End Class
