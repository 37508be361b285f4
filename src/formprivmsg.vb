Option Compare Text

Public Class formPrivMsg
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public ParentFrm As cmdLog

    Private iNumImages As Integer = 0           'How many ink images are shown in the textbox
    Private receivedInk As Microsoft.Ink.Ink    'An ink object for storing the received ink
    Private sInkFrom As String                  'The user which sent the ink object
    ''' <summary>
    ''' VB bounds are inclusive, so this holds 21 lines of history. The newest line is always at the
    ''' last index and the oldest at index 0.
    ''' </summary>
    Private sLastChat(20) As String
    Private iLastChatIndex As Integer = 0
    Private Sub formPrivMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set up the InkPicture
        InkPicture1.DefaultDrawingAttributes.Width = 50.0
        ' Width 50 matches TrackBarInkWidth's starting value, so the pen and slider agree before
        ' the slider is touched.
        InkPicture1.Enabled = True
        InkPicture1.DefaultDrawingAttributes.Color = Color.Black
        InkPicture1.DefaultDrawingAttributes.IgnorePressure = False

        Dim i As Integer
        For i = 0 To sLastChat.Length - 1
            sLastChat(i) = ""   'Clear out all the old lines of chat
        Next
        txtSend.Focus()
    End Sub

    Private Sub formPrivMsg_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'This resizes and moves the window elements around when the form gets resized

        TextBox1.Height = Me.Height - TabControl1.Height - 35
        TextBox1.Width = Me.Width - 10

        TabControl1.Width = TextBox1.Width
        TabControl1.Top = TextBox1.Height + 5

        ' Leaves room for the other controls and 30 pixels of gaps. For example, 528 - 16 - 16 -
        ' 48 - 30 = 418.
        txtSend.Width = TabControl1.Width - Button1.Width - CmdScrollBar.Width - butSend.Width - 30
        CmdScrollBar.Left = txtSend.Width + txtSend.Left + 5
        butSend.Left = CmdScrollBar.Width + CmdScrollBar.Left + 5
        txtSend.Focus()
    End Sub

    Public Sub PutUpText(ByVal strText As String, ByVal theColor As Drawing.Color)
        'Put up text in default font and color
        modColorText.PutUpText(strText, TextBox1, theColor, False)
    End Sub

    Private Sub butSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSend.Click
        processCommand()
    End Sub 'butSend_Click

    Private Sub txtSend_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSend.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            'User has pressed enter, so send the command
            e.Handled = True ' Swallow the Enter key
            'to avoid an annoying beep
            processCommand()
        ElseIf (e.KeyCode = Keys.Up) Then
            iLastChatIndex -= 1
            If iLastChatIndex = -1 Then
                iLastChatIndex = sLastChat.Length - 1
            End If
            txtSend.Text = sLastChat(iLastChatIndex)
            e.Handled = True
        ElseIf (e.KeyCode = Keys.Down) Then
            iLastChatIndex += 1
            If iLastChatIndex = sLastChat.Length Then
                iLastChatIndex = 0
            End If
            txtSend.Text = sLastChat(iLastChatIndex)
            e.Handled = True
        End If
    End Sub

    Private Sub processCommand()
        'User has pressed enter, so send the command

        Dim i As Integer

        ' Option Compare Text makes this match any case. Trim also allows surrounding spaces.
        If txtSend.Text.Trim = "/clear" Then    'Intercept the clear display command
            TextBox1.Clear()
            modColorText.ResetScroll(TextBox1.Handle)

        ElseIf Mid(txtSend.Text, 1, 1) = "/" Then
            'The command goes to the IRC channel
            ParentFrm.HandleUserCommand(txtSend.Text)

        Else
            'Pump it to the channel
            If txtSend.Text <> "" Then
                ' The window title holds the other user's nick, so plain text becomes "/msg nick
                ' text".
                ParentFrm.HandleUserCommand("/msg " & Me.Text & " " & txtSend.Text)
            End If
        End If

        'Now we have to store this in the array of text so we can retrieve
        'it when we press the up arrow
        If txtSend.Text <> "" Then
            'Shift all the texts down 1 to make room for the new one
            For i = 0 To sLastChat.Length - 2
                ' Shift everything one slot toward index 0. The oldest line drops off and the last
                ' slot is freed.
                sLastChat(i) = sLastChat(i + 1)
            Next
            sLastChat(sLastChat.Length - 1) = txtSend.Text
            ' Resetting to 0 makes the next Up step to -1, which wraps to the last slot. That
            ' recalls the line just sent.
            iLastChatIndex = 0
        End If

        'Clear the sending area
        txtSend.Clear()
        txtSend.Select()

    End Sub

    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        'When somebody clicks the chat window, give the focus to the input window
        txtSend.Focus()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim s As String = InputBox("Enter channel to join", "Join New Channel", "#TabletChat")
        If s <> "" Then
            ' Channel names need a leading "#". It is added when the user leaves it out.
            If Mid(s, 1, 1) <> "#" Then
                s = "#" & s
            End If
            ParentFrm.HandleUserCommand("/join " & s)
        End If
    End Sub

    Private Sub butDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDraw.Click
        'Go back to Draw mode
        InkPicture1.InkEnabled = False
        InkPicture1.EditingMode = Microsoft.Ink.InkOverlayEditingMode.Ink
        InkPicture1.InkEnabled = True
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
        'Show the colour dialog, and change the ink color
        Dim c As New ColorDialog()
        ' The dialog opens on the current pen colour, which butColorChooser's BackColor mirrors.
        c.Color = butColorChooser.BackColor
        If c.ShowDialog() = Windows.Forms.DialogResult.OK Then
            butColorChooser.BackColor = c.Color
            InkPicture1.DefaultDrawingAttributes.Color = c.Color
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
        'Send the ink to the channel, and copy it to the chat window

        ParentFrm.SendInkXML(Me.Text, InkToXML())

        'Copy the ink into the textbox
        InkPicture1.Ink.ClipboardCopy(Microsoft.Ink.InkClipboardFormats.Bitmap, Microsoft.Ink.InkClipboardModes.Copy)

        ' Our own drawings are labelled in green and received ones in black.
        PutUpText("<" & ParentFrm.sNickname & " inks> " & vbCrLf, Color.Green)
        ' A read-only RichTextBox will not accept Paste, so it is unlocked just around the paste.
        TextBox1.ReadOnly = False
        TextBox1.Paste()
        ' A white blank line after the image makes the next message start below it.
        PutUpText("  " & vbCrLf, Color.White)
        TextBox1.ReadOnly = True

        InkPicture1.InkEnabled = False
        InkPicture1.Ink.DeleteStrokes()
        InkPicture1.InkEnabled = True
        InkPicture1.Refresh()

        iNumImages += 1
        If iNumImages >= 20 Then
            'We've got too many pictures, delete half the text in the box!
            TextBox1.ReadOnly = False
            ' TextLength / 2 is a Double and is rounded back to Integer with banker's rounding.
            ' For example, 1001 chars gives 500.5, which becomes 500. Removal starts at position
            ' 1, so the first character stays.
            TextBox1.Select(1, TextBox1.TextLength / 2)
            TextBox1.SelectedText = ""
            ScrollToBottom(TextBox1.Handle, TextBox1.Height)
            TextBox1.ReadOnly = True
            ' This is reached only when the count hits exactly 20, so it always becomes 10.
            iNumImages = iNumImages / 2
        End If

        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    Public Sub DrawInkXML(ByVal sFrom As String, ByVal sXML As String)
        'Given the XML for an InkObject, draw it to the screen

        Dim myEncode As New System.Text.UTF8Encoding
        ' DrawTheInk takes no arguments through MethodInvoker, so the ink and sender are handed
        ' over in these fields.
        receivedInk = New Microsoft.Ink.Ink
        sInkFrom = sFrom

        Try

            ' Load throws on data that is not valid serialized ink. This shows the "corrupted"
            ' line instead of drawing.
            receivedInk.Load(myEncode.GetBytes(sXML))

            Dim myDelegate As New MethodInvoker(AddressOf DrawTheInk)
            ' Invoke blocks until DrawTheInk has finished. Exceptions thrown there land in the
            ' Catch below as well.
            Me.Invoke(myDelegate)  'Do it on the Gui thread

        Catch ex As Exception
            PutUpText("<" & sFrom & " tried to ink a message, but it was corrupted.>", Color.Red)
        End Try
    End Sub

    Private Sub DrawTheInk()
        'This gets executed on the GUI thread after receivedInk 
        'was loaded with ink from some other user
        'Once more, because we can't use =, copy to clipboard first

        receivedInk.ClipboardCopy(Microsoft.Ink.InkClipboardFormats.Bitmap, Microsoft.Ink.InkClipboardModes.Copy)
        PutUpText("<" & sInkFrom & " inks> " & vbCrLf, Color.Black)
        TextBox1.ReadOnly = False
        TextBox1.Paste()
        PutUpText("  " & vbCrLf, Color.White)
        TextBox1.ReadOnly = True


        iNumImages += 1
        If iNumImages >= 20 Then
            'We've got too many pictures, delete half the text in the box!
            TextBox1.ReadOnly = False
            ' Same trim as in butSendInk_Click. For example, 1001 chars removes 500 starting at
            ' position 1.
            TextBox1.Select(1, TextBox1.TextLength / 2)
            TextBox1.SelectedText = ""
            ScrollToBottom(TextBox1.Handle, TextBox1.Height)
            TextBox1.ReadOnly = True
            iNumImages = iNumImages / 2
        End If

        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    Public Function InkToXML() As String
        'Take the ink in the inkpicture control, and convert to an
        'XML string

        Dim b As Byte()
        Dim myEncode As New System.Text.UTF8Encoding
        ' Base64 output is plain ASCII, so decoding it as UTF-8 gives the same text. DrawInkXML
        ' reverses this with GetBytes.
        b = InkPicture1.Ink.Save(Microsoft.Ink.PersistenceFormat.Base64InkSerializedFormat)
        Return myEncode.GetString(b)
    End Function 'InkToXML

    Private Sub CmdScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles CmdScrollBar.Scroll
        'If we have scrolled to the top, show previous command
        If e.Type = ScrollEventType.EndScroll Then

            ' Maximum and LargeChange are both 1, so the bar only reports 0 (top) or 1 (bottom).
            ' Acting only on EndScroll means one step per drag.
            If e.NewValue = 0 Then
                iLastChatIndex -= 1
                If iLastChatIndex = -1 Then
                    iLastChatIndex = sLastChat.Length - 1
                End If
                txtSend.Text = sLastChat(iLastChatIndex)

            ElseIf e.NewValue = 1 Then
                'If we have scrolled to the bottom, show next command
                iLastChatIndex += 1
                If iLastChatIndex = sLastChat.Length Then
                    iLastChatIndex = 0
                End If
                txtSend.Text = sLastChat(iLastChatIndex)
            End If
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'Keep tabcontrol1 wrapped around the effective text
        If TabControl1.SelectedTab.Text = "Text" Then
            ' The 45 extra pixels cover the tab headers and margins. For example, txtSend at 48
            ' gives 93 and InkPicture at 160 gives 205.
            TabControl1.Height = txtSend.Height + 45
            formPrivMsg_Resize(sender, e)   'Simulate resize
        ElseIf TabControl1.SelectedTab.Text = "Ink" Then
            TabControl1.Height = InkPicture1.Height + 45
            formPrivMsg_Resize(sender, e)   'Simulate resize
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim t As New Point()
        t.X = Button1.Left
        t.Y = Button1.Top
        ' The point is in Button1's own coordinates. The menu therefore opens offset from the
        ' button by its Left and Top.
        ContextMenu1.Show(Button1, t)

    End Sub

    Private Sub CommandMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click, MenuItem15.Click, MenuItem14.Click, MenuItem13.Click, MenuItem12.Click, MenuItem11.Click, MenuItem10.Click, MenuItem9.Click, MenuItem8.Click, MenuItem7.Click, MenuItem6.Click, MenuItem5.Click, MenuItem4.Click, MenuItem3.Click, MenuItem2.Click
        Dim sendingMenu As MenuItem = CType(sender, MenuItem)

        If sendingMenu.Text = "/" Then
            txtSend.Text = "/"
        ElseIf sendingMenu.Text = "/join" Then
            ' "/join" is prefilled with "#", matching the prefix MenuItem1_Click adds.
            txtSend.Text = "/join #"
        Else
            ' The trailing space lets the user type the argument straight away.
            txtSend.Text = sendingMenu.Text & " "
        End If
        txtSend.Select(txtSend.Text.Length, 0)
        txtSend.ScrollToCaret()

    End Sub

    Private Sub TrackBarInkWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarInkWidth.ValueChanged
        ' The track bar runs 1 to 200. Its designer default of 50 matches the width set in Load.
        InkPicture1.DefaultDrawingAttributes.Width = TrackBarInkWidth.Value
    End Sub


End Class
