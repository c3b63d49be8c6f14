' Stand-in for DevExpress.XtraBars and DevExpress.XtraBars.Ribbon: bar items are components that
' keep their caption and value and raise their events; a RibbonControl is a panel docked at the top
' of its form that shows the selected page's visible groups, each item as a plain control.
Namespace DevExpress.XtraBars

    Public Class ItemClickEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
        Public Sub New(ByVal myItem As BarItem, ByVal myLink As BarItemLink)
            Item = myItem
            Link = myLink
        End Sub
    End Class
    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    Public Class ItemCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly Property Item As BarItem
        Public Sub New(ByVal myItem As BarItem)
            Item = myItem
        End Sub
    End Class

    Public Class ListItemClickEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property Index As Integer
        Public Sub New(ByVal iIndex As Integer)
            Index = iIndex
        End Sub
    End Class

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Enum BarButtonStyle
        [Default]
        Check
        DropDown
        CheckDropDown
    End Enum

    ''' <summary>A command of a ribbon, bar or menu: caption, state and the ItemClick event.</summary>
    Public Class BarItem
        Inherits System.ComponentModel.Component
        Private myCaption As String = ""
        Private bEnabled As Boolean = True
        Private myVisibility As BarItemVisibility = BarItemVisibility.Always
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property Tag As Object
        Friend Ribbon As DevExpress.XtraBars.Ribbon.RibbonControl
        Public Event ItemClick As ItemClickEventHandler

        Public Sub New()
        End Sub

        Public Property Caption As String
            Get
                Return myCaption
            End Get
            Set(ByVal value As String)
                myCaption = value
                Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return bEnabled
            End Get
            Set(ByVal value As Boolean)
                bEnabled = value
                Changed()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return myVisibility
            End Get
            Set(ByVal value As BarItemVisibility)
                myVisibility = value
                If Ribbon IsNot Nothing Then Ribbon.Rebuild()
            End Set
        End Property

        ''' <summary>The links that show this item (one per group or menu it is added to).</summary>
        Public ReadOnly Property Links As New List(Of BarItemLink)

        ''' <summary>Clicks the item as the user does: its ItemClick, then its ribbon's.</summary>
        Public Overridable Sub PerformClick()
            If Not bEnabled Then Exit Sub
            Dim myArgs As New ItemClickEventArgs(Me, If(Links.Count > 0, Links(0), Nothing))
            RaiseEvent ItemClick(Me, myArgs)
            If Ribbon IsNot Nothing Then Ribbon.RaiseItemClick(myArgs)
        End Sub

        ''' <summary>The control that shows the item in a ribbon group.</summary>
        Friend Overridable Function CreateControl() As System.Windows.Forms.Control
            ' The button shows only the caption, so image indexes such as LargeImageIndex are
            ' never drawn, unlike the library's ribbon, which shows item images.
            Dim myButton As New System.Windows.Forms.Button
            myButton.AutoSize = True
            myButton.Text = myCaption
            myButton.Enabled = bEnabled
            AddHandler myButton.Click, Sub() PerformClick()
            Return myButton
        End Function

        Protected Sub Changed()
            For Each myLink As BarItemLink In Links
                If myLink.Control IsNot Nothing Then
                    myLink.Control.Enabled = bEnabled
                    If Not TypeOf Me Is BarEditItem Then myLink.Control.Text = myCaption
                End If
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Private bDown As Boolean
        Public Property ButtonStyle As BarButtonStyle
        Public Property DropDownControl As PopupControlContainer
        Public Property LargeImageIndex As Integer
        Public Property LargeWidth As Integer
        Public Event DownChanged As ItemClickEventHandler

        Public Property Down As Boolean
            Get
                Return bDown
            End Get
            Set(ByVal value As Boolean)
                If bDown = value Then Exit Property
                bDown = value
                RaiseEvent DownChanged(Me, New ItemClickEventArgs(Me, Nothing))
            End Set
        End Property

        Public Overrides Sub PerformClick()
            If Enabled AndAlso ButtonStyle = BarButtonStyle.Check Then Down = Not Down
            ' Any enabled click opens DropDownControl, whatever ButtonStyle is; in the library the
            ' dropdown opens from the arrow of a DropDown or CheckDropDown button.
            If Enabled AndAlso DropDownControl IsNot Nothing Then DropDownControl.ShowPopup(If(Links.Count > 0, Links(0).Control, Nothing))
            MyBase.PerformClick()
        End Sub
    End Class

    Public Class BarCheckItem
        Inherits BarItem
        Private bChecked As Boolean
        Public Event CheckedChanged As ItemClickEventHandler

        Public Property Checked As Boolean
            Get
                Return bChecked
            End Get
            Set(ByVal value As Boolean)
                If bChecked = value Then Exit Property
                bChecked = value
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me, Nothing))
            End Set
        End Property

        Public Overrides Sub PerformClick()
            If Enabled Then Checked = Not Checked
            MyBase.PerformClick()
        End Sub
    End Class

    ''' <summary>An editor in a bar: EditValue is its value; Editor the control that shows it.</summary>
    Public Class BarEditItem
        Inherits BarItem
        Private myEdit As DevExpress.XtraEditors.Repository.RepositoryItem
        Private myEditor As System.Windows.Forms.Control
        Private myValue As Object
        Private bSetting As Boolean
        Public Property Width As Integer = 100
        Public Event EditValueChanged As System.EventHandler
        Public Event ShowingEditor As System.EventHandler(Of ItemCancelEventArgs)

        Public Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return myEdit
            End Get
            Set(ByVal value As DevExpress.XtraEditors.Repository.RepositoryItem)
                myEdit = value
                myEditor = Nothing
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return myValue
            End Get
            Set(ByVal value As Object)
                If Object.Equals(myValue, value) Then Exit Property
                myValue = value
                If myEditor IsNot Nothing Then
                    bSetting = True
                    CObj(myEditor).EditValue = value
                    bSetting = False
                End If
                RaiseEvent EditValueChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The editor control of the item, made on first use from its repository item's kind.</summary>
        Public ReadOnly Property Editor As System.Windows.Forms.Control
            Get
                If myEditor Is Nothing AndAlso myEdit IsNot Nothing Then
                    myEditor = MakeEditor()
                    myEditor.Width = Width
                    bSetting = True
                    CObj(myEditor).EditValue = myValue
                    bSetting = False
                    ' A date edit's typed value is taken when the user leaves it or presses Enter, not at each key.
                    If TypeOf myEditor Is DevExpress.XtraEditors.DateEdit Then
                        AddHandler CType(myEditor, DevExpress.XtraEditors.DateEdit).EditValueChanged, AddressOf EditorChanged
                    Else
                        AddHandler myEditor.TextChanged, AddressOf EditorChanged
                    End If
                    ' A combo's item chosen from its list: Mono may leave TextChanged unraised when it shows that item's text again.
                    If TypeOf myEditor Is DevExpress.XtraEditors.ComboBoxEdit Then AddHandler CType(myEditor, DevExpress.XtraEditors.ComboBoxEdit).EditValueChanged, AddressOf EditorChanged
                    If TypeOf myEditor Is System.Windows.Forms.CheckBox Then AddHandler CType(myEditor, System.Windows.Forms.CheckBox).CheckedChanged, AddressOf EditorChanged
                    AddHandler myEditor.Enter, AddressOf EditorEnter
                End If
                Return myEditor
            End Get
        End Property

        Private Function MakeEditor() As System.Windows.Forms.Control
            If TypeOf myEdit Is DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit Then
                Return New DevExpress.XtraEditors.PopupContainerEdit(myEdit)
            ElseIf TypeOf myEdit Is DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit Then
                Return New DevExpress.XtraEditors.ButtonEdit(myEdit)
            ElseIf TypeOf myEdit Is DevExpress.XtraEditors.Repository.RepositoryItemComboBox Then
                Return New DevExpress.XtraEditors.ComboBoxEdit
            ElseIf TypeOf myEdit Is DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit Then
                Return New DevExpress.XtraEditors.CheckEdit
            ElseIf TypeOf myEdit Is DevExpress.XtraEditors.Repository.RepositoryItemDateEdit Then
                Return New DevExpress.XtraEditors.DateEdit
            End If
            Return New DevExpress.XtraEditors.TextEdit
        End Function

        ''' <summary>The user comes to the editor: ShowingEditor (the code may fill a list there), then a combo
        ''' takes its repository item's Items before its list drops down (Mono sizes the list before DropDown).</summary>
        Private Sub EditorEnter(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent ShowingEditor(Me, New ItemCancelEventArgs(Me))
            If Not TypeOf myEditor Is DevExpress.XtraEditors.ComboBoxEdit Then Exit Sub
            Dim myCombo As DevExpress.XtraEditors.ComboBoxEdit = myEditor
            bSetting = True
            myCombo.Items.Clear()
            For Each o As Object In CType(myEdit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items
                myCombo.Items.Add(o)
            Next
            myCombo.EditValue = myValue
            bSetting = False
        End Sub

        ''' <summary>The user changed the editor: its value becomes the item's, not written back into the editor while typed.</summary>
        Private Sub EditorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            If bSetting OrElse Object.Equals(myValue, CObj(myEditor).EditValue) Then Exit Sub
            myValue = CObj(myEditor).EditValue
            RaiseEvent EditValueChanged(Me, System.EventArgs.Empty)
        End Sub

        Friend Overrides Function CreateControl() As System.Windows.Forms.Control
            Dim myPanel As New System.Windows.Forms.FlowLayoutPanel
            myPanel.AutoSize = True
            myPanel.WrapContents = False
            Dim myLabel As New System.Windows.Forms.Label
            myLabel.AutoSize = True
            myLabel.Text = Caption
            myPanel.Controls.Add(myLabel)
            If Editor IsNot Nothing Then myPanel.Controls.Add(Editor)
            Return myPanel
        End Function
    End Class

    ''' <summary>A list of strings in a bar; choosing one raises ListItemClick with its index.</summary>
    Public Class BarListItem
        Inherits BarItem
        Public ReadOnly Property Strings As New BarListItemStrings
        Public Property ItemIndex As Integer = -1
        Public Event ListItemClick As System.EventHandler(Of ListItemClickEventArgs)

        ''' <summary>Chooses the string at iIndex as the user does.</summary>
        Public Sub PerformListItemClick(ByVal iIndex As Integer)
            ItemIndex = iIndex
            RaiseEvent ListItemClick(Me, New ListItemClickEventArgs(iIndex))
        End Sub

        ''' <summary>One link a string, so ItemLinks(ItemIndex).Caption is the chosen string.</summary>
        Public ReadOnly Property ItemLinks As List(Of BarItemLink)
            Get
                Dim myLinks As New List(Of BarItemLink)
                For Each s As Object In Strings
                    Dim myLink As New BarItemLink(Me)
                    myLink.Caption = s.ToString
                    myLinks.Add(myLink)
                Next
                Return myLinks
            End Get
        End Property

        Friend Overrides Function CreateControl() As System.Windows.Forms.Control
            Dim myButton As New System.Windows.Forms.Button
            myButton.AutoSize = True
            myButton.Text = Caption & " ▾"
            AddHandler myButton.Click, Sub()
                                           Dim myMenu As New System.Windows.Forms.ContextMenuStrip
                                           For i As Integer = 0 To Strings.Count - 1
                                               Dim iIndex As Integer = i
                                               myMenu.Items.Add(Strings(i).ToString, Nothing, Sub() PerformListItemClick(iIndex))
                                           Next
                                           myMenu.Show(myButton, 0, myButton.Height)
                                       End Sub
            Return myButton
        End Function
    End Class

    Public Class BarListItemStrings
        Inherits System.Collections.ArrayList
        Public Shadows Sub AddRange(ByVal myItems() As Object)
            MyBase.AddRange(myItems)
        End Sub
    End Class

    Public Class BarButtonGroup
        Inherits BarItem
    End Class

    ''' <summary>One appearance of an item in a group or menu.</summary>
    Public Class BarItemLink
        Private myCaption As String
        Public ReadOnly Property Item As BarItem
        Public Property Visible As Boolean = True
        Public Property BeginGroup As Boolean
        Friend Control As System.Windows.Forms.Control

        Public Sub New(ByVal myItem As BarItem)
            Item = myItem
        End Sub

        Public Property Caption As String
            Get
                Return If(myCaption, Item.Caption)
            End Get
            Set(ByVal value As String)
                myCaption = value
            End Set
        End Property
    End Class

    Public Class BarEditItemLink
        Inherits BarItemLink
        Public Sub New(ByVal myItem As BarEditItem)
            MyBase.New(myItem)
        End Sub
        Public ReadOnly Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return CType(Item, BarEditItem).Edit
            End Get
        End Property
        Public Property EditValue As Object
            Get
                Return CType(Item, BarEditItem).EditValue
            End Get
            Set(ByVal value As Object)
                CType(Item, BarEditItem).EditValue = value
            End Set
        End Property
    End Class

    ''' <summary>The links of a ribbon group or a menu; adding or removing one redraws the ribbon.</summary>
    Public Class BarItemLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of BarItemLink)
        Friend Owner As DevExpress.XtraBars.Ribbon.RibbonPageGroup

        Public Overloads Function Add(ByVal myItem As BarItem) As BarItemLink
            Return Add(myItem, False)
        End Function

        Public Overloads Function Add(ByVal myItem As BarItem, ByVal bBeginGroup As Boolean) As BarItemLink
            Dim myLink As BarItemLink
            If TypeOf myItem Is BarEditItem Then
                myLink = New BarEditItemLink(myItem)
            Else
                myLink = New BarItemLink(myItem)
            End If
            myLink.BeginGroup = bBeginGroup
            MyBase.Add(myLink)
            Return myLink
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myLink As BarItemLink)
            MyBase.InsertItem(index, myLink)
            myLink.Item.Links.Add(myLink)
            Redraw()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Item.Links.Remove(Me(index))
            MyBase.RemoveItem(index)
            Redraw()
        End Sub

        Private Sub Redraw()
            If Owner IsNot Nothing AndAlso Owner.Page IsNot Nothing AndAlso Owner.Page.Ribbon IsNot Nothing Then
                Owner.Page.Ribbon.Rebuild()
            End If
        End Sub
    End Class

    ''' <summary>A panel that drops down under a bar button (shown in a borderless popup form).</summary>
    Public Class PopupControlContainer
        Inherits System.Windows.Forms.Panel
        Public Property Manager As BarManager
        Public Property Ribbon As DevExpress.XtraBars.Ribbon.RibbonControl

        ''' <summary>Shows the panel under myOwner (at the mouse when there is none).</summary>
        Public Sub ShowPopup(ByVal myOwner As System.Windows.Forms.Control)
            ' The popup is an ordinary tool window that stays open until it is closed or HidePopup
            ' is called; the library's popup closes itself when the user clicks outside it. Each
            ' call makes a new window and moves this panel into it.
            Dim myForm As New System.Windows.Forms.Form
            myForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
            myForm.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            myForm.ShowInTaskbar = False
            myForm.Location = If(myOwner Is Nothing OrElse Not myOwner.IsHandleCreated, System.Windows.Forms.Cursor.Position, myOwner.PointToScreen(New System.Drawing.Point(0, myOwner.Height)))
            myForm.ClientSize = Size
            Dock = System.Windows.Forms.DockStyle.Fill
            Visible = True
            myForm.Controls.Add(Me)
            AddHandler myForm.FormClosing, Sub() myForm.Controls.Remove(Me)
            myForm.Show()
        End Sub

        Public Sub HidePopup()
            Dim myForm As System.Windows.Forms.Form = FindForm()
            If myForm IsNot Nothing AndAlso myForm.Controls.Contains(Me) Then myForm.Close()
        End Sub
    End Class

    ''' <summary>Keeps the items of a form's bars and menus.</summary>
    Public Class BarManager
        Inherits System.ComponentModel.Component
        ''' <summary>
        ''' Form is only kept here, and no bars or menus are drawn on it, while the library's
        ''' BarManager builds its bars on that form. Items added here never get a Ribbon, so their
        ''' clicks reach only their own ItemClick.
        ''' </summary>
        Public Property Form As System.Windows.Forms.Control
        Public ReadOnly Property Items As New BarItems
        Public Sub New()
        End Sub
        Public Sub New(ByVal myContainer As System.ComponentModel.IContainer)
            myContainer.Add(Me)
        End Sub
    End Class

    Public Class BarItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)
        Friend Ribbon As DevExpress.XtraBars.Ribbon.RibbonControl
        Public Sub AddRange(ByVal myItems() As BarItem)
            For Each myItem As BarItem In myItems
                Add(myItem)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myItem As BarItem)
            MyBase.InsertItem(index, myItem)
            If Ribbon IsNot Nothing Then myItem.Ribbon = Ribbon
        End Sub
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Sub New(ByVal myItem As BarItem)
            Item = myItem
        End Sub
        Public Sub New(ByVal myItem As BarItem, ByVal bBeginGroup As Boolean)
            Item = myItem
            BeginGroup = bBeginGroup
        End Sub
    End Class

    ''' <summary>A context menu of bar items: BeforePopup, then a menu of the items' captions.</summary>
    Public Class PopupMenu
        Inherits System.ComponentModel.Component
        Public Property Manager As BarManager
        Public Property Name As String
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public Event BeforePopup As System.ComponentModel.CancelEventHandler

        Public Sub New()
        End Sub
        Public Sub New(ByVal myContainer As System.ComponentModel.IContainer)
            myContainer.Add(Me)
        End Sub

        ''' <summary>
        ''' myManager is not used, and the menu lists captions only, with no item images and no
        ''' submenus; the library's popup menu is drawn through the given BarManager. A handler that
        ''' sets Cancel in BeforePopup stops the menu from showing.
        ''' </summary>
        Public Sub ShowPopup(ByVal myManager As BarManager, ByVal myPoint As System.Drawing.Point)
            Dim myArgs As New System.ComponentModel.CancelEventArgs
            RaiseEvent BeforePopup(Me, myArgs)
            If myArgs.Cancel Then Exit Sub
            Dim myMenu As New System.Windows.Forms.ContextMenuStrip
            For Each myInfo As LinkPersistInfo In LinksPersistInfo
                Dim myItem As BarItem = myInfo.Item
                If myInfo.BeginGroup Then myMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
                myMenu.Items.Add(myItem.Caption, Nothing, Sub() myItem.PerformClick()).Enabled = myItem.Enabled
            Next
            myMenu.Show(myPoint)
        End Sub

        Public Sub ShowPopup(ByVal myPoint As System.Drawing.Point)
            ShowPopup(Manager, myPoint)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Class RibbonPageChangingEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly Property Page As RibbonPage
        Public Sub New(ByVal myPage As RibbonPage)
            Page = myPage
        End Sub
    End Class
    Public Delegate Sub RibbonPageChangingEventHandler(ByVal sender As Object, ByVal e As RibbonPageChangingEventArgs)

    ''' <summary>The ribbon: a row of page buttons over the selected page's groups.</summary>
    Public Class RibbonControl
        Inherits System.Windows.Forms.Panel
        Private mySelected As RibbonPage
        Private myPageBar As New System.Windows.Forms.FlowLayoutPanel
        Private myGroupBar As New System.Windows.Forms.FlowLayoutPanel
        Public ReadOnly Property Items As New DevExpress.XtraBars.BarItems
        Public ReadOnly Property Pages As New RibbonPageCollection
        Public Event ItemClick As DevExpress.XtraBars.ItemClickEventHandler
        Public Event SelectedPageChanging As RibbonPageChangingEventHandler
        Public Event SelectedPageChanged As System.EventHandler

        Public Sub New()
            Dock = System.Windows.Forms.DockStyle.Top
            Height = 130
            Items.Ribbon = Me
            Pages.Ribbon = Me
            myPageBar.Dock = System.Windows.Forms.DockStyle.Top
            myPageBar.Height = 28
            myGroupBar.Dock = System.Windows.Forms.DockStyle.Fill
            myGroupBar.AutoScroll = True
            Controls.Add(myGroupBar)
            Controls.Add(myPageBar)
        End Sub

        Public Property SelectedPage As RibbonPage
            Get
                Return mySelected
            End Get
            Set(ByVal value As RibbonPage)
                If value Is mySelected Then Exit Property
                Dim myArgs As New RibbonPageChangingEventArgs(value)
                RaiseEvent SelectedPageChanging(Me, myArgs)
                If myArgs.Cancel Then Exit Property
                mySelected = value
                Rebuild()
                RaiseEvent SelectedPageChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Friend Sub RaiseItemClick(ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
            RaiseEvent ItemClick(Me, e)
        End Sub

        ''' <summary>Shows the visible pages' buttons and the selected page's visible groups.</summary>
        Friend Sub Rebuild()
            myPageBar.Controls.Clear()
            For Each myPage As RibbonPage In Pages
                If Not myPage.Visible Then Continue For
                Dim myButton As New System.Windows.Forms.Button
                myButton.AutoSize = True
                myButton.Text = myPage.Text
                myButton.Font = New System.Drawing.Font(myButton.Font, If(myPage Is mySelected, System.Drawing.FontStyle.Bold, System.Drawing.FontStyle.Regular))
                Dim myTarget As RibbonPage = myPage
                AddHandler myButton.Click, Sub() SelectedPage = myTarget
                myPageBar.Controls.Add(myButton)
            Next
            For Each myOld As System.Windows.Forms.Control In myGroupBar.Controls
                myOld.Controls.Clear()
            Next
            myGroupBar.Controls.Clear()
            ' A hidden selected page gives way to the first visible one, as the ribbon does.
            If mySelected Is Nothing OrElse Not mySelected.Visible Then mySelected = Pages.FirstOrDefault(Function(p) p.Visible)
            If mySelected Is Nothing Then Exit Sub
            For Each myGroup As RibbonPageGroup In mySelected.Groups
                If Not myGroup.Visible Then Continue For
                Dim myBox As New System.Windows.Forms.GroupBox
                myBox.Text = myGroup.Text
                myBox.Size = New System.Drawing.Size(4000, 110)
                Dim myFlow As New System.Windows.Forms.FlowLayoutPanel
                myFlow.Dock = System.Windows.Forms.DockStyle.Fill
                myFlow.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
                myBox.Controls.Add(myFlow)
                For Each myLink As DevExpress.XtraBars.BarItemLink In myGroup.ItemLinks
                    ' Only Never hides an item here, so OnlyInCustomizing items still show at
                    ' runtime; the library shows those items only while the bars are being
                    ' customized.
                    If Not myLink.Visible OrElse myLink.Item.Visibility = DevExpress.XtraBars.BarItemVisibility.Never Then Continue For
                    myLink.Control = myLink.Item.CreateControl()
                    myFlow.Controls.Add(myLink.Control)
                Next
                ' Three rows of the tallest item a column; the box is laid out wide, then cut to its columns.
                myFlow.PerformLayout()
                myBox.Height += 3 * myFlow.Controls.Cast(Of System.Windows.Forms.Control).Select(Function(c) c.Height + c.Margin.Vertical).DefaultIfEmpty(29).Max() - myFlow.Height
                myFlow.PerformLayout()
                myBox.Width = myBox.Width - myFlow.Width + myFlow.Controls.Cast(Of System.Windows.Forms.Control).Select(Function(c) c.Right + c.Margin.Right).DefaultIfEmpty(60).Max()
                myGroupBar.Controls.Add(myBox)
            Next
            FitHeight()
        End Sub

        ''' <summary>The ribbon takes the height of its page buttons and of its groups, wrapped to its width; a group wider than that scrolls sideways.</summary>
        Private Sub FitHeight()
            If myGroupBar.Controls.Count = 0 Then Exit Sub
            myGroupBar.PerformLayout()
            Dim myBoxes As IEnumerable(Of System.Windows.Forms.Control) = myGroupBar.Controls.Cast(Of System.Windows.Forms.Control)
            Dim bScroll As Boolean = myBoxes.Max(Function(c) c.Right + c.Margin.Right - myGroupBar.AutoScrollPosition.X) > myGroupBar.Width
            Dim iHeight As Integer = myPageBar.Height + myBoxes.Max(Function(c) c.Bottom + c.Margin.Bottom - myGroupBar.AutoScrollPosition.Y) + If(bScroll, System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight, 0) + 2
            If Height <> iHeight Then Height = iHeight
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
            MyBase.OnLayout(e)
            FitHeight()
        End Sub
    End Class

    Public Class RibbonPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPage)
        Friend Ribbon As RibbonControl
        Public Sub AddRange(ByVal myPages() As RibbonPage)
            For Each myPage As RibbonPage In myPages
                Add(myPage)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myPage As RibbonPage)
            MyBase.InsertItem(index, myPage)
            myPage.Ribbon = Ribbon
        End Sub
    End Class

    Public Class RibbonPage
        Inherits System.ComponentModel.Component
        Private bVisible As Boolean = True
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Tag As Object
        Friend Ribbon As RibbonControl
        Public ReadOnly Property Groups As New RibbonPageGroupCollection(Me)

        Public Property Visible As Boolean
            Get
                Return bVisible
            End Get
            Set(ByVal value As Boolean)
                If bVisible = value Then Exit Property
                bVisible = value
                If Ribbon IsNot Nothing Then Ribbon.Rebuild()
            End Set
        End Property
    End Class

    Public Class RibbonPageGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPageGroup)
        Private myPage As RibbonPage
        Public Sub New(ByVal myOwner As RibbonPage)
            myPage = myOwner
        End Sub
        Public Sub AddRange(ByVal myGroups() As RibbonPageGroup)
            For Each myGroup As RibbonPageGroup In myGroups
                Add(myGroup)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal myGroup As RibbonPageGroup)
            MyBase.InsertItem(index, myGroup)
            myGroup.Page = myPage
        End Sub
    End Class

    Public Class RibbonPageGroup
        Inherits System.ComponentModel.Component
        Private bVisible As Boolean = True
        Public Property Name As String = ""
        Public Property Text As String = ""
        Friend Page As RibbonPage
        Public ReadOnly Property ItemLinks As New DevExpress.XtraBars.BarItemLinkCollection

        Public Sub New()
            ItemLinks.Owner = Me
        End Sub

        Public Property Visible As Boolean
            Get
                Return bVisible
            End Get
            Set(ByVal value As Boolean)
                If bVisible = value Then Exit Property
                bVisible = value
                If Page IsNot Nothing AndAlso Page.Ribbon IsNot Nothing Then Page.Ribbon.Rebuild()
            End Set
        End Property
    End Class

End Namespace

' ---- Machine processing lists
Namespace DevExpress.XtraBars

    Partial Public Class BarManager
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class PopupMenu
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
