''' <summary>
''' The label designer's preview window: the designer clears its controls, adds its own buttons and
''' paints the label on it.
''' </summary>
Public Class frmImageView
End Class
