' Stand-in for Microsoft.VisualBasic.PowerPacks.ShapeContainer, which is not to be had here: a plain
' control with no shapes, holding the layout members that ShutdownForm's designer sets.
Public Class ShapeContainer
    Inherits System.Windows.Forms.UserControl
End Class
