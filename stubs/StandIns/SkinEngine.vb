' Stand-in for the IrisSkin vendor library's SkinEngine, which no registry serves: a plain component
' that holds the properties MainForm sets. It reads no skin file and draws nothing.
Namespace Sunisoft.IrisSkin
    Public Class SkinEngine
        Inherits System.ComponentModel.Component

        Public Property __DrawButtonFocusRectangle As Boolean
        Public Property DisabledButtonTextColor As System.Drawing.Color
        Public Property DisabledMenuFontColor As System.Drawing.Color
        Public Property InactiveCaptionColor As System.Drawing.Color
        Public Property SerialNumber As String
        Public Property SkinFile As String
    End Class
End Namespace
