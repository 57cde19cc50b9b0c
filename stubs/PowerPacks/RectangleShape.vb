' Stand-in for the Visual Basic PowerPacks shape library, which no registry serves: only the
' members that frm_Main's designer sets. The shape is not placed in a container there, so it
' draws nothing; this class only holds what the designer gives it.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    Public Class RectangleShape
        Public Property Anchor As System.Windows.Forms.AnchorStyles
        Public Property BackColor As System.Drawing.Color
        Public Property BackStyle As BackStyle
        Public Property BorderWidth As Integer
        Public Property CornerRadius As Integer
        Public Property Location As System.Drawing.Point
        Public Property Name As String
        Public Property Size As System.Drawing.Size
    End Class

End Namespace
