' Stand-in for DevExpress.XtraEditors: each editor is the plain Windows Forms control it looks like.
Namespace DevExpress.XtraEditors

    Public Class XtraForm
        Inherits System.Windows.Forms.Form
        ''' <summary>
        ''' Setting LookAndFeel.SkinName or UseDefaultLookAndFeel changes nothing on screen in this
        ''' stub, unlike DevExpress, where a form's skin follows these settings.
        ''' </summary>
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    Public Class LabelControl
        Inherits System.Windows.Forms.Label
    End Class

    Public Class SimpleButton
        Inherits System.Windows.Forms.Button
        ''' <summary>An ImageCollection or ImageList; the stand-in shows no image.</summary>
        Public Shadows Property ImageList As Object
        ''' <summary>A caption too tall for the button's inner box (a 20-pixel button) is drawn over the button.</summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            If ClientSize.Height - 8 >= Font.Height Then Exit Sub
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, If(Enabled, ForeColor, SystemColors.GrayText), System.Windows.Forms.TextFormatFlags.HorizontalCenter Or System.Windows.Forms.TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    Public Class PanelControl
        Inherits System.Windows.Forms.Panel
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A text box whose EditValue is its text.</summary>
    Partial Public Class TextEdit
        Inherits System.Windows.Forms.TextBox
        Public ReadOnly Property Properties As New Repository.RepositoryItemTextEdit
        Public Overridable Property EditValue As Object
            Get
                ' EditValue reads back as text in this stub, so setting 5 gives "5" and setting
                ' Nothing or DBNull gives "". DevExpress keeps the object that was assigned until
                ' the user types.
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
            End Set
        End Property
    End Class

    ''' <summary>A text box holding a date (EditValue a Date or Nothing), shown as dd/MM/yyyy; typed text is read as a date.</summary>
    Public Class DateEdit
        Inherits TextEdit
        Protected _value As Object
        Private _setting As Boolean
        ''' <summary>
        ''' In this stub, dates always show in this fixed pattern and Properties.DisplayFormat and
        ''' EditFormat are ignored. DevExpress uses the current culture's short date pattern unless
        ''' those formats are set.
        ''' </summary>
        Protected Shown As String = "dd/MM/yyyy"
        Public Shadows ReadOnly Property Properties As New Repository.RepositoryItemDateEdit
        Public Overrides Property EditValue As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then value = AsDate(value)
                If IsDBNull(value) Then value = Nothing
                _value = value
                _setting = True
                Text = If(value Is Nothing, "", Format(value, Shown))
                _setting = False
                ' In this stub the event is raised on every assignment, even when the value is
                ' already held. DevExpress raises EditValueChanged only when the new value differs
                ' from the old one.
                OnEditValueChanged(EventArgs.Empty)
            End Set
        End Property
        Public Property DateTime As Date
            Get
                Return If(_value Is Nothing, Date.MinValue, CDate(_value))
            End Get
            Set(ByVal value As Date)
                EditValue = value
            End Set
        End Property
        Public Shadows Event EditValueChanged As EventHandler
        ''' <summary>The date that text reads as, or Nothing.</summary>
        Private Shared Function AsDate(ByVal text As String) As Object
            Return If(IsDate(text), CObj(CDate(text)), Nothing)
        End Function
        Protected Overridable Sub OnEditValueChanged(ByVal e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
        ''' <summary>Typed text becomes the value (raising EditValueChanged if it differs) when the user leaves the editor or presses Enter.</summary>
        Private _typed As Boolean
        ''' <summary>Text set by the program is read as the value at once, as the editor parses it.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                If Not _setting Then _value = AsDate(value) : _typed = False
            End Set
        End Property
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not _setting Then _typed = True
        End Sub
        Private Sub TakeTyped()
            If Not _typed Then Exit Sub
            _typed = False
            Dim myValue As Object = AsDate(Text)
            If Not Equals(myValue, _value) Then EditValue = myValue
        End Sub
        ''' <summary>Mono raises Leave while the editor still has focus (.NET once focus moved on): typed text is taken on Leave, before its handlers, and Focused reads False from then on.</summary>
        Private _leaving As Boolean
        Public Shadows ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused AndAlso Not _leaving
            End Get
        End Property
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            _leaving = True
            TakeTyped()
            MyBase.OnLeave(e)
        End Sub
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            TakeTyped()
            _leaving = False
            MyBase.OnLostFocus(e)
        End Sub
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then TakeTyped()
            MyBase.OnKeyDown(e)
        End Sub
    End Class

    ''' <summary>A date edit shown as a time of day (HH:mm:ss); a new one holds today at 00:00:00.</summary>
    Public Class TimeEdit
        Inherits DateEdit
        Public Sub New()
            Shown = "HH:mm:ss"
            EditValue = Today
        End Sub
        Public Shadows ReadOnly Property Properties As New Repository.RepositoryItemTimeEdit
        Public Property Time As Date
            Get
                Return DateTime
            End Get
            Set(ByVal value As Date)
                EditValue = value
            End Set
        End Property
    End Class

    ''' <summary>A combo box; Properties.Items are its items and EditValue its selected item, or its text (emptied text: no value).</summary>
    Public Class ComboBoxEdit
        Inherits System.Windows.Forms.ComboBox
        Public ReadOnly Property Properties As Repository.RepositoryItemComboBox
        Public Sub New()
            Properties = New Repository.RepositoryItemComboBox(Me)
        End Sub
        Public Property EditValue As Object
            Get
                Return If(Text = "", CObj(Text), If(SelectedItem, CObj(Text)))
            End Get
            Set(ByVal value As Object)
                Dim i As Integer = If(value Is Nothing, -1, Items.IndexOf(value))
                If i >= 0 Then SelectedIndex = i Else SelectedIndex = -1 : Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
            End Set
        End Property
        ''' <summary>The editor keeps its text selection when it loses focus (Mono's combo drops it), so SelectedText still reads it.</summary>
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            Dim iStart As Integer = SelectionStart
            Dim iLength As Integer = SelectionLength
            MyBase.OnLostFocus(e)
            [Select](iStart, iLength)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>An editor's settings, alone (in a grid column) or as an editor's Properties.</summary>
    Public Class RepositoryItem
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize
        Public Property Name As String = ""
        Public ReadOnly Property DisplayFormat As New DevExpress.Utils.FormatInfo
        Public ReadOnly Property EditFormat As New DevExpress.Utils.FormatInfo
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property VistaTimeProperties As New RepositoryItemTimeEdit
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemTextEdit
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemTextEdit
        Private ReadOnly _owner As System.Windows.Forms.ComboBox
        Public Sub New()
            _owner = New System.Windows.Forms.ComboBox
        End Sub
        Public Sub New(ByVal owner As System.Windows.Forms.ComboBox)
            _owner = owner
        End Sub
        Public ReadOnly Property Items As Controls.ComboBoxItemCollection
            Get
                Return New Controls.ComboBoxItemCollection(_owner.Items)
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
        Public Property SkinName As String = ""
        Public Property UseDefaultLookAndFeel As Boolean = True
    End Class
End Namespace

' ---- Help desk: the editors of its ribbon and forms, the repository items that make them.
Namespace DevExpress.XtraEditors

    ''' <summary>An editor read through its EditValue (the sender of a button edit's ButtonPressed).</summary>
    Public Class BaseEdit
        Inherits TextEdit
    End Class

    ''' <summary>A text box with a button at its right; the button raises Properties.ButtonPressed.</summary>
    Public Class ButtonEdit
        Inherits BaseEdit
        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemButtonEdit
        Private ReadOnly myButton As New System.Windows.Forms.Button

        Public Sub New()
            Me.New(New Repository.RepositoryItemButtonEdit)
        End Sub

        Public Sub New(ByVal myProperties As Repository.RepositoryItemButtonEdit)
            Properties = myProperties
            myButton.Text = "…"
            myButton.Dock = System.Windows.Forms.DockStyle.Right
            myButton.Width = 20
            myButton.Cursor = System.Windows.Forms.Cursors.Default
            Controls.Add(myButton)
            AddHandler myButton.Click, Sub() PerformButtonClick()
        End Sub

        ''' <summary>Presses the editor's button as the user does.</summary>
        Public Sub PerformButtonClick()
            ' Handlers always get a new Ellipsis button here, so comparing e.Button by reference
            ' with a kept EditorButton never matches. DevExpress passes the button that was
            ' pressed, an item of Properties.Buttons.
            Properties.RaiseButtonPressed(Me, New Controls.ButtonPressedEventArgs(New Controls.EditorButton))
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyDown(e)
            Properties.RaiseKeyDown(Me, e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Properties.RaiseKeyPress(Me, e)
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyUp(e)
            Properties.RaiseKeyUp(Me, e)
        End Sub
    End Class

    ''' <summary>A multi-line text box.</summary>
    Public Class MemoEdit
        Inherits TextEdit
        Public Sub New()
            Multiline = True
            ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        End Sub
    End Class

    Public Class MemoExEdit
        Inherits MemoEdit
    End Class

    ''' <summary>A check box whose EditValue is Checked.</summary>
    Public Class CheckEdit
        Inherits System.Windows.Forms.CheckBox
        Public ReadOnly Property Properties As New Repository.RepositoryItemCheckEdit
        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(ByVal value As Object)
                Checked = Not (value Is Nothing OrElse IsDBNull(value)) AndAlso CBool(value)
            End Set
        End Property
        ''' <summary>Properties.Caption, once set, is the text shown.</summary>
        Public Overrides Property Text As String
            Get
                Return If(Properties.Caption, MyBase.Text)
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property
        ''' <summary>
        ''' A click raises Click before the box toggles, as the CheckEdit does. A box that the Click
        ''' handler opens (a message loop of its own) takes the rest of the click: the box then keeps
        ''' what the handler left.
        ''' </summary>
        Private bBox As Boolean
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Dim bAuto As Boolean = AutoCheck
            Dim myIdle As EventHandler = Sub(s, a) bBox = True
            bBox = False
            AddHandler System.Windows.Forms.Application.Idle, myIdle
            AutoCheck = False
            MyBase.OnClick(e)
            AutoCheck = bAuto
            RemoveHandler System.Windows.Forms.Application.Idle, myIdle
            If bAuto AndAlso Not bBox Then Checked = Not Checked
        End Sub
    End Class

    ''' <summary>A combo box whose list drops down; ClosePopup closes it.</summary>
    Public Class LookUpEdit
        Inherits ComboBoxEdit
        Public Sub ClosePopup()
            DroppedDown = False
        End Sub
    End Class

    ''' <summary>Radio buttons, one per Properties.Items entry; SelectedIndex is the checked one.</summary>
    Public Class RadioGroup
        Inherits System.Windows.Forms.Panel
        Private iSelected As Integer = -1
        Private _value As Object
        Public ReadOnly Property Properties As New Repository.RepositoryItemRadioGroup
        Public Event SelectedIndexChanged As System.EventHandler
        Public Event EditValueChanged As System.EventHandler

        Public Sub New()
            AddHandler Properties.Items.ListChanged, Sub() ShowItems()
        End Sub

        Private Sub ShowItems()
            Controls.Clear()
            For i As Integer = 0 To Properties.Items.Count - 1
                Dim myRadio As New System.Windows.Forms.RadioButton
                Dim iIndex As Integer = i
                myRadio.Text = Properties.Items(i).Description
                myRadio.SetBounds(4, 4 + 22 * i, 150, 20)
                myRadio.Checked = (i = iSelected)
                AddHandler myRadio.CheckedChanged, Sub() If myRadio.Checked Then SelectedIndex = iIndex
                Controls.Add(myRadio)
            Next
            If iSelected < 0 AndAlso _value IsNot Nothing Then EditValue = _value
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return iSelected
            End Get
            Set(ByVal value As Integer)
                If value = iSelected Then Exit Property
                iSelected = value
                For i As Integer = 0 To Controls.Count - 1
                    CType(Controls(i), System.Windows.Forms.RadioButton).Checked = (i = value)
                Next
                RaiseEvent SelectedIndexChanged(Me, System.EventArgs.Empty)
                RaiseEvent EditValueChanged(Me, System.EventArgs.Empty)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return If(iSelected >= 0 AndAlso iSelected < Properties.Items.Count, Properties.Items(iSelected).Value, Nothing)
            End Get
            Set(ByVal value As Object)
                _value = value
                For i As Integer = 0 To Properties.Items.Count - 1
                    If Object.Equals(Properties.Items(i).Value, value) Then SelectedIndex = i
                Next
            End Set
        End Property
    End Class

    ''' <summary>The panel a popup container edit drops down.</summary>
    Public Class PopupContainerControl
        Inherits System.Windows.Forms.Panel
    End Class

    ''' <summary>A button that drops down its Properties.PopupControl.</summary>
    Public Class PopupContainerEdit
        Inherits System.Windows.Forms.Button
        Public ReadOnly Property Properties As Repository.RepositoryItemPopupContainerEdit
        ''' <summary>
        ''' In this stub, EditValue is only stored and is never shown on the button. DevExpress
        ''' shows the popup container edit's value as the editor's text.
        ''' </summary>
        Public Property EditValue As Object

        Public Sub New(ByVal myProperties As Repository.RepositoryItemPopupContainerEdit)
            Properties = myProperties
            Text = "▾"
            Width = 70
            AddHandler Click, Sub()
                                  Dim myPopup As PopupContainerControl = Properties.PopupControl
                                  If myPopup Is Nothing Then Exit Sub
                                  Dim myForm As New System.Windows.Forms.Form
                                  myForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
                                  myForm.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                                  myForm.Location = PointToScreen(New System.Drawing.Point(0, Height))
                                  myForm.ClientSize = New System.Drawing.Size(220, 180)
                                  myPopup.Dock = System.Windows.Forms.DockStyle.Fill
                                  myForm.Controls.Add(myPopup)
                                  AddHandler myForm.FormClosing, Sub() myForm.Controls.Remove(myPopup)
                                  myForm.Show(FindForm())
                              End Sub
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Ellipsis
        Down
        Combo
        Glyph
        Close
        OK
        Search
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
        Public Sub New()
        End Sub
        Public Sub New(ByVal myKind As ButtonPredefines)
            Kind = myKind
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(ByVal myButton As EditorButton)
            Button = myButton
        End Sub
    End Class
    Public Delegate Sub ButtonPressedEventHandler(ByVal sender As Object, ByVal e As ButtonPressedEventArgs)

    ''' <summary>A combo's items: Nothing is in no list (Contains False, IndexOf -1).</summary>
    Public Class ComboBoxItemCollection
        Implements IEnumerable
        Private ReadOnly myItems As System.Windows.Forms.ComboBox.ObjectCollection
        Public Sub New(ByVal myList As System.Windows.Forms.ComboBox.ObjectCollection)
            myItems = myList
        End Sub
        Default Public Property Item(ByVal index As Integer) As Object
            Get
                Return myItems(index)
            End Get
            Set(ByVal value As Object)
                myItems(index) = value
            End Set
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return myItems.Count
            End Get
        End Property
        Public Function Add(ByVal myItem As Object) As Integer
            Return myItems.Add(myItem)
        End Function
        Public Sub AddRange(ByVal myList() As Object)
            myItems.AddRange(myList)
        End Sub
        Public Sub Insert(ByVal index As Integer, ByVal myItem As Object)
            myItems.Insert(index, myItem)
        End Sub
        Public Sub Remove(ByVal myItem As Object)
            myItems.Remove(myItem)
        End Sub
        Public Sub RemoveAt(ByVal index As Integer)
            myItems.RemoveAt(index)
        End Sub
        Public Sub Clear()
            myItems.Clear()
        End Sub
        Public Function Contains(ByVal myItem As Object) As Boolean
            Return myItem IsNot Nothing AndAlso myItems.Contains(myItem)
        End Function
        Public Function IndexOf(ByVal myItem As Object) As Integer
            Return If(myItem Is Nothing, -1, myItems.IndexOf(myItem))
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return myItems.GetEnumerator()
        End Function
    End Class

    Public Class RadioGroupItem
        Public Property Value As Object
        Public Property Description As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal myValue As Object, ByVal sDescription As String)
            Value = myValue
            Description = sDescription
        End Sub
    End Class

    Public Class RadioGroupItemCollection
        Inherits System.ComponentModel.BindingList(Of RadioGroupItem)
        Public Sub AddRange(ByVal myItems() As RadioGroupItem)
            For Each myItem As RadioGroupItem In myItems
                Add(myItem)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public Event ButtonPressed As Controls.ButtonPressedEventHandler
        Public Event KeyDown As System.Windows.Forms.KeyEventHandler
        Public Event KeyPress As System.Windows.Forms.KeyPressEventHandler
        Public Event KeyUp As System.Windows.Forms.KeyEventHandler
        Friend Sub RaiseButtonPressed(ByVal sender As Object, ByVal e As Controls.ButtonPressedEventArgs)
            RaiseEvent ButtonPressed(sender, e)
        End Sub
        Friend Sub RaiseKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            RaiseEvent KeyDown(sender, e)
        End Sub
        Friend Sub RaiseKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub
        Friend Sub RaiseKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            RaiseEvent KeyUp(sender, e)
        End Sub
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Public Property Caption As String
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem
        Public ReadOnly Property Items As New Controls.RadioGroupItemCollection
    End Class

    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemButtonEdit
        Public Property PopupControl As DevExpress.XtraEditors.PopupContainerControl
    End Class

    Public Class RepositoryItemMRUEdit
        Inherits RepositoryItemComboBox
    End Class

    Public Class RepositoryItemFontEdit
        Inherits RepositoryItemComboBox
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemGridLookUpEdit
        Inherits RepositoryItemButtonEdit
        Public Property View As DevExpress.XtraGrid.Views.Grid.GridView
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>A panel that scrolls its controls.</summary>
    Public Class XtraScrollableControl
        Inherits System.Windows.Forms.Panel
        Public Sub New()
            AutoScroll = True
        End Sub
    End Class

    ''' <summary>A group box with a caption.</summary>
    Public Class GroupControl
        Inherits System.Windows.Forms.GroupBox
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Two panels with a splitter: side by side when Horizontal, else one above the other.</summary>
    Public Class SplitContainerControl
        Inherits System.Windows.Forms.SplitContainer
        Private _position As Integer
        Public Property Horizontal As Boolean
            Get
                Return Orientation = System.Windows.Forms.Orientation.Vertical
            End Get
            Set(ByVal value As Boolean)
                Orientation = If(value, System.Windows.Forms.Orientation.Vertical, System.Windows.Forms.Orientation.Horizontal)
                ShowPosition()
            End Set
        End Property
        ''' <summary>The size of Panel1, kept until the control is large enough to show it.</summary>
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(ByVal value As Integer)
                _position = value
                ShowPosition()
            End Set
        End Property
        Private Sub ShowPosition()
            Dim iSize As Integer = If(Horizontal, Width, Height)
            If _position > Panel1MinSize AndAlso _position < iSize - Panel2MinSize - SplitterWidth Then SplitterDistance = _position
        End Sub
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            ShowPosition()
        End Sub
        ''' <summary>Which panels show: the other one collapses.</summary>
        Public Property PanelVisibility As SplitPanelVisibility
            Get
                Return If(Panel2Collapsed, SplitPanelVisibility.Panel1, If(Panel1Collapsed, SplitPanelVisibility.Panel2, SplitPanelVisibility.Both))
            End Get
            Set(ByVal value As SplitPanelVisibility)
                Panel1Collapsed = False
                Panel2Collapsed = False
                If value = SplitPanelVisibility.Panel1 Then Panel2Collapsed = True
                If value = SplitPanelVisibility.Panel2 Then Panel1Collapsed = True
            End Set
        End Property
    End Class

    ''' <summary>A picture box showing its Image stretched.</summary>
    Public Class PictureEdit
        Inherits System.Windows.Forms.PictureBox
        Public ReadOnly Property Properties As New Repository.RepositoryItemPictureEdit
        Public Sub New()
            ' This stub stretches the image by default, while DevExpress's picture editor clips it
            ' unless Properties.SizeMode is changed.
            SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        End Sub
    End Class

End Namespace


' ---- Machine processing lists
Namespace DevExpress.XtraEditors

    ''' <summary>A list box: bound lists on one DataSource share the form's CurrencyManager.</summary>
    Public Class ListBoxControl
        Inherits System.Windows.Forms.ListBox
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A progress bar whose EditValue is its value, up to Properties.Maximum.</summary>
    Public Class ProgressBarControl
        Inherits System.Windows.Forms.ProgressBar
        Public ReadOnly Property Properties As New Repository.RepositoryItemProgressBar(Me)
        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(ByVal value As Object)
                Me.Value = CInt(value)
            End Set
        End Property
    End Class

    Partial Public Class LabelControl
        ''' <summary>DevExpress border styles: NoBorder draws none, the others a single line.</summary>
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, DevExpress.XtraEditors.Controls.BorderStyles.Default)
            End Get
            Set(ByVal value As DevExpress.XtraEditors.Controls.BorderStyles)
                MyBase.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        ''' <summary>Appearance.BackColor and ForeColor, where set, are the label's colours, as in DevExpress.</summary>
        Public Overrides Property BackColor As Color
            Get
                Dim c As Color = If(Appearance Is Nothing, Nothing, Appearance.BackColor)
                Return If(c.IsEmpty, MyBase.BackColor, c)
            End Get
            Set(ByVal value As Color)
                If Appearance IsNot Nothing Then Appearance.BackColor = value
                MyBase.BackColor = value
            End Set
        End Property
        Public Overrides Property ForeColor As Color
            Get
                Dim c As Color = If(Appearance Is Nothing, Nothing, Appearance.ForeColor)
                Return If(c.IsEmpty, MyBase.ForeColor, c)
            End Get
            Set(ByVal value As Color)
                If Appearance IsNot Nothing Then Appearance.ForeColor = value
                MyBase.ForeColor = value
            End Set
        End Property
    End Class

    Partial Public Class PanelControl
        ''' <summary>DevExpress border styles: NoBorder draws none, the others a single line.</summary>
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None, DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, DevExpress.XtraEditors.Controls.BorderStyles.Default)
            End Get
            Set(ByVal value As DevExpress.XtraEditors.Controls.BorderStyles)
                MyBase.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        ''' <summary>Appearance.BackColor, where set, is the panel's colour, as in DevExpress.</summary>
        Public Overrides Property BackColor As Color
            Get
                Dim c As Color = If(Appearance Is Nothing, Nothing, Appearance.BackColor)
                Return If(c.IsEmpty, MyBase.BackColor, c)
            End Get
            Set(ByVal value As Color)
                If Appearance IsNot Nothing Then Appearance.BackColor = value
                MyBase.BackColor = value
            End Set
        End Property
    End Class

    ''' <summary>A combo box raises EditValueChanged when its selection changes.</summary>
    Partial Public Class ComboBoxEdit
        Public Event EditValueChanged As EventHandler
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        Private ReadOnly _owner As System.Windows.Forms.ProgressBar
        Public Sub New(ByVal owner As System.Windows.Forms.ProgressBar)
            _owner = owner
        End Sub
        Public Property Maximum As Integer
            Get
                Return _owner.Maximum
            End Get
            Set(ByVal value As Integer)
                _owner.Maximum = value
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        NoBorder
        [Default]
        UltraFlat
        Simple
        HotFlat
    End Enum

End Namespace

' ---- Label designer
Namespace DevExpress.XtraEditors

    Public Enum SplitPanelVisibility
        Both
        Panel1
        Panel2
    End Enum

    Partial Public Class ListBoxControl
        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property
        ''' <summary>Without a DataSource, the selected item itself.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return If(DataSource Is Nothing, SelectedItem, MyBase.SelectedValue)
            End Get
            Set(ByVal value As Object)
                MyBase.SelectedValue = value
            End Set
        End Property
    End Class

    ''' <summary>A CheckedListBox (its CheckedIndices live) that SortOrder Ascending or Descending sorts by text.</summary>
    Public Class BaseCheckedListBoxControl
        Inherits System.Windows.Forms.CheckedListBox
        Public Property SortOrder As SortOrder
            Get
                Return If(Sorted, SortOrder.Ascending, SortOrder.None)
            End Get
            Set(ByVal value As SortOrder)
                ' In this stub, Descending sorts the list ascending and then reads back as
                ' Ascending. DevExpress sorts the list in descending order.
                Sorted = (value <> SortOrder.None)
            End Set
        End Property
    End Class

    ''' <summary>A checked list of CheckedListBoxItems (Items(i).CheckState); CheckedItems and
    ''' SelectedItems hold the values. ItemCheck is raised after a state has changed.</summary>
    Public Class CheckedListBoxControl
        Inherits BaseCheckedListBoxControl
        Implements System.ComponentModel.ISupportInitialize
        Private ReadOnly _pending As New Queue(Of Controls.ItemCheckEventArgs)
        Public Shadows ReadOnly Property Items As Controls.CheckedListBoxItemCollection
        Public Shadows Event ItemCheck As Controls.ItemCheckEventHandler

        Public Sub New()
            Items = New Controls.CheckedListBoxItemCollection(Me)
        End Sub

        Friend ReadOnly Property BaseItems As System.Windows.Forms.CheckedListBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Public ReadOnly Property ItemCount As Integer
            Get
                Return MyBase.Items.Count
            End Get
        End Property

        Protected Overrides Sub OnItemCheck(ByVal e As System.Windows.Forms.ItemCheckEventArgs)
            MyBase.OnItemCheck(e)
            _pending.Enqueue(New Controls.ItemCheckEventArgs(e.Index, e.NewValue))
        End Sub

        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            MyBase.WndProc(m)
            RaisePending()
        End Sub

        Friend Sub SetState(ByVal index As Integer, ByVal state As CheckState)
            SetItemCheckState(index, state)
            RaisePending()
        End Sub

        Private Sub RaisePending()
            ' Dequeued first: RaiseEvent reads its arguments only when there is a handler.
            While _pending.Count > 0
                Dim e As Controls.ItemCheckEventArgs = _pending.Dequeue()
                RaiseEvent ItemCheck(Me, e)
            End While
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Delegate Sub ItemCheckEventHandler(ByVal sender As Object, ByVal e As ItemCheckEventArgs)

    Public Class ItemCheckEventArgs
        Inherits System.EventArgs
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property State As CheckState
        Public Sub New(ByVal index As Integer, ByVal state As CheckState)
            Me.Index = index
            Me.State = state
        End Sub
    End Class

    ''' <summary>An item of a checked list: its value and, once in a list, that list's check state.</summary>
    Public Class CheckedListBoxItem
        Private _state As CheckState
        Friend Owner As DevExpress.XtraEditors.CheckedListBoxControl
        Friend Index As Integer
        Public Property Value As Object
        Public Sub New(ByVal value As Object, Optional ByVal state As CheckState = CheckState.Unchecked)
            Me.Value = value
            _state = state
        End Sub
        Public Property CheckState As CheckState
            Get
                Return If(Owner Is Nothing, _state, Owner.GetItemCheckState(Index))
            End Get
            Set(ByVal value As CheckState)
                If Owner Is Nothing Then _state = value Else Owner.SetState(Index, value)
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString)
        End Function
    End Class

    Public Class CheckedListBoxItemCollection
        Private ReadOnly _owner As DevExpress.XtraEditors.CheckedListBoxControl
        Public Sub New(ByVal owner As DevExpress.XtraEditors.CheckedListBoxControl)
            _owner = owner
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _owner.BaseItems.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As CheckedListBoxItem
            Get
                ' Each read builds a new item, so identity checks between reads fail and setting
                ' its Value leaves the list unchanged; only CheckState writes through. DevExpress
                ' returns the item stored in the list.
                Dim myItem As New CheckedListBoxItem(_owner.BaseItems(index))
                myItem.Owner = _owner
                myItem.Index = index
                Return myItem
            End Get
        End Property
        ''' <summary>Adds a value, or a CheckedListBoxItem's value with its check state.</summary>
        Public Function Add(ByVal value As Object, Optional ByVal state As CheckState = CheckState.Unchecked) As Integer
            If TypeOf value Is CheckedListBoxItem Then
                state = CType(value, CheckedListBoxItem).CheckState
                value = CType(value, CheckedListBoxItem).Value
            End If
            Return _owner.BaseItems.Add(value, state)
        End Function
        Public Sub AddRange(ByVal items() As CheckedListBoxItem)
            For Each myItem As CheckedListBoxItem In items
                Add(myItem.Value, myItem.CheckState)
            Next
        End Sub
        Public Sub Clear()
            _owner.BaseItems.Clear()
        End Sub
    End Class

End Namespace

' ---- Top menu and shortcuts
Namespace DevExpress.XtraEditors

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    ''' <summary>A label sizes itself to its text unless AutoSizeMode is None or Vertical.</summary>
    Partial Public Class LabelControl
        Private _autoSizeMode As LabelAutoSizeMode
        Public Sub New()
            AutoSize = True
        End Sub
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(ByVal value As LabelAutoSizeMode)
                _autoSizeMode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
            End Set
        End Property
    End Class

    Public Enum ImageAlignToText
        None
        TopCenter
        LeftCenter
    End Enum

    ''' <summary>A list box of ImageListBoxItems; the item's image index is its place in ImageList.</summary>
    Public Class ImageListBoxControl
        Inherits System.Windows.Forms.ListBox
        Implements System.ComponentModel.ISupportInitialize
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
        ''' <summary>
        ''' This stub keeps the image list but draws no image beside the items. DevExpress draws the
        ''' ImageList entry at each item's ImageIndex.
        ''' </summary>
        Public Property ImageList As Object
    End Class

    ''' <summary>A text edit raises EditValueChanged when its text changes.</summary>
    Partial Public Class TextEdit
        Public Event EditValueChanged As EventHandler
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Class ImageListBoxItem
        Public Property Value As Object
        Public Property ImageIndex As Integer
        Public Sub New(ByVal myValue As Object, ByVal iImageIndex As Integer)
            Value = myValue
            ImageIndex = iImageIndex
        End Sub
        Public Overrides Function ToString() As String
            If Value IsNot Nothing Then Return Value.ToString
            Return "Icon " & (ImageIndex + 1)
        End Function
    End Class

End Namespace
