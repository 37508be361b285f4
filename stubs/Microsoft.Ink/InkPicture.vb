' Stand-in for Microsoft.Ink.InkPicture (Tablet PC SDK), which is Windows-only: a picture box on which
' the mouse or pen draws strokes into its Ink, or erases the strokes it passes over.
Public Class InkPicture
    Inherits PictureBox

    Private current As Stroke
    Private enabledForInk As Boolean = True

    Public ReadOnly Property Ink As New Ink
    Public Property MarginX As Integer
    Public Property MarginY As Integer
    Public Property EditingMode As InkOverlayEditingMode = InkOverlayEditingMode.Ink

    ''' <summary>The colour and width that the next stroke takes.</summary>
    Public ReadOnly Property DefaultDrawingAttributes As New DrawingAttributes

    Public Property InkEnabled As Boolean
        Get
            Return enabledForInk
        End Get
        Set(ByVal value As Boolean)
            enabledForInk = value
            current = Nothing
        End Set
    End Property

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If Not enabledForInk OrElse e.Button <> MouseButtons.Left Then Return
        If EditingMode = InkOverlayEditingMode.Ink Then
            current = New Stroke(DefaultDrawingAttributes.Clone())
            current.Points.Add(e.Location)
            Ink.Strokes.Add(current)
            Invalidate()
        Else
            EraseAt(e.Location)
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If current IsNot Nothing Then
            current.Points.Add(e.Location)
            Invalidate()
        ElseIf enabledForInk AndAlso EditingMode = InkOverlayEditingMode.Delete AndAlso e.Button = MouseButtons.Left Then
            EraseAt(e.Location)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        current = Nothing
    End Sub

    Private Sub EraseAt(ByVal p As Point)
        If Ink.DeleteStrokesAt(p) Then Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        MyBase.OnPaint(pe)
        Ink.Draw(pe.Graphics)
    End Sub

End Class
