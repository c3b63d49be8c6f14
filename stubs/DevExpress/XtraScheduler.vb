' Stand-in for DevExpress.XtraScheduler: a SchedulerStorage keeps appointments; a SchedulerControl
' lists its storage's appointments that fall in the shown period (the week, month or timeline
' around Start) in a list view.
Imports System.ComponentModel

Namespace DevExpress.XtraScheduler

    ''' <summary>
    ''' Imitates the scheduler with a ListView rather than drawn calendar views: an
    ''' AppointmentCollection tells its SchedulerStorage of every insert, removal and clear, the
    ''' storage raises AppointmentsChanged, and a SchedulerControl bound through Storage refills its
    ''' list with the appointments overlapping the period that Start and ActiveViewType give,
    ''' keeping SelectedAppointments in step with the list's selection.
    ''' </summary>
    Public Enum SchedulerViewType
        Day
        Week
        Month
        WorkWeek
        Timeline
    End Enum

    Public Enum AppointmentType
        Normal
        Pattern
        Occurrence
        ChangedOccurrence
        DeletedOccurrence
    End Enum

    Public Class Appointment
        Public Property Type As AppointmentType
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Subject As String = ""
        Public Property Description As String = ""
        Public Property Location As String = ""
        Public Property LabelId As Integer
        Public Property StatusId As Integer
        Public Property AllDay As Boolean
        Public ReadOnly Property CustomFields As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public Sub New(ByVal myType As AppointmentType)
            Type = myType
        End Sub
    End Class

    Public Class AppointmentCollection
        Inherits System.Collections.ObjectModel.Collection(Of Appointment)
        Friend Storage As SchedulerStorage
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myItem As Appointment)
            MyBase.InsertItem(index, myItem)
            Storage.Changed()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Storage.Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Storage.Changed()
        End Sub
    End Class

    Public Class SchedulerStorage
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property Appointments As New AppointmentCollection
        Friend Event AppointmentsChanged As EventHandler

        Public Sub New()
            Appointments.Storage = Me
        End Sub
        Public Sub New(ByVal myContainer As IContainer)
            Me.New()
            myContainer.Add(Me)
        End Sub

        Public Function CreateAppointment(ByVal myType As AppointmentType) As Appointment
            Return New Appointment(myType)
        End Function

        Friend Sub Changed()
            RaiseEvent AppointmentsChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The appointments of the shown period, one line each (start, end, subject).</summary>
    Public Class SchedulerControl
        Inherits System.Windows.Forms.Panel
        Implements ISupportInitialize
        Private myStorage As SchedulerStorage
        Private myView As SchedulerViewType = SchedulerViewType.Week
        Private myStart As Date = Today
        Private WithEvents myList As New System.Windows.Forms.ListView

        Public Sub New()
            myList.Dock = System.Windows.Forms.DockStyle.Fill
            myList.View = System.Windows.Forms.View.Details
            myList.FullRowSelect = True
            myList.Columns.Add("Start", 120)
            myList.Columns.Add("End", 120)
            myList.Columns.Add("Subject", 300)
            Controls.Add(myList)
        End Sub

        Public Property Storage As SchedulerStorage
            Get
                Return myStorage
            End Get
            Set(ByVal value As SchedulerStorage)
                If myStorage IsNot Nothing Then RemoveHandler myStorage.AppointmentsChanged, AddressOf ShowPeriod
                myStorage = value
                If value IsNot Nothing Then AddHandler value.AppointmentsChanged, AddressOf ShowPeriod
                ShowPeriod()
            End Set
        End Property

        Public Property ActiveViewType As SchedulerViewType
            Get
                Return myView
            End Get
            Set(ByVal value As SchedulerViewType)
                myView = value
                ShowPeriod()
            End Set
        End Property

        Public Property Start As Date
            Get
                Return myStart
            End Get
            Set(ByVal value As Date)
                myStart = value.Date
                ShowPeriod()
            End Set
        End Property

        Public Sub GoToDate(ByVal myDate As Date)
            Start = myDate
        End Sub

        ''' <summary>The first day shown: the week's Monday, the month's first day, or Start itself.</summary>
        Public ReadOnly Property PeriodStart As Date
            Get
                Select Case myView
                    Case SchedulerViewType.Week, SchedulerViewType.WorkWeek
                        Return myStart.AddDays(-((CInt(myStart.DayOfWeek) + 6) Mod 7))
                    Case SchedulerViewType.Month
                        Return New Date(myStart.Year, myStart.Month, 1)
                End Select
                Return myStart
            End Get
        End Property

        Public ReadOnly Property PeriodEnd As Date
            Get
                Select Case myView
                    Case SchedulerViewType.Day
                        Return PeriodStart.AddDays(1)
                    Case SchedulerViewType.Week, SchedulerViewType.WorkWeek
                        Return PeriodStart.AddDays(7)
                    Case SchedulerViewType.Month
                        Return PeriodStart.AddMonths(1)
                End Select
                Return PeriodStart.AddDays(14)
            End Get
        End Property

        ''' <summary>The appointments that overlap the shown period.</summary>
        Public ReadOnly Property VisibleAppointments As List(Of Appointment)
            Get
                Dim myResult As New List(Of Appointment)
                If myStorage Is Nothing Then Return myResult
                For Each myItem As Appointment In myStorage.Appointments
                    If myItem.Start < PeriodEnd AndAlso myItem.End >= PeriodStart Then myResult.Add(myItem)
                Next
                Return myResult
            End Get
        End Property

        Private Sub ShowPeriod()
            myList.Items.Clear()
            For Each myItem As Appointment In VisibleAppointments
                myList.Items.Add(New System.Windows.Forms.ListViewItem(New String() {myItem.Start.ToString("g"), myItem.End.ToString("g"), myItem.Subject}))
            Next
        End Sub

        ' ---- HR staff record: selection shared with a grid, and day headers drawn by the form.
        Public Event SelectionChanged As EventHandler
        ''' <summary>
        ''' Nothing in this stub raises CustomDrawDayHeader, so its handlers never run, unlike the
        ''' real SchedulerControl, which raises it while painting each day header.
        ''' </summary>
        Public Event CustomDrawDayHeader As CustomDrawObjectEventHandler
        Public ReadOnly Property SelectedAppointments As New List(Of Appointment)
        Public ReadOnly Property TimelineView As New TimelineView(Me)

        ''' <summary>Selects one appointment (shown in the list when it falls in the period).</summary>
        Friend Sub SelectAppointment(ByVal myItem As Appointment)
            SelectedAppointments.Clear()
            If myItem IsNot Nothing Then SelectedAppointments.Add(myItem)
            Dim i As Integer = VisibleAppointments.IndexOf(myItem)
            If i >= 0 AndAlso i < myList.Items.Count Then myList.Items(i).Selected = True
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub myList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles myList.SelectedIndexChanged
            If myList.SelectedIndices.Count <> 1 Then Exit Sub
            Dim myItem As Appointment = VisibleAppointments(myList.SelectedIndices(0))
            If SelectedAppointments.Count = 1 AndAlso SelectedAppointments(0) Is myItem Then Exit Sub
            SelectAppointment(myItem)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TimelineView
        Private ReadOnly myControl As SchedulerControl
        Public Sub New(ByVal myOwner As SchedulerControl)
            myControl = myOwner
        End Sub
        Public Sub SelectAppointment(ByVal myItem As Appointment)
            myControl.SelectAppointment(myItem)
        End Sub
    End Class

    ''' <summary>A part of the scheduler to draw (the stand-in's list draws no headers).</summary>
    Public Class CustomDrawObjectEventArgs
        Inherits EventArgs
        Public Property ObjectInfo As Object
        Public Property Bounds As Rectangle
        Public Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub CustomDrawObjectEventHandler(ByVal sender As Object, ByVal e As CustomDrawObjectEventArgs)

End Namespace

Namespace DevExpress.XtraScheduler.Drawing

    Public Class DayHeader
        Public Property Caption As String = ""
        Public ReadOnly Property Appearance As New HeaderAppearance
    End Class

    Public Class HeaderAppearance
        Public ReadOnly Property HeaderCaption As New DevExpress.Utils.AppearanceObject
    End Class

End Namespace
