''' <summary>
''' Event data holding a single color, a text message or a list of colors, depending on the
''' constructor used; the other fields keep their defaults.
''' </summary>
Public Class PaletteControl_new_EventArgs
    Inherits EventArgs

    Public pColor As Color
    Public notify As String
    Public allColors As ArrayList

    Sub New(ByVal Color As System.Drawing.Color)
        pColor = Color
    End Sub

    Sub New(ByVal Message As String)
        notify = Message
    End Sub

    Sub New(ByVal Colors As ArrayList)
        allColors = Colors
    End Sub

End Class
