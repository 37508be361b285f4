' A chat channel window that pairs a typed-text box and nick list with an ink canvas, sending
' everything out through ParentFrm. Typed lines go through processCommand to
' ParentFrm.HandleUserCommand. Drawn ink is serialized by InkToXML for ParentFrm.SendInkXML.
' Incoming ink enters through DrawInkXML, is marshalled onto the form's thread by Invoke into
' DrawTheInk, and is pasted into txtChat as a clipboard bitmap. The sent-line history (sLastChat,
' iLastChatIndex) is shared by the key handler and CmdScrollBar, and iNumImages counts both sent
' and received images. Option Compare Text makes every string comparison here case-insensitive, so
' "/CLEAR" matches "/clear".
Option Compare Text

Public Class formChannel

    Public ParentFrm As cmdLog
    Public sModes As String
    Public sTopic As String
    Public sChannel As String
    ''' <summary>
    ''' Counts ink images pasted into txtChat since the last trim; both butSendInk_Click and
    ''' DrawTheInk raise it, and it is halved once it reaches 20.
    ''' </summary>
    Private iNumImages As Integer = 0
    ''' <summary>
    ''' receivedInk and sInkFrom carry data from DrawInkXML to DrawTheInk across Invoke; each new
    ''' DrawInkXML call overwrites them.
    ''' </summary>
    Private receivedInk As Microsoft.Ink.Ink
    Private sInkFrom As String
    ''' <summary>
    ''' The bound 20 gives 21 slots (0 to 20). The newest sent line is always at index 20 and the
    ''' oldest at index 0.
    ''' </summary>
    Private sLastChat(20) As String
    Private iLastChatIndex As Integer = 0

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub formChannel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSend.Focus()

        sModes = ""
        sTopic = ""
        sChannel = ""

        Dim i As Integer
        ' Unused history slots hold "" rather than Nothing, so browsing past the real entries
        ' shows an empty box.
        For i = 0 To sLastChat.Length - 1
            sLastChat(i) = ""
        Next

        'Ink stuff
        ' Set a couple drawing attributes.
        InkPicture1.DefaultDrawingAttributes.Width = 50.0F
        InkPicture1.Enabled = True
        InkPicture1.DefaultDrawingAttributes.Color = Color.Black
        InkPicture1.DefaultDrawingAttributes.IgnorePressure = False

    End Sub

    Private Sub formChannel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The nick list and chat box fill the height left above TabControl1, and the chat box
        ' takes the width right of the nick list. For example, a 600-high form with a 100-high tab
        ' control gives both a height of 465.
        listNicks.Height = Me.Height - TabControl1.Height - 35
        txtChat.Height = listNicks.Height
        txtChat.Left = listNicks.Width + 2
        txtChat.Width = Me.Width - txtChat.Left - 8
        TabControl1.Width = Me.Width - 10
        TabControl1.Top = txtChat.Height + 5

        ' txtSend takes whatever width the three buttons leave. CmdScrollBar and butSendText are
        ' then placed in a row to its right with 5-pixel gaps.
        txtSend.Width = TabControl1.Width - Button1.Width - CmdScrollBar.Width - butSendText.Width - 30
        CmdScrollBar.Left = txtSend.Width + txtSend.Left + 5
        butSendText.Left = CmdScrollBar.Width + CmdScrollBar.Left + 5

    End Sub

    Public Sub PutUpText(ByVal strText As String, ByVal theColor As System.Drawing.Color)
        modColorText.PutUpText(strText, txtChat, theColor, False)
    End Sub

    Private Sub processCommand()
        ' /clear is handled locally and never reaches ParentFrm; it also resets the chat box
        ' scroll state.
        If txtSend.Text = "/clear" Then
            txtChat.Clear()
            modColorText.ResetScroll(txtChat.Handle)
        ElseIf Mid(txtSend.Text, 1, 1) = "/" Then
            ParentFrm.HandleUserCommand(txtSend.Text)
        ElseIf txtSend.Text <> "" Then
            ' Plain text is wrapped as a /msg to the first space-separated word of the window
            ' caption. For example, caption "#chat x" and text "hi" give "/msg #chat hi".
            Dim result() As String
            result = Split(Me.Text, " ")
            ParentFrm.HandleUserCommand("/msg " & result(0) & " " & txtSend.Text)
        End If

        ' The history shifts down by one, dropping slot 0, and the new line goes into the last
        ' slot. Empty sends are not recorded.
        If txtSend.Text <> "" Then
            'save a copy of what we sent off
            Dim i As Integer
            For i = 0 To sLastChat.Length - 2
                sLastChat(i) = sLastChat(i + 1)
            Next
            sLastChat(sLastChat.Length - 1) = txtSend.Text
            ' With the index at 0, the next Up step moves to -1, wraps to 20 and so shows the line
            ' just sent.
            iLastChatIndex = 0
        End If

        txtSend.Clear()
        txtSend.Select()
    End Sub

    Private Sub txtSend_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSend.KeyDown
        ' Setting Handled keeps the Enter and arrow keys from also acting on the text box itself.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            processCommand()
        ElseIf e.KeyCode = Keys.Up Then
            ' Up walks back through history and wraps from 0 to the last slot. Down walks forward
            ' and wraps from 21 to 0, so the walk cycles through all 21 slots.
            iLastChatIndex = iLastChatIndex - 1
            If iLastChatIndex = -1 Then iLastChatIndex = sLastChat.Length - 1

            'Put up the last text that we sent off
            txtSend.Text = sLastChat(iLastChatIndex)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            iLastChatIndex = iLastChatIndex + 1
            If iLastChatIndex = sLastChat.Length Then iLastChatIndex = 0

            'Put up the last text that we sent off
            txtSend.Text = sLastChat(iLastChatIndex)
            e.Handled = True
        End If
    End Sub

    Private Sub butSendText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendText.Click
        processCommand()
    End Sub

    Private Sub formChannel_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The PART is written straight to ParentFrm.wsClient as raw bytes, with its own line
        ' ending, rather than going through HandleUserCommand.
        ParentFrm.wsClient.SendData(ParentFrm.wsClient.StringToBytes("PART " & Me.sChannel & vbNewLine))
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim result As String
        ' A cancelled or empty InputBox returns "", which skips the join. A name without a leading
        ' "#" gets one, so "foo" becomes "/join #foo".
        result = InputBox("Enter channel to join", "Join New Channel", "#TabletChat")

        If result <> "" Then
            If (Mid(result, 1, 1) <> "#") Then
                result = "#" & result
            End If

            ParentFrm.HandleUserCommand("/join " & result)
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Nick list entries may carry an "@" or "+" prefix. One leading marker is stripped, so
        ' "@bob" becomes "bob" before the command is built.
        Dim sNick As String = listNicks.SelectedItem

        If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
            sNick = Mid(sNick, 2)
        End If

        ParentFrm.HandleUserCommand("/whois " & sNick & vbNewLine)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim sNick As String = listNicks.SelectedItem

        If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
            sNick = Mid(sNick, 2)
        End If

        ' Grants operator status on this channel to the selected nick. The command text ends with
        ' vbNewLine, unlike the typed commands.
        ParentFrm.HandleUserCommand("/mode " & Me.sChannel & " +o " & sNick & vbNewLine)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim sNick As String = listNicks.SelectedItem

        If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
            sNick = Mid(sNick, 2)
        End If

        ' Kicks the selected nick from this channel.
        ParentFrm.HandleUserCommand("/kick " & Me.sChannel & " " & sNick & vbNewLine)
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim sNick As String = listNicks.SelectedItem

        If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
            sNick = Mid(sNick, 2)
        End If

        ' Removes operator status from the selected nick.
        ParentFrm.HandleUserCommand("/mode " & Me.sChannel & " -o " & sNick & vbNewLine)
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim sNick As String = listNicks.SelectedItem

        If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
            sNick = Mid(sNick, 2)
        End If

        ' Grants voice to the selected nick; MenuItem6 below removes it.
        ParentFrm.HandleUserCommand("/mode " & Me.sChannel & " +v " & sNick & vbNewLine)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim sNick As String = listNicks.SelectedItem

        If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
            sNick = Mid(sNick, 2)
        End If

        ParentFrm.HandleUserCommand("/mode " & Me.sChannel & " -v " & sNick & vbNewLine)
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ' Sends a bare mode command for this channel with no flags or nick.
        ParentFrm.HandleUserCommand("/mode " & Me.sChannel & vbNewLine)
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' Sends mode "+b" for this channel with no nick or mask after it.
        ParentFrm.HandleUserCommand("/mode " & Me.sChannel & " +b " & vbNewLine)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim result As String
        result = InputBox("Enter new topic", "Set Topic", "")

        ' A cancelled or empty topic sends nothing.
        If result <> "" Then
            ParentFrm.HandleUserCommand("/topic " & Me.sChannel & " " & result & vbNewLine)
        End If
    End Sub

    Private Sub listNicks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listNicks.DoubleClick
        Dim sNick As String
        sNick = listNicks.SelectedItem

        ' Double-clicking an empty area yields no nick and opens nothing.
        If sNick <> "" Then

            If Mid(sNick, 1, 1) = "@" Or Mid(sNick, 1, 1) = "+" Then
                sNick = Mid(sNick, 2)
            End If

            Dim PrivMsgForm As formPrivMsg

            ' The private-message form is created through the MDI parent, which must be a Form1.
            ' It is handed ParentFrm so it sends through the same connection.
            PrivMsgForm = CType(Me.MdiParent, Form1).CreatePrivMsgForm(sNick)
            PrivMsgForm.ParentFrm = Me.ParentFrm

            PrivMsgForm.Show()
        End If
    End Sub

    Private Sub butDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDraw.Click
        InkPicture1.InkEnabled = False
        InkPicture1.EditingMode = Microsoft.Ink.InkOverlayEditingMode.Ink
        InkPicture1.InkEnabled = True

        ' Popup flat style marks whichever of the two mode buttons is active.
        butDraw.FlatStyle = FlatStyle.Popup
        butErase.FlatStyle = FlatStyle.Standard
    End Sub

    Private Sub butErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butErase.Click
        InkPicture1.InkEnabled = False
        InkPicture1.EditingMode = Microsoft.Ink.InkOverlayEditingMode.Delete
        InkPicture1.InkEnabled = True

        butDraw.FlatStyle = FlatStyle.Standard
        butErase.FlatStyle = FlatStyle.Popup
    End Sub

    Private Sub butColorChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butColorChooser.Click
        Dim dlg As New ColorDialog
        ' The dialog opens on the chooser button's current color. The preset buttons below keep
        ' that button's color in step with the pen color.
        dlg.Color = butColorChooser.BackColor
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            butColorChooser.BackColor = dlg.Color
            InkPicture1.DefaultDrawingAttributes.Color = dlg.Color
        End If

    End Sub

    Private Sub butRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRed.Click
        butColorChooser.BackColor = Color.Red
        InkPicture1.DefaultDrawingAttributes.Color = Color.Red
    End Sub

    Private Sub butOrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOrange.Click
        butColorChooser.BackColor = Color.Orange
        InkPicture1.DefaultDrawingAttributes.Color = Color.Orange
    End Sub

    Private Sub butYellow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butYellow.Click
        butColorChooser.BackColor = Color.Yellow
        InkPicture1.DefaultDrawingAttributes.Color = Color.Yellow
    End Sub

    Private Sub butGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGreen.Click
        butColorChooser.BackColor = Color.Green
        InkPicture1.DefaultDrawingAttributes.Color = Color.Green
    End Sub

    Private Sub butBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBlue.Click
        butColorChooser.BackColor = Color.Blue
        InkPicture1.DefaultDrawingAttributes.Color = Color.Blue
    End Sub

    Private Sub butViolet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butViolet.Click
        butColorChooser.BackColor = Color.Violet
        InkPicture1.DefaultDrawingAttributes.Color = Color.Violet
    End Sub

    Private Sub butWhite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butWhite.Click
        butColorChooser.BackColor = Color.White
        InkPicture1.DefaultDrawingAttributes.Color = Color.White
    End Sub

    Private Sub butBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBlack.Click
        butColorChooser.BackColor = Color.Black
        InkPicture1.DefaultDrawingAttributes.Color = Color.Black
    End Sub

    Private Sub butSendInk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSendInk.Click
        ' The ink is sent before anything else. It is then echoed locally by copying it to the
        ' clipboard as a bitmap and pasting it into txtChat, which replaces whatever the clipboard
        ' held.
        ParentFrm.SendInkXML(Me.sChannel, InkToXML())

        'put it up here
        ' Draw it
        InkPicture1.Ink.ClipboardCopy(Microsoft.Ink.InkClipboardFormats.Bitmap, Microsoft.Ink.InkClipboardModes.Default)
        PutUpText("<" & ParentFrm.sNickname & " inks> " & vbNewLine, Color.Green)

        ' ReadOnly is lifted only around the paste so the bitmap can be inserted. The trailing
        ' white line separates the image from the next text.
        txtChat.ReadOnly = False
        txtChat.Paste()
        PutUpText("  " & vbNewLine, Color.White)
        txtChat.ReadOnly = True

        ' Delete it all from the window
        InkPicture1.InkEnabled = False
        ' The strokes are deleted only after both sending and echoing, leaving an empty canvas for
        ' the next drawing.
        InkPicture1.Ink.DeleteStrokes()
        InkPicture1.InkEnabled = True
        InkPicture1.Refresh()


        iNumImages = iNumImages + 1

        ' After 20 images, half the chat text is deleted starting at character 1, so the first
        ' character is kept. For example, a TextLength of 1000 removes characters 1 to 500. The
        ' counter then drops from 20 to 10.
        If iNumImages >= 20 Then
            txtChat.ReadOnly = False
            txtChat.Select(1, CInt(txtChat.TextLength / 2))
            txtChat.SelectedText = ""

            'scroll to next bottom
            ScrollToBottom(txtChat.Handle, txtChat.Height)

            txtChat.ReadOnly = True

            iNumImages = CInt(iNumImages / 2)
        End If

        ' A full collection is forced and the method waits for finalizers after every image, which
        ' blocks the UI thread while it runs.
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    Public Sub DrawInkXML(ByVal sFrom As String, ByVal sXML As String)
        ' The sender's base64 string is turned back into bytes for Ink.Load. Drawing is then run
        ' on the form's thread through Invoke.
        Dim UTF8enc As New System.Text.UTF8Encoding
        receivedInk = New Microsoft.Ink.Ink
        sInkFrom = sFrom

        Try
            receivedInk.Load(UTF8enc.GetBytes(sXML))

            Dim myDelegate As New MethodInvoker(AddressOf DrawTheInk)
            Me.Invoke(myDelegate)
        Catch ex As Exception
            PutUpText("<" & sFrom & " tried to ink a message, but it was corrupted.>", Color.Red)
        End Try
    End Sub


    Private Sub DrawTheInk()
        ' Pastes the received image the same way as the local echo, but with a black header and no
        ' canvas clearing. It shares the same 20-image trim.
        receivedInk.ClipboardCopy(Microsoft.Ink.InkClipboardFormats.Bitmap, Microsoft.Ink.InkClipboardModes.Default)
        PutUpText("<" & sInkFrom & " inks> " & vbNewLine, Color.Black)

        txtChat.ReadOnly = False
        txtChat.Paste()
        PutUpText("  " & vbNewLine, Color.White)
        txtChat.ReadOnly = True

        iNumImages = iNumImages + 1

        If iNumImages >= 20 Then
            txtChat.ReadOnly = False
            txtChat.Select(1, CInt(txtChat.TextLength / 2))
            txtChat.SelectedText = ""

            'scroll to next bottom
            ScrollToBottom(txtChat.Handle, txtChat.Height)

            txtChat.ReadOnly = True

            iNumImages = CInt(iNumImages / 2)
        End If

        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()

    End Sub

    Public Function InkToXML() As String
        'convert to xml
        Dim UTF8enc As New System.Text.UTF8Encoding
        ' The base64 format is plain ASCII, so decoding it as UTF-8 gives the text string that
        ' DrawInkXML turns back into bytes.
        Dim buffer() As Byte = InkPicture1.Ink.Save(Microsoft.Ink.PersistenceFormat.Base64InkSerializedFormat)
        Return UTF8enc.GetString(buffer)
    End Function

    Private Sub listNicks_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles listNicks.Resize
        txtChat.Height = listNicks.Height
    End Sub

    Private Sub CmdScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles CmdScrollBar.Scroll
        ' The scroll bar only acts when a scroll ends. A value of 0 steps back through history
        ' like Up, and 1 steps forward like Down; other values do nothing.
        If e.Type = ScrollEventType.EndScroll Then
            If e.NewValue = 0 Then
                iLastChatIndex = iLastChatIndex - 1
                If iLastChatIndex = -1 Then iLastChatIndex = sLastChat.Length - 1
                txtSend.Text = sLastChat(iLastChatIndex)
            ElseIf e.NewValue = 1 Then
                iLastChatIndex = iLastChatIndex + 1
                If iLastChatIndex = sLastChat.Length Then iLastChatIndex = 0
                txtSend.Text = sLastChat(iLastChatIndex)
            End If
        End If
    End Sub

    Private Sub TrackBarInkWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarInkWidth.ValueChanged
        ' The track bar value becomes the pen width directly, replacing the 50 set in Load.
        InkPicture1.DefaultDrawingAttributes.Width = TrackBarInkWidth.Value
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim p As New Point
        p.X = Button1.Left
        p.Y = Button1.Top
        ' The point is Button1's own Left and Top, applied relative to Button1 itself.
        ContextMenu3.Show(Button1, p)
    End Sub

    Private Sub CommandMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click, MenuItem12.Click, MenuItem13.Click, MenuItem14.Click, MenuItem15.Click, MenuItem16.Click, MenuItem17.Click, MenuItem18.Click, MenuItem19.Click, MenuItem20.Click, MenuItem21.Click, MenuItem22.Click, MenuItem23.Click, MenuItem24.Click, MenuItem25.Click
        ' A single handler serves all the command menu items. It puts the item's text into
        ' txtSend, adds a space or "#" where needed, and moves the caret to the end.
        Dim mi As MenuItem = CType(sender, MenuItem)
        If mi.Text = "/" Then
            txtSend.Text = "/"
        ElseIf mi.Text = "/join" Then
            txtSend.Text = "/join #"
        Else
            txtSend.Text = mi.Text & " "
        End If

        txtSend.Select(txtSend.Text.Length, 0)
        txtSend.ScrollToCaret()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Switching tabs resizes TabControl1 to fit that tab's content and then reruns the form
        ' layout. Tabs with other captions leave the height unchanged.
        If TabControl1.SelectedTab.Text = "Text" Then
            TabControl1.Height = txtSend.Height + 40
            formChannel_Resize(sender, e)
        ElseIf TabControl1.SelectedTab.Text = "Ink" Then
            TabControl1.Height = InkPicture1.Height + 40
            formChannel_Resize(sender, e)
        End If
    End Sub

End Class
