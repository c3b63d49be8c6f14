' Stand-in for DevExpress.Utils: appearances that draw text, the drawing cache, display formats and
' image collections (blank images of ImageSize, as many as the code asks for).
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevExpress.Utils

    Public Class AppearanceObject
        Public Property Font As Font = SystemFonts.DefaultFont
        Public Property ForeColor As Color = Color.Black
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty

        ''' <summary>
        ''' Text is drawn with the default string format, so this appearance's text alignment,
        ''' trimming and wrapping options have no effect here, unlike the library's DrawString.
        ''' </summary>
        Public Sub DrawString(ByVal cache As Drawing.GraphicsCache, ByVal text As String, ByVal bounds As Rectangle, ByVal brush As Brush)
            cache.Graphics.DrawString(text, Font, brush, bounds)
        End Sub
        Public Sub DrawString(ByVal cache As Drawing.GraphicsCache, ByVal text As String, ByVal bounds As Rectangle)
            Using b As New SolidBrush(ForeColor)
                DrawString(cache, text, bounds, b)
            End Using
        End Sub
    End Class

    Public Enum FormatType
        None
        Numeric
        DateTime
        [Custom]
    End Enum

    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType = FormatType.None
    End Class

    ''' <summary>The designer's stream of images; the stand-in keeps none of it.</summary>
    Public Class ImageCollectionStreamer
        Public Sub New(ByVal stream As System.IO.Stream)
        End Sub
    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize
        Public Property ImageSize As Size = New Size(16, 16)
        Public Property ImageStream As ImageCollectionStreamer
        Public ReadOnly Property Images As New ImageList(Me)

        Public Sub New()
        End Sub
        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Class ImageList
            Inherits System.Collections.ObjectModel.Collection(Of Image)
            Private ReadOnly _owner As ImageCollection
            Public Sub New(ByVal owner As ImageCollection)
                _owner = owner
            End Sub
            ''' <summary>The image at index; blank images fill the collection up to it.</summary>
            Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As Image
                Get
                    While Count <= index
                        Add(New Bitmap(_owner.ImageSize.Width, _owner.ImageSize.Height))
                    End While
                    Return MyBase.Item(index)
                End Get
            End Property
        End Class
    End Class

End Namespace

Namespace DevExpress.Utils.Drawing

    Public Class GraphicsCache
        Public ReadOnly Property Graphics As Graphics
        Public Sub New(ByVal g As Graphics)
            Graphics = g
        End Sub
        ''' <summary>
        ''' Each call makes a new brush that nothing here keeps or disposes; the library's
        ''' GraphicsCache keeps its brushes and disposes them with the cache.
        ''' </summary>
        Public Function GetGradientBrush(ByVal rect As Rectangle, ByVal color1 As Color, ByVal color2 As Color, ByVal mode As LinearGradientMode) As Brush
            Return New LinearGradientBrush(rect, color1, color2, mode)
        End Function
        Public Function GetSolidBrush(ByVal color As Color) As Brush
            Return New SolidBrush(color)
        End Function
    End Class

End Namespace

' ---- Help desk
Namespace DevExpress.Utils

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

End Namespace

' ---- Machine processing lists
Namespace DevExpress.Utils

    Partial Public Class AppearanceObject
        Public Property GradientMode As System.Drawing.Drawing2D.LinearGradientMode
    End Class

End Namespace
