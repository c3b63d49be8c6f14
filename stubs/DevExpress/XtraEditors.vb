' Stand-in for DevExpress.XtraEditors: each editor is the plain Windows Forms control it looks like.
Namespace DevExpress.XtraEditors

    Public Class XtraForm
        Inherits System.Windows.Forms.Form
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
    End Class

    Public Class LabelControl
        Inherits System.Windows.Forms.Label
    End Class

    Public Class SimpleButton
        Inherits System.Windows.Forms.Button
        ''' <summary>An ImageCollection or ImageList; the stand-in shows no image.</summary>
        Public Shadows Property ImageList As Object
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
    Public Class TextEdit
        Inherits System.Windows.Forms.TextBox
        Public ReadOnly Property Properties As New Repository.RepositoryItemTextEdit
        Public Overridable Property EditValue As Object
            Get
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
        Protected Shown As String = "dd/MM/yyyy"
        Public Shadows ReadOnly Property Properties As New Repository.RepositoryItemDateEdit
        Public Overrides Property EditValue As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then value = If(IsDate(value), CDate(value), Nothing)
                If IsDBNull(value) Then value = Nothing
                _value = value
                _setting = True
                Text = If(value Is Nothing, "", Format(value, Shown))
                _setting = False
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
        Public Event EditValueChanged As EventHandler
        Protected Overridable Sub OnEditValueChanged(ByVal e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _setting Then Exit Sub
            _value = If(IsDate(Text), CDate(Text), Nothing)
            OnEditValueChanged(e)
        End Sub
    End Class

    ''' <summary>A date edit shown as a time of day (HH:mm:ss).</summary>
    Public Class TimeEdit
        Inherits DateEdit
        Public Sub New()
            Shown = "HH:mm:ss"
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

    ''' <summary>A combo box; Properties.Items are its items and EditValue its text.</summary>
    Public Class ComboBoxEdit
        Inherits System.Windows.Forms.ComboBox
        Public ReadOnly Property Properties As Repository.RepositoryItemComboBox
        Public Sub New()
            Properties = New Repository.RepositoryItemComboBox(Me)
        End Sub
        Public Property EditValue As Object
            Get
                Return If(SelectedItem, CObj(Text))
            End Get
            Set(ByVal value As Object)
                Dim i As Integer = If(value Is Nothing, -1, Items.IndexOf(value))
                If i >= 0 Then SelectedIndex = i Else SelectedIndex = -1 : Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
            End Set
        End Property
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
        Public ReadOnly Property Items As System.Windows.Forms.ComboBox.ObjectCollection
            Get
                Return _owner.Items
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
