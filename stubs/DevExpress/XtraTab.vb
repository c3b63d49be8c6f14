' Stand-in for DevExpress.XtraTab: a Windows Forms TabControl whose pages are XtraTabPages.
Imports System.ComponentModel

Namespace DevExpress.XtraTab

    ''' <summary>
    ''' Builds the tab control on a Windows Forms TabControl, which the real XtraTabControl is not:
    ''' TabPages keeps every page, hidden ones too, and ShowPages keeps the base TabPages to the
    ''' visible ones in the same order, while the base Selecting and SelectedIndexChanged events
    ''' become SelectedPageChanging, which can cancel and still reports the old page, and
    ''' SelectedPageChanged.
    ''' </summary>
    Public Class XtraTabControl
        Inherits System.Windows.Forms.TabControl
        Implements ISupportInitialize
        Private _shown As XtraTabPage
        Private _changing As Boolean
        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        Public Event SelectedPageChanging As TabPageChangingEventHandler

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                ' While SelectedPageChanging runs, the selected page is still the old one.
                Return If(_changing, _shown, TryCast(SelectedTab, XtraTabPage))
            End Get
            Set(ByVal value As XtraTabPage)
                If value IsNot Nothing AndAlso MyBase.TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        Public Property SelectedTabPageIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Protected Overrides Sub OnSelecting(ByVal e As TabControlCancelEventArgs)
            MyBase.OnSelecting(e)
            If _shown Is Nothing OrElse e.TabPage Is _shown Then Exit Sub
            Dim args As New TabPageChangingEventArgs(_shown, TryCast(e.TabPage, XtraTabPage))
            _changing = True
            Try
                RaiseEvent SelectedPageChanging(Me, args)
            Finally
                _changing = False
            End Try
            e.Cancel = args.Cancel
        End Sub

        ''' <summary>SelectedPageChanged follows a change from one page to another (not the first selection).</summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim page As XtraTabPage = SelectedTabPage
            If page Is _shown Then Exit Sub
            Dim prev As XtraTabPage = _shown
            _shown = page
            If prev IsNot Nothing AndAlso page IsNot Nothing Then RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(prev, page))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _shown Is Nothing Then _shown = SelectedTabPage
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits System.Windows.Forms.TabPage
        Private _visible As Boolean = True
        ''' <summary>
        ''' PageEnabled is only stored in this stub: a page set to False can still be selected and
        ''' used, unlike the real XtraTabPage, where it disables the page.
        ''' </summary>
        Public Property PageEnabled As Boolean = True
        ''' <summary>A hidden page leaves the tab control and comes back at its place.</summary>
        Public Property PageVisible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                Dim owner As XtraTabControl = If(TryCast(Parent, XtraTabControl), _owner)
                _visible = value
                If owner Is Nothing Then Exit Property
                _owner = owner
                owner.TabPages.ShowPages()
            End Set
        End Property
        Friend _owner As XtraTabControl
    End Class

    ''' <summary>All the control's pages, shown or hidden.</summary>
    Public Class XtraTabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)
        Private ReadOnly _control As XtraTabControl
        Public Sub New(ByVal control As XtraTabControl)
            _control = control
        End Sub
        Public Sub AddRange(ByVal pages() As XtraTabPage)
            For Each p As XtraTabPage In pages
                Add(p)
            Next
        End Sub
        Public Overloads Function Add(ByVal text As String) As XtraTabPage
            Dim p As New XtraTabPage With {.Text = text}
            Add(p)
            Return p
        End Function
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As XtraTabPage)
            MyBase.InsertItem(index, item)
            item._owner = _control
            ShowPages()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim p As XtraTabPage = Item(index)
            p._owner = Nothing
            MyBase.RemoveItem(index)
            CType(_control, TabControl).TabPages.Remove(p)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            CType(_control, TabControl).TabPages.Clear()
        End Sub
        Friend Sub ShowPages()
            Dim shown As TabControl.TabPageCollection = CType(_control, TabControl).TabPages
            Dim keep As TabPage = _control.SelectedTab
            Dim k As Integer = 0
            For Each p As XtraTabPage In Me
                If p.PageVisible Then
                    If k >= shown.Count OrElse shown(k) IsNot p Then
                        If shown.Contains(p) Then shown.Remove(p)
                        shown.Insert(k, p)
                    End If
                    k += 1
                ElseIf shown.Contains(p) Then
                    shown.Remove(p)
                End If
            Next
            If keep IsNot Nothing AndAlso shown.Contains(keep) Then _control.SelectedTab = keep
        End Sub
    End Class

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
        Public Sub New(ByVal prevPage As XtraTabPage, ByVal page As XtraTabPage)
            Me.PrevPage = prevPage : Me.Page = page
        End Sub
    End Class
    Public Delegate Sub TabPageChangedEventHandler(ByVal sender As Object, ByVal e As TabPageChangedEventArgs)

    Public Class TabPageChangingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
        Public Sub New(ByVal prevPage As XtraTabPage, ByVal page As XtraTabPage)
            Me.PrevPage = prevPage : Me.Page = page
        End Sub
    End Class
    Public Delegate Sub TabPageChangingEventHandler(ByVal sender As Object, ByVal e As TabPageChangingEventArgs)

End Namespace

' ---- Machine processing lists
Namespace DevExpress.XtraTab

    Partial Public Class XtraTabControl
        Public Shadows ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
    End Class

End Namespace
