' Stand-in for DevExpress.XtraNavBar: a column of item links.
Namespace DevExpress.XtraNavBar

    ''' <summary>
    ''' Items are plain child controls here, not grouped links.
    ''' </summary>
    Public Class NavBarControl
        Inherits System.Windows.Forms.FlowLayoutPanel
        Public Sub New()
            FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        End Sub
    End Class

    Public Class NavBarItem
        Inherits System.Windows.Forms.LinkLabel
        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
                AutoSize = True
            End Set
        End Property
    End Class

End Namespace
