Module modColorText

    ''' <summary>
    ''' Appends the text at the end of the box in the colour (bold when bBold) and keeps the end in
    ''' view. From another thread it is handed to the box's own thread.
    ''' </summary>
    Public Sub PutUpText(ByVal strText As String, ByVal box As RichTextBox, ByVal theColor As Color, ByVal bBold As Boolean)

        If box.InvokeRequired Then
            box.BeginInvoke(New Action(Of String, RichTextBox, Color, Boolean)(AddressOf PutUpText), strText, box, theColor, bBold)
            Exit Sub
        End If

        'Each text ends a line. A lone CR, as a server line keeps, breaks the line here as on Windows.
        strText = strText.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        If Not strText.EndsWith(vbLf) Then strText &= vbLf

        box.Select(box.TextLength, 0)
        box.SelectionColor = theColor
        If bBold Then box.SelectionFont = New Font(box.Font, FontStyle.Bold)
        box.SelectedText = strText
        box.ScrollToCaret()

    End Sub

    ''' <summary>Scrolls the box with this window handle back to its top.</summary>
    Public Sub ResetScroll(ByVal hWnd As IntPtr)

        Dim box As RichTextBox = Control.FromHandle(hWnd)
        box.Select(0, 0)
        box.ScrollToCaret()

    End Sub

    ''' <summary>Shows the end of the box with this window handle.</summary>
    Public Sub ScrollToBottom(ByVal hWnd As IntPtr, ByVal iHeight As Integer)

        Dim box As RichTextBox = Control.FromHandle(hWnd)
        box.Select(box.TextLength, 0)
        box.ScrollToCaret()

    End Sub

End Module
