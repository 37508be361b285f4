' Stand-in for Microsoft.Ink.Ink (Tablet PC SDK), which is Windows-only: a list of strokes that can be
' saved to and loaded from Base64 text in this stand-in's own layout, drawn, and copied to the clipboard.
Imports System.IO
Imports System.Text

Public Class Ink

    ' Layout before Base64: the magic, the stroke count, then per stroke its ARGB colour, its width
    ' in ink units, its point count and the points' X and Y in pixels of the pad.
    Private Shared ReadOnly Magic As Byte() = Encoding.ASCII.GetBytes("INK1")

    Friend ReadOnly Strokes As New List(Of Stroke)

    Public Function Save(ByVal format As PersistenceFormat) As Byte()
        Dim data As New MemoryStream
        Dim writer As New BinaryWriter(data)
        writer.Write(Magic)
        writer.Write(Strokes.Count)
        For Each s As Stroke In Strokes
            writer.Write(s.Attributes.Color.ToArgb())
            writer.Write(s.Attributes.Width)
            writer.Write(s.Points.Count)
            For Each p As Point In s.Points
                writer.Write(p.X)
                writer.Write(p.Y)
            Next
        Next
        writer.Flush()
        Return Encoding.ASCII.GetBytes(Convert.ToBase64String(data.ToArray()))
    End Function

    ''' <summary>Replaces the strokes with those saved in the bytes; throws when they are not such ink.</summary>
    Public Sub Load(ByVal bytes As Byte())
        Dim data As Byte() = Convert.FromBase64String(Encoding.ASCII.GetString(bytes))
        Dim reader As New BinaryReader(New MemoryStream(data))
        If data.Length < Magic.Length OrElse Not reader.ReadBytes(Magic.Length).SequenceEqual(Magic) Then
            Throw New FormatException("The data is not ink.")
        End If
        Dim loaded As New List(Of Stroke)
        Dim count As Integer = reader.ReadInt32()
        If count < 0 Then Throw New FormatException("Bad stroke count.")
        For i As Integer = 1 To count
            Dim attributes As New DrawingAttributes
            attributes.Color = Color.FromArgb(reader.ReadInt32())
            attributes.Width = reader.ReadSingle()
            Dim points As Integer = reader.ReadInt32()
            If points < 1 OrElse points > (data.Length - reader.BaseStream.Position) \ 8 Then
                Throw New FormatException("Bad point count.")
            End If
            Dim s As New Stroke(attributes)
            For j As Integer = 1 To points
                s.Points.Add(New Point(reader.ReadInt32(), reader.ReadInt32()))
            Next
            loaded.Add(s)
        Next
        If reader.BaseStream.Position <> data.Length Then Throw New FormatException("Data after the ink.")
        Strokes.Clear()
        Strokes.AddRange(loaded)
    End Sub

    Public Sub DeleteStrokes()
        Strokes.Clear()
    End Sub

    ''' <summary>
    ''' Puts a picture of the strokes on the clipboard, as a bitmap and as RTF holding that bitmap,
    ''' which is the form that RichTextBox.Paste inserts under Mono.
    ''' </summary>
    Public Sub ClipboardCopy(ByVal format As InkClipboardFormats, ByVal mode As InkClipboardModes)
        Dim bounds As Rectangle = Rectangle.Empty
        For Each s As Stroke In Strokes
            Dim r As Rectangle = s.Bounds()
            bounds = If(bounds.IsEmpty, r, Rectangle.Union(bounds, r))
        Next
        If bounds.IsEmpty Then bounds = New Rectangle(0, 0, 16, 16)

        Dim picture As New Bitmap(bounds.Width, bounds.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.White)
            g.TranslateTransform(-bounds.X, -bounds.Y)
            Draw(g)
        End Using

        Dim png As New MemoryStream
        picture.Save(png, Imaging.ImageFormat.Png)
        Dim rtf As New StringBuilder("{\rtf1\ansi{\pict\pngblip")
        rtf.AppendFormat("\picw{0}\pich{1}\picwgoal{2}\pichgoal{3} ", bounds.Width, bounds.Height, bounds.Width * 15, bounds.Height * 15)
        For Each b As Byte In png.ToArray()
            rtf.Append(b.ToString("x2"))
        Next
        rtf.Append("}}")

        Dim data As New DataObject
        data.SetData(DataFormats.Bitmap, picture)
        data.SetData(DataFormats.Rtf, rtf.ToString())
        Clipboard.SetDataObject(data, True)
    End Sub

    Friend Sub Draw(ByVal g As Graphics)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        For Each s As Stroke In Strokes
            s.Draw(g)
        Next
    End Sub

    ''' <summary>Removes the strokes that pass over the point; returns whether any was removed.</summary>
    Friend Function DeleteStrokesAt(ByVal p As Point) As Boolean
        Return Strokes.RemoveAll(Function(s) s.Touches(p)) > 0
    End Function

End Class

Friend Class Stroke

    Public ReadOnly Attributes As DrawingAttributes
    Public ReadOnly Points As New List(Of Point)

    Public Sub New(ByVal attributes As DrawingAttributes)
        Me.Attributes = attributes
    End Sub

    ''' <summary>The pen width in pixels at 96 dots per inch; ink units are 0.01 mm.</summary>
    Private Function PenWidth() As Single
        Return Math.Max(1.0F, Attributes.Width * 96.0F / 2540.0F)
    End Function

    Public Function Bounds() As Rectangle
        Dim left As Integer = Points.Min(Function(p) p.X), top As Integer = Points.Min(Function(p) p.Y)
        Dim r As New Rectangle(left, top, Points.Max(Function(p) p.X) - left + 1, Points.Max(Function(p) p.Y) - top + 1)
        Dim margin As Integer = CInt(Math.Ceiling(PenWidth() / 2)) + 2
        r.Inflate(margin, margin)
        Return r
    End Function

    Public Sub Draw(ByVal g As Graphics)
        Dim w As Single = PenWidth()
        If Points.Count = 1 Then
            Using b As New SolidBrush(Attributes.Color)
                g.FillEllipse(b, Points(0).X - w / 2, Points(0).Y - w / 2, w, w)
            End Using
            Return
        End If
        Using pen As New Pen(Attributes.Color, w)
            pen.StartCap = Drawing2D.LineCap.Round
            pen.EndCap = Drawing2D.LineCap.Round
            pen.LineJoin = Drawing2D.LineJoin.Round
            g.DrawLines(pen, Points.ToArray())
        End Using
    End Sub

    ''' <summary>Whether the point lies on the stroke, within half its width and a few pixels.</summary>
    Public Function Touches(ByVal p As Point) As Boolean
        Dim reach As Double = PenWidth() / 2 + 3
        For i As Integer = 0 To Points.Count - 1
            Dim a As Point = Points(i), b As Point = Points(Math.Min(i + 1, Points.Count - 1))
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim t As Double = 0
            If dx <> 0 OrElse dy <> 0 Then
                t = Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / (dx * dx + dy * dy)))
            End If
            Dim ex As Double = a.X + t * dx - p.X, ey As Double = a.Y + t * dy - p.Y
            If ex * ex + ey * ey <= reach * reach Then Return True
        Next
        Return False
    End Function

End Class
