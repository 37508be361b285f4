' Stand-in for Microsoft.Ink.DrawingAttributes (Tablet PC SDK): the pen that new strokes are drawn with.
Public Class DrawingAttributes

    ''' <summary>Pen width in ink units of 0.01 mm.</summary>
    Public Property Width As Single = 53.0F
    Public Property Color As Color = Color.Black
    Public Property IgnorePressure As Boolean

    Friend Function Clone() As DrawingAttributes
        Return DirectCast(MemberwiseClone(), DrawingAttributes)
    End Function

End Class
