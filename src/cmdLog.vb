Option Compare Text

''' <summary>
''' Status window for one IRC-style server connection. It connects wsClient, registers the nickname,
''' parses every incoming server line and routes it to the channel or private-message window whose
''' caption matches, and turns typed "/" commands into protocol lines. It also runs an ident
''' responder on a background thread. Option Compare Text makes every string "=" in this class
''' case-insensitive, so "privmsg" and "PRIVMSG" match the same branches.
''' </summary>
Public Class cmdLog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Connection settings must be assigned before the form loads, because the Load handler
    ''' connects with sServer and sPort straight away.
    ''' </summary>
    Public sPort As String
    Public sUsername As String
    Public sPersonal As String
    ''' <summary>
    ''' sNickname is also compared against message targets to decide whether a PRIVMSG or ink
    ''' transfer is private, so it must track the nick in use on the server.
    ''' </summary>
    Public sNickname As String
    Public sServer As String

    ''' <summary>
    ''' Sequence number for outgoing ink transfers. Every message of one transfer carries the same
    ''' value, and it only advances after the closing marker is sent.
    ''' </summary>
    Private lInkID As Long = 0

    ''' <summary>
    ''' Socket wrapper whose onConnect, onError and onDataArrival events drive the handlers below.
    ''' </summary>
    Public WithEvents wsClient As New SocketsClient

    ''' <summary>
    ''' Reassembly buffer for incoming ink, keyed by sender prefix &amp; destination &amp; ink id.
    ''' "&lt;%INK" creates an entry, "%INK" appends to it and "%INK&gt;" reads and removes it.
    ''' </summary>
    Private hashInk As New Hashtable

    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 21 history slots (0..20). sendCommand keeps the
    ''' newest line in slot 20 and shifts older lines toward slot 0.
    ''' </summary>
    Private sLastChat(20) As String
    ''' <summary>
    ''' Browse position in sLastChat. It is reset to 0 after each send, so the first Up press wraps
    ''' from -1 to 20, the newest entry.
    ''' </summary>
    Private iLastChatIndex As Integer = 0

    ''' <summary>
    ''' identThread runs IdentdListen, which creates tcpListener on that thread; the Closed handler
    ''' stops both when ident is enabled.
    ''' </summary>
    Private identThread As System.Threading.Thread
    Private tcpListener As System.Net.Sockets.TcpListener

    ''' <summary>
    ''' Must be set before Load to take effect. The Closed handler reads it again to decide whether
    ''' to stop the listener and thread.
    ''' </summary>
    Public bIdentEnabled As Boolean = True

    ''' <summary>
    ''' The connect call only starts the attempt; the outcome arrives later through the onConnect or
    ''' onError events.
    ''' </summary>
    Private Sub cmdLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtSend.Focus()

        AT("Attempting connection to host...")
        ' Val reads leading digits only, so "6667" and "6667x" both give port 6667, while an empty
        ' or non-numeric port gives 0.
        wsClient.Connect(sServer, CInt(Val(sPort)))

        Dim i As Integer
        ' Fills history with empty strings so Up/Down browsing shows blanks rather than Nothing
        ' before 21 lines have been sent.
        For i = 0 To sLastChat.Length - 1
            sLastChat(i) = ""
        Next i

        If bIdentEnabled = True Then
            ' IdentdListen never returns on its own, so it needs its own thread to keep the form
            ' responsive.
            identThread = New System.Threading.Thread(AddressOf IdentdListen)
            identThread.Start()
        End If

    End Sub

    ''' <summary>
    ''' Lays out the form by hand. The log fills the width less 10 pixels and leaves the bottom row
    ''' for the input controls. For example, at width 600 with Button1 75, scroll bar 17 and Button2
    ''' 20 pixels wide, txtSend gets 600-15-75-17-20 = 473 pixels.
    ''' </summary>
    Private Sub cmdLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        TextBox1.Width = Me.Width - 10
        TextBox1.Height = Me.Height - txtSend.Height - 40

        txtSend.Top = TextBox1.Height + 3
        Me.txtSend.Width = Me.Width - 15 - Me.Button1.Width - Me.CmdScrollBar.Width - Me.Button2.Width

        Me.Button2.Top = Me.txtSend.Top
        Me.CmdScrollBar.Top = Me.txtSend.Top

        ' The history scroll bar sits 4 pixels right of the input box, and Button1 is pinned 10
        ' pixels from the right edge.
        Me.CmdScrollBar.Left = Me.txtSend.Left + Me.txtSend.Width + 4

        Me.Button1.Left = Me.Width - Me.Button1.Width - 10
        Me.Button1.Top = Me.txtSend.Top

    End Sub

    ''' <summary>
    ''' Every status-log message goes through here as black text in TextBox1.
    ''' </summary>
    Private Sub AT(ByVal Text As String)

        PutUpText(Text, TextBox1, Color.Black, False)

    End Sub


    ''' <summary>
    ''' Registration runs NICK first, then USER with fixed host and server fields and a real name of
    ''' "*" followed by sPersonal. Each line ends in CRLF, which the server needs to recognise the
    ''' end of a command.
    ''' </summary>
    Private Sub wsClient_onConnect() Handles wsClient.onConnect

        Dim LoggingText As String

        AT("Connected to server.")

        wsClient.SendData(wsClient.StringToBytes("NICK " & sNickname & vbCrLf))

        LoggingText = "USER " & sUsername & " localhost 0.0.0.0 :*" & sPersonal & " " & vbCrLf

        wsClient.SendData(wsClient.StringToBytes(LoggingText))

    End Sub

    ''' <summary>
    ''' Socket-level failures, including a refused connect, only appear as text in the log.
    ''' </summary>
    Private Sub wsClient_onError(ByVal Description As String) Handles wsClient.onError

        AT("Error: " & Description)

    End Sub

    ''' <summary>
    ''' Decodes the received bytes and splits them on LF. Each piece is handled as a complete line,
    ''' and any trailing CR stays attached, which is why many branches below strip Asc 13 from the
    ''' last word. Nothing is carried over between arrivals, so a line split across two reads is
    ''' treated as two lines.
    ''' </summary>
    Private Sub wsClient_onDataArrival(ByVal Data() As Byte, ByVal totBytes As Integer) Handles wsClient.onDataArrival

        Dim i As Integer, lngCounter As Integer
        Dim sResponse As String
        Dim sArray() As String
        Dim iNumberOfParts As Integer
        Dim totBuffer As Integer

        Dim sData As String = wsClient.BytestoString(Data)
        Dim sStrData() As String = Split(sData, vbLf)

        ' Split yields a zero-based array, so totBuffer is its upper index. The text after the
        ' final LF (usually empty) is also visited.
        totBuffer = UBound(sStrData) - LBound(sStrData)

        Dim sFrom As String, sCommand As String, sTo As String

        Dim strData As String, sTemp As String, sQuitNick As String

        'Warning error significant enough to display:
        '465:   :You are banned from this server

        For i = 0 To totBuffer
            ' Drops the leading prefix colon. For example, ":bob!b@h PRIVMSG #c :hi" becomes words
            ' "bob!b@h", "PRIVMSG", "#c", ":hi".
            If Mid(sStrData(i), 1, 1) = ":" Then
                sStrData(i) = Mid(sStrData(i), 2)
            End If
        Next i

        For lngCounter = 0 To totBuffer
            sArray = Split(sStrData(lngCounter), " ")
            strData = sStrData(lngCounter)

            ' Replies to a server ping with the token after its leading colon. A PING line has
            ' only two words, so it also falls into the short-line branch below and is echoed to
            ' the log.
            If sArray(0) = "PING" Then
                wsClient.SendData(wsClient.StringToBytes("PONG :" & Mid(sArray(1), 2) & vbCrLf))
            End If

            ' Lines with at least three words are read as prefix, command, target and remainder;
            ' shorter non-blank lines are echoed raw.
            If UBound(sArray) >= 2 Then

                sFrom = sArray(0)
                sFrom = Trim(sFrom)

                sCommand = sArray(1)
                sCommand = Trim(sCommand)

                sTo = sArray(2)
                sTo = Trim(sTo)

                sResponse = ""
                ' Rebuilds the free text from the fourth word on, for example "hi there" from ":hi
                ' there\r".
                For iNumberOfParts = 3 To UBound(sArray)
                    sResponse &= sArray(iNumberOfParts) & " "
                Next iNumberOfParts
                sResponse = Trim(sResponse)

                ' Stripping only happens for texts longer than one character. The CR loop stops at
                ' two characters, so a response is never cut below that length.
                If Len(sResponse) > 1 Then
                    If Mid(sResponse, 1, 1) = ":" Then
                        sResponse = Mid(sResponse, 2)
                    End If

                    Do While Asc(Mid(sResponse, Len(sResponse), 1)) = 13 And Len(sResponse) > 2
                        sResponse = Mid(sResponse, 1, Len(sResponse) - 1)
                    Loop

                End If

                ' Reply 433 opens the nick-collision dialog modally inside this handler. The rest
                ' of this batch waits until the user answers, then NICK is resent with the new
                ' name, which also replaces sNickname.
                If sCommand = "433" Then

                    Dim frmNick As New formNickCollide
                    frmNick.ShowDialog()
                    sNickname = frmNick.txtNickName.Text
                    frmNick.Close()

                    wsClient.SendData(wsClient.StringToBytes("NICK " & sNickname & vbCrLf))

                ElseIf sCommand = "366" Then
                    '--end of names list

                ElseIf sCommand = "332" Then

                    'Topic.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(3))

                    ' For 332 the channel is the fourth word and the text starts at the fifth, as
                    ' in "srv 332 me #chan :topic words".
                    If frmFound IsNot Nothing Then

                        If Mid(sArray(4), 1, 1) = ":" Then
                            sArray(4) = Mid(sArray(4), 2)
                        End If

                        sResponse = ""
                        For iNumberOfParts = 4 To UBound(sArray)
                            sResponse &= sArray(iNumberOfParts) & " "
                        Next iNumberOfParts
                        sResponse = Trim(sResponse)

                        If Asc(Mid(sResponse, Len(sResponse), 1)) = 13 Then
                            sResponse = Mid(sResponse, 1, Len(sResponse) - 1)
                        End If

                        ' The implicit cast from Form compiles only with Option Strict off, and it
                        ' requires any window found under a channel name to be a formChannel.
                        Dim frmChannel As formChannel = frmFound

                        frmChannel.sTopic = sResponse
                        ' Channel captions are rebuilt as name, modes in parentheses, then topic;
                        ' for example "#tablet (+nt) welcome".
                        frmChannel.Text = frmChannel.sChannel & " (" & frmChannel.sModes & ") " & frmChannel.sTopic

                    End If

                ElseIf sCommand = "TOPIC" Then
                    ' A user-issued TOPIC names the channel as its third word. sResponse already
                    ' lost one leading colon above, and this removes a second one if present.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(2))

                    If frmFound IsNot Nothing Then

                        If Mid(sResponse, 1, 1) = ":" Then
                            sResponse = Mid(sResponse, 2)
                        End If

                        Dim frmChannel As formChannel = frmFound
                        frmChannel.sTopic = sResponse
                        frmChannel.Text = frmChannel.sChannel & " (" & frmChannel.sModes & ") " & frmChannel.sTopic

                    Else

                        ' With no open window for the channel, the change is logged with the
                        ' sender's full prefix.
                        AT("*** Topic changed by " & sArray(0) & " to: " & sResponse & vbCrLf)

                    End If

                ElseIf sCommand = "MODE" Then

                    ' MODE changes are shown, then MODE and NAMES are re-queried so the 324 and
                    ' 353 branches refresh the caption and nick list.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(2))

                    If Mid(sArray(0), 1, 1) = ":" Then
                        sArray(0) = Mid(sArray(0), 2)
                    End If

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound

                        frmChannel.PutUpText("*** " & sArray(0) & " changed mode on " & sTo & " to " & sResponse & vbCrLf, Color.Blue)

                    Else

                        AT("*** " & sArray(0) & " changed mode on " & sTo & " to " & sResponse & "." & vbCrLf)

                    End If

                    wsClient.SendData(wsClient.StringToBytes("MODE " & sArray(2) & vbCrLf))
                    wsClient.SendData(wsClient.StringToBytes("NAMES " & sArray(2) & vbCrLf))

                ElseIf sCommand = "PART" Then

                    ' PART is announced in red, then the nick list is refreshed through NAMES.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(2))

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound
                        frmChannel.PutUpText("*** " & sArray(0) & " has left " & sArray(2) & vbCrLf, Color.Red)

                    Else

                        AT("*** " & sArray(0) & " has left " & sArray(2) & vbCrLf)

                    End If

                    wsClient.SendData(wsClient.StringToBytes("NAMES " & sArray(2) & vbCrLf))

                ElseIf sCommand = "JOIN" Then

                    ' The JOIN channel may arrive as ":#tablet\r"; both the colon and the CR are
                    ' removed before the window lookup.
                    sTo = sArray(2)
                    If Mid(sTo, 1, 1) = ":" Then
                        sTo = Mid(sTo, 2)
                    End If

                    If Asc(Mid(sTo, Len(sTo), 1)) = 13 Then
                        sTo = Mid(sTo, 1, Len(sTo) - 1)
                    End If

                    Dim frmFound As Form = modGlobal.FindFormByText(sTo)

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound
                        frmChannel.PutUpText("*** " & sArray(0) & " has joined " & sTo & vbCrLf, Color.Red)

                    Else

                        AT("*** " & sArray(0) & " has joined " & sTo & vbCrLf)

                    End If

                    wsClient.SendData(wsClient.StringToBytes("NAMES " & sArray(2) & vbCrLf))

                ElseIf sCommand = "QUIT" Then

                    ' QUIT carries no target, so the reason is rebuilt from the third word on.
                    ' Every MDI child whose caption starts with "#" is searched for the nick,
                    ' ignoring an "@" or "+" mark.
                    sQuitNick = GetNickName(sArray(0))

                    sResponse = ""
                    For iNumberOfParts = 2 To UBound(sArray)
                        sResponse &= sArray(iNumberOfParts) & " "
                    Next iNumberOfParts
                    sResponse = Trim(sResponse)

                    Dim frm As Form
                    ' Needs Me.MdiParent to be set; this form must run as an MDI child.
                    For Each frm In Me.MdiParent.MdiChildren

                        If Mid(frm.Text, 1, 1) = "#" Then

                            Dim frmQuit As formChannel = frm

                            For Each sN As String In frmQuit.listNicks.Items

                                sTemp = sN

                                If Mid(sN, 1, 1) = "@" Or Mid(sN, 1, 1) = "+" Then
                                    sTemp = Mid(sN, 2)
                                End If

                                If sTemp = sQuitNick Then
                                    ' Exit For follows the Remove straight away, so the
                                    ' enumeration never continues over the changed list, and only
                                    ' the first match per channel is removed.
                                    frmQuit.listNicks.Items.Remove(sN)
                                    frmQuit.PutUpText("*** " & sTemp & " has quit." & vbCrLf, Color.Red)
                                    Exit For
                                End If

                            Next sN

                        End If

                    Next frm

                    AT("*** " & sArray(0) & " Has Quit (" & sResponse & ")" & vbCrLf)

                ElseIf sCommand = "353" Then
                    ' For 353 the channel is the fifth word and the names start at the sixth, as
                    ' in "srv 353 me = #chan :bob @ann". The list is cleared first, so each 353
                    ' line replaces the previous contents.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(4))

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound

                        frmChannel.listNicks.Items.Clear()

                        For iNumberOfParts = 5 To UBound(sArray)
                            If Mid(sArray(iNumberOfParts), 1, 1) = ":" Then
                                sArray(iNumberOfParts) = Mid(sArray(iNumberOfParts), 2)
                            End If

                            ' Skips a word that is only a CR, for example after a trailing space
                            ' before CRLF; other names lose any trailing CR before being added.
                            If Asc(Mid(sArray(iNumberOfParts), 1, 1)) <> 13 Then

                                If Asc(Mid(sArray(iNumberOfParts), Len(sArray(iNumberOfParts)), 1)) = 13 Then
                                    sArray(iNumberOfParts) = Mid(sArray(iNumberOfParts), 1, Len(sArray(iNumberOfParts)) - 1)
                                End If

                                frmChannel.listNicks.Items.Add(sArray(iNumberOfParts))

                            End If
                        Next iNumberOfParts

                    End If

                ElseIf (sCommand = "471") Or (sCommand = "473") Or (sCommand = "474") Or (sCommand = "475") Or (sCommand = "465") Or (sCommand = "404") Or (sCommand = "367") Or (sCommand = "368") Or (sCommand = "482") Then

                    ' These error and list numerics name the channel in the fourth word and are
                    ' shown in blue there, or in the log otherwise.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(3))

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound
                        frmChannel.PutUpText(sResponse & vbCrLf, Color.Blue)

                    Else

                        AT(sResponse & vbCrLf)

                    End If

                ElseIf sCommand = "324" Then
                    'Back from a /mode <channel>

                    sResponse = ""

                    ' For 324 the modes start at the fifth word, as in "srv 324 me #chan +nt". A
                    ' CR is stripped from each word and again from the joined result.
                    For iNumberOfParts = 4 To UBound(sArray)
                        If Asc(Mid(sArray(iNumberOfParts), Len(sArray(iNumberOfParts)), 1)) = 13 Then
                            sArray(iNumberOfParts) = Mid(sArray(iNumberOfParts), 1, Len(sArray(iNumberOfParts)) - 1)
                        End If

                        sResponse &= sArray(iNumberOfParts) & " "

                    Next iNumberOfParts

                    sResponse = Trim(sResponse)

                    If Asc(Mid(sResponse, Len(sResponse), 1)) = 13 Then
                        sResponse = Mid(sResponse, 1, Len(sResponse) - 1)
                    End If

                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(3))

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound
                        ' The stored modes feed the caption rebuild that the topic branches also
                        ' use.
                        frmChannel.sModes = sResponse

                        frmChannel.Text = frmChannel.sChannel & " (" & frmChannel.sModes & ") " & frmChannel.sTopic

                    Else

                        AT("*** Mode: " & sResponse & vbCrLf)

                    End If

                ElseIf sCommand = "KICK" Then

                    ' For "op!u@h KICK #chan bob :reason", sResponse is "bob :reason" and the
                    ' notice shows the kicker's full prefix. NAMES then refreshes the list.
                    Dim frmFound As Form = modGlobal.FindFormByText(sArray(2))

                    If frmFound IsNot Nothing Then

                        Dim frmChannel As formChannel = frmFound

                        frmChannel.PutUpText("*** User " & sFrom & " Kicked " & sResponse & vbCrLf, Color.Red)

                    Else

                        AT("*** User " & sFrom & " Kicked " & sResponse & vbCrLf)

                    End If

                    wsClient.SendData(wsClient.StringToBytes("NAMES " & sArray(2) & vbCrLf))

                ElseIf sCommand = "PRIVMSG" Then

                    'Check to see if it's ink
                    If Mid(sResponse, 1, 4) = "%INK" Or Mid(sResponse, 1, 5) = "<%INK" Or Mid(sResponse, 1, 5) = "%INK>" Then

                        ' Ink messages have the form ":<marker> <id> [xml]". The marker is the
                        ' fourth word minus its colon and the id is the fifth word minus any CR.
                        ' Start and end markers need only the id; a data fragment also needs a
                        ' sixth word.
                        Dim strINKMODE As String = Mid(sArray(3), 2)
                        If UBound(sArray) >= 4 Then
                            If Len(sArray(4)) > 0 AndAlso Asc(Mid(sArray(4), Len(sArray(4)), 1)) = 13 Then
                                sArray(4) = Mid(sArray(4), 1, Len(sArray(4)) - 1)
                            End If

                            Dim lInkMsgID As Long
                            ' A non-numeric id drops the message silently.
                            If Long.TryParse(sArray(4), lInkMsgID) Then
                                If strINKMODE = "<%INK" Or strINKMODE = "%INK>" Then
                                    HandleInkMsg(sFrom, sTo, lInkMsgID, strINKMODE)
                                ElseIf UBound(sArray) >= 5 Then
                                    ' Only the single word at index 5 is passed as payload, so a
                                    ' fragment is read only up to its first space.
                                    HandleInkMsg(sFrom, sTo, lInkMsgID, strINKMODE, sArray(5))
                                End If
                            End If
                        End If


                    Else

                        If sTo = sNickname Then

                            ' Text starting with Chr(1) is a CTCP request. Only "vers" and "ping"
                            ' (case-insensitive) get a NOTICE reply, and only when the text is
                            ' longer than six characters.
                            If Mid(sResponse, 1, 1) = Chr(1) Then

                                If (Len(sResponse) > 6) Then


                                    If Mid(sResponse, 2, 4) = "vers" Then

                                        wsClient.SendData(wsClient.StringToBytes("NOTICE " & GetNickName(sArray(0)) & " :Version Reply: " & versionReply & vbCrLf))

                                        AT("** You were version'ed by " & sFrom & vbCrLf)

                                    ElseIf Mid(sResponse, 2, 4) = "ping" Then

                                        wsClient.SendData(wsClient.StringToBytes("NOTICE " & GetNickName(sArray(0)) & " :" & pingReply & vbCrLf))

                                        AT("** You were ping'ed by " & sFrom & vbCrLf)

                                    End If

                                End If

                            Else

                                ' Ordinary private text goes to the window captioned with the
                                ' sender's nick. If none exists, one is created, tied to this
                                ' connection and placed behind the other windows.
                                sTemp = GetNickName(sArray(0))

                                Dim frmFound As Form = modGlobal.FindFormByText(sTemp)

                                If frmFound IsNot Nothing Then

                                    Dim frmMsg As formPrivMsg = frmFound
                                    PutUpText("<" & sTemp & "> " & sResponse & vbCrLf, frmMsg.TextBox1, Color.Black, False)

                                Else

                                    Dim frmMain As Form1 = Me.MdiParent
                                    Dim frmPN As formPrivMsg = frmMain.CreatePrivMsgForm(sTemp)

                                    frmPN.ParentFrm = Me
                                    frmPN.SendToBack()
                                    PutUpText("<" & sTemp & "> " & sResponse & vbCrLf, frmPN.TextBox1, Color.Black, False)

                                End If
                            End If

                        Else

                            ' Channel text goes to the channel window. Without one, only the bare
                            ' message is logged, with no sender.
                            sTemp = GetNickName(sArray(0))

                            Dim frmFound As Form = modGlobal.FindFormByText(sTo)

                            If frmFound IsNot Nothing Then

                                Dim frmCh As formChannel = frmFound
                                PutUpText("<" & sTemp & "> " & sResponse & vbCrLf, frmCh.txtChat, Color.Black, False)

                            Else

                                AT(sResponse)

                            End If

                        End If

                    End If

                Else

                    ' Any other command of three or more words is logged in full, prefix included,
                    ' unless nothing follows its target.
                    If sResponse = "" Then
                        'NULL
                    Else
                        AT(strData)
                    End If

                End If
            Else

                ' Blank pieces, such as the empty one after a final LF, are dropped.
                If strData = "" Then
                    'NULL
                Else
                    AT(strData)
                End If

            End If

        Next lngCounter
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txtSend.Text = txtSend.Text.Trim
        sendCommand()
    End Sub

    ''' <summary>
    ''' Enter sends. Up and Down step through the 21-slot history and wrap at both ends, for example
    ''' from 0 back to 20. Handled stops the key from also moving the caret.
    ''' </summary>
    Private Sub txtSend_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSend.KeyDown

        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            sendCommand()
        ElseIf e.KeyCode = Keys.Up Then
            iLastChatIndex -= 1
            If iLastChatIndex = -1 Then
                iLastChatIndex = sLastChat.Length - 1
            End If
            txtSend.Text = sLastChat(iLastChatIndex)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            iLastChatIndex += 1
            If iLastChatIndex = sLastChat.Length Then
                iLastChatIndex = 0
            End If
            txtSend.Text = sLastChat(iLastChatIndex)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Trims the input. Text starting with "/" is parsed as a command; anything else is sent to the
    ''' server unchanged as a raw protocol line and echoed to the log.
    ''' </summary>
    Private Sub sendCommand()

        txtSend.Text = txtSend.Text.Trim

        If Mid(txtSend.Text, 1, 1) = "/" Then
            HandleUserCommand(txtSend.Text)
        Else
            wsClient.SendData(wsClient.StringToBytes(txtSend.Text & vbCrLf))
            AT(txtSend.Text & vbCrLf)
        End If

        Dim i As Integer

        ' Shifts history one slot toward index 0, dropping the oldest line, then stores the new
        ' line in slot 20. After sending "a" then "b", slot 19 holds "a" and slot 20 holds "b".
        For i = 0 To sLastChat.Length - 2
            sLastChat(i) = sLastChat(i + 1)
        Next i

        sLastChat(sLastChat.Length - 1) = txtSend.Text

        ' Resetting to 0 makes the next Up press land on slot 20, the line just sent.
        iLastChatIndex = 0

        txtSend.Clear()
        txtSend.Select()

    End Sub

    ''' <summary>
    ''' Splits on single spaces and dispatches on the first word. Each "insufficient parameters"
    ''' branch comes before the matching command branch, so the command branch can index sCmd(1) or
    ''' sCmd(2) without checking. Unknown commands are sent with only the slash removed, so "/whois
    ''' bob" becomes "whois bob".
    ''' </summary>
    Public Sub HandleUserCommand(ByVal strInput As String)

        Dim sToSend As String, frmCh As Form
        Dim i As Integer, sCmd() As String

        strInput = strInput.Trim

        sCmd = Split(strInput, " ")

        If sCmd(0) = "/msg" And UBound(sCmd) < 2 Then

            AT("*** Insufficient parameters.  Format: /msg <nick> <message>")
            Exit Sub

        ElseIf sCmd(0) = "/msg" Then

            Dim strPrivMsg As String
            Dim frmChannel As formChannel
            Dim frmPm As formPrivMsg
            Dim frmMain As Form1
            Dim frmPMNew As formPrivMsg

            strPrivMsg = ""
            For i = 2 To UBound(sCmd)
                strPrivMsg &= sCmd(i) & " "
            Next i
            strPrivMsg = Trim(strPrivMsg)

            ' The local echo goes to an existing window, treated as a channel when the target
            ' starts with "#" and as a private window otherwise. Without a window, a new
            ' private-message window is created, even for a "#" target.
            frmCh = modGlobal.FindFormByText(sCmd(1))

            If frmCh IsNot Nothing Then

                If Mid(sCmd(1), 1, 1) = "#" Then

                    frmChannel = frmCh
                    frmChannel.PutUpText("<" & sNickname & "> " & strPrivMsg & vbCrLf, Color.Blue)

                Else

                    frmPm = frmCh
                    frmPm.PutUpText("<" & sNickname & "> " & strPrivMsg & vbCrLf, Color.Blue)

                End If

            Else

                frmMain = Me.MdiParent

                frmPMNew = frmMain.CreatePrivMsgForm(sCmd(1))
                frmPMNew.Show()

                frmPMNew.ParentFrm = Me

                frmPMNew.PutUpText("<" & sNickname & "> " & strPrivMsg & vbCrLf, Color.Blue)

                frmPMNew.txtSend.Focus()

            End If

            ' The colon before the text lets the message contain spaces.
            sToSend = "PRIVMSG " & sCmd(1) & " :" & strPrivMsg & vbCrLf

            wsClient.SendData(wsClient.StringToBytes(sToSend))

        ElseIf sCmd(0) = "/describe" And UBound(sCmd) < 2 Then

            AT("*** Insufficient parameters.  Format: /describe <nick> <message>")
            Exit Sub

        ElseIf sCmd(0) = "/describe" Then

            Dim strPrivMsg As String
            Dim frmChannel As formChannel
            Dim frmPm As formPrivMsg
            Dim frmMain As Form1
            Dim frmPMNew As formPrivMsg

            strPrivMsg = ""
            For i = 2 To UBound(sCmd)
                strPrivMsg &= sCmd(i) & " "
            Next i
            strPrivMsg = Trim(strPrivMsg)

            frmCh = modGlobal.FindFormByText(sCmd(1))

            If frmCh IsNot Nothing Then

                If Mid(sCmd(1), 1, 1) = "#" Then

                    frmChannel = frmCh
                    frmChannel.PutUpText("* " & sNickname & " " & strPrivMsg & vbCrLf, Color.Blue)

                Else

                    frmPm = frmCh
                    frmPm.PutUpText("* " & sNickname & " " & strPrivMsg & vbCrLf, Color.Blue)

                End If

            Else

                frmMain = Me.MdiParent

                frmPMNew = frmMain.CreatePrivMsgForm(sCmd(1))
                frmPMNew.Show()

                frmPMNew.ParentFrm = Me

                frmPMNew.PutUpText("* " & sNickname & " " & strPrivMsg & vbCrLf, Color.Blue)

                frmPMNew.txtSend.Focus()

            End If

            ' /describe wraps the text as a CTCP ACTION between Chr(1) bytes and echoes it locally
            ' as "* nick text".
            sToSend = "PRIVMSG " & sCmd(1) & " :" & Chr(1) & "ACTION " & strPrivMsg & Chr(1) & vbCrLf

            wsClient.SendData(wsClient.StringToBytes(sToSend))

        ElseIf sCmd(0) = "/do" Then

            ' /do sends everything after the command word verbatim.
            Dim strCommand As String
            strCommand = ""
            For i = 1 To UBound(sCmd)
                strCommand &= sCmd(i) & " "
            Next i
            strCommand = Trim(strCommand)
            wsClient.SendData(wsClient.StringToBytes(strCommand & vbCrLf))
            AT(strCommand)

        ElseIf sCmd(0) = "/mode" And UBound(sCmd) < 1 Then
            AT("*** Insufficient parameters.  Format: /mode <target> <options>")
            Exit Sub

        ElseIf sCmd(0) = "/mode" Then
            Dim strAddParam As String
            strAddParam = ""
            For i = 1 To UBound(sCmd)
                strAddParam &= sCmd(i) & " "
            Next i
            strAddParam = Trim(strAddParam)
            wsClient.SendData(wsClient.StringToBytes("MODE " & strAddParam & vbCrLf))
            AT("MODE " & strAddParam)
            ' For channel targets, modes and names are re-queried so the caption and nick list
            ' update.
            If Mid(sCmd(1), 1, 1) = "#" Then
                wsClient.SendData(wsClient.StringToBytes("MODE " & sCmd(1) & vbCrLf))
                wsClient.SendData(wsClient.StringToBytes("NAMES " & sCmd(1) & vbCrLf))
            End If

        ElseIf sCmd(0) = "/exit" Or sCmd(0) = "/quit" Then

            Dim strCommand As String
            strCommand = ""
            For i = 1 To UBound(sCmd)
                strCommand &= sCmd(i) & " "
            Next i
            strCommand = Trim(strCommand)
            ' The QUIT reason is every word after the command. Closing the form then triggers the
            ' Closed handler, which disconnects and closes this connection's windows.
            wsClient.SendData(wsClient.StringToBytes("QUIT :" & strCommand & vbCrLf))

            Me.Close()
            Exit Sub

        ElseIf sCmd(0) = "/join" And UBound(sCmd) < 1 Then

            AT("*** Insufficient parameters.  Format: /join <#channel>")
            Exit Sub

        ElseIf sCmd(0) = "/join" Then

            ' An existing window for the channel is only focused and no JOIN is sent. Otherwise
            ' the window is created first, so replies for the channel find it by caption.
            Dim frmFound As Form = modGlobal.FindFormByText(sCmd(1))

            If frmFound IsNot Nothing Then

                frmFound.Focus()

            Else

                Dim strChannel As String
                strChannel = ""
                For i = 2 To UBound(sCmd)
                    strChannel &= sCmd(i) & " "
                Next i
                strChannel = Trim(strChannel)

                Dim frmMain As Form1 = Me.MdiParent
                Dim frmChNew As formChannel = frmMain.CreateChannelForm(sCmd(1))
                ' ParentFrm ties the window to this connection, so the Closed handler closes it.
                frmChNew.ParentFrm = Me
                frmChNew.Show()
                frmChNew.sChannel = sCmd(1)
                frmChNew.Text = sCmd(1)
                frmChNew.txtSend.Focus()

                ' Words after the channel name are sent after " :" as the join argument.
                sToSend = "JOIN " & sCmd(1) & " :" & strChannel & vbCrLf

                wsClient.SendData(wsClient.StringToBytes(sToSend))
                ' Pauses the calling UI thread for 250 ms between JOIN and the MODE query whose
                ' 324 reply fills the caption.
                System.Threading.Thread.Sleep(250)
                wsClient.SendData(wsClient.StringToBytes("MODE " & sCmd(1) & vbCrLf))

            End If

        ElseIf sCmd(0) = "/kick" And UBound(sCmd) < 2 Then

            AT("*** Insufficient parameters.  Format: /kick <target> <#channel>")
            Exit Sub

        ElseIf sCmd(0) = "/kick" Then

            ' Acts only when a window captioned with the first argument is open; otherwise the
            ' command does nothing. All arguments go into KICK unchanged, so "/kick #chan bob"
            ' sends "KICK #chan bob".
            Dim frmFound As Form = modGlobal.FindFormByText(sCmd(1))

            If frmFound IsNot Nothing Then

                Dim strChannel As String
                strChannel = ""
                For i = 1 To UBound(sCmd)
                    strChannel &= sCmd(i) & " "
                Next i
                strChannel = Trim(strChannel)

                wsClient.SendData(wsClient.StringToBytes("KICK " & strChannel & vbCrLf))
                wsClient.SendData(wsClient.StringToBytes("NAMES " & sCmd(1) & vbCrLf))

            End If

        ElseIf (sCmd(0) = "/leave") And UBound(sCmd) < 1 Then

            AT("*** Insufficient parameters.  Format: /leave <#channel>")
            Exit Sub

        ElseIf (sCmd(0) = "/part") And UBound(sCmd) < 1 Then

            AT("*** Insufficient parameters.  Format: /part <#channel>")
            Exit Sub

        ElseIf (sCmd(0) = "/leave") Or (sCmd(0) = "/part") Then

            ' The part reason is every word after the channel name. The channel window, if open,
            ' is closed after PART is sent.
            Dim strChannel As String
            strChannel = ""
            For i = 2 To UBound(sCmd)
                strChannel &= sCmd(i) & " "
            Next i
            strChannel = Trim(strChannel)

            wsClient.SendData(wsClient.StringToBytes("PART " & sCmd(1) & " :" & strChannel & vbCrLf))

            frmCh = modGlobal.FindFormByText(sCmd(1))

            If frmCh IsNot Nothing Then

                frmCh.Close()

            End If

        ElseIf (sCmd(0) = "/topic") And UBound(sCmd) < 2 Then

            AT("*** Insufficient parameters.  Format: /topic <#channel> <new topic>")
            Exit Sub

        ElseIf sCmd(0) = "/topic" Then

            Dim strTopic As String
            strTopic = ""
            For i = 2 To UBound(sCmd)
                strTopic &= sCmd(i) & " "
            Next i
            strTopic = Trim(strTopic)

            ' The topic text follows " :" so it may contain spaces.
            wsClient.SendData(wsClient.StringToBytes("TOPIC " & sCmd(1) & " :" & strTopic & vbCrLf))

        ElseIf sCmd(0) = "/clear" Then

            TextBox1.Clear()
            ResetScroll(TextBox1.Handle)

        ElseIf sCmd(0) = "/nick" And UBound(sCmd) < 1 Then

            AT("*** Insufficient parameters.  Format: /nick <new nickname>")
            Exit Sub

        ElseIf sCmd(0) = "/nick" Then

            ' sNickname changes before the server confirms it. Message routing and ink delivery
            ' then compare targets against the new name.
            sNickname = sCmd(1)
            sToSend = Mid(strInput, 2)
            wsClient.SendData(wsClient.StringToBytes(sToSend & vbCrLf))
            AT(sToSend & vbCrLf)

        Else

            sToSend = Mid(strInput, 2)
            wsClient.SendData(wsClient.StringToBytes(sToSend & vbCrLf))

        End If

    End Sub

    ''' <summary>
    ''' Returns the nick part of a "nick!user@host" prefix, with or without a leading colon; for
    ''' example ":bob!b@h" gives "bob". A prefix with no "!", such as a server name, gives "".
    ''' Because "!" is known to be present, the loop always stops on it.
    ''' </summary>
    Public Function GetNickName(ByVal strFrom As String) As String

        Dim Y As Integer, strCompare As String = strFrom

        If Mid(strFrom, 1, 1) = ":" Then
            strCompare = Mid(strFrom, 2)
        End If

        If InStr(1, strCompare, "!", CompareMethod.Text) = 0 Then

            Return ""

        Else

            For Y = 1 To Len(strCompare)

                If Mid(strCompare, Y, 1) = "!" Then
                    Exit For
                End If

            Next Y

        End If

        Return Mid(strCompare, 1, Y - 1)
    End Function

    ''' <summary>
    ''' Returns the text after the first "!", so "bob!b@h" gives "b@h". Without a "!", the input
    ''' comes back unchanged, including any leading colon.
    ''' </summary>
    Public Function GetUserName(ByVal strFrom As String) As String

        Dim Y As Integer, strCompare As String = strFrom

        If Mid(strFrom, 1, 1) = ":" Then
            strCompare = Mid(strFrom, 2)
        End If

        If InStr(1, strCompare, "!", CompareMethod.Text) = 0 Then
            Return strFrom
        Else

            For Y = 1 To Len(strCompare)

                If Mid(strCompare, Y, 1) = "!" Then
                    Exit For
                End If

            Next Y

        End If

        Return Mid(strCompare, Y + 1, Len(strCompare) - Y)

    End Function

    ''' <summary>
    ''' Shutdown order is: disconnect, reset the main window's Connect/Disconnect menu items, stop
    ''' the ident listener and thread, then close child windows whose ParentFrm is this form.
    ''' </summary>
    Private Sub cmdLog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Me.Text = "Shutting down, this may take a few moments..."

        wsClient.Disconnect()

        Dim frmMain As Form1 = Me.MdiParent

        frmMain.MenuItemDisconnect.Enabled = False
        frmMain.MenuItemConnect.Enabled = True

        If bIdentEnabled = True Then
            ' Stop is called before Abort so the listener's port is released; Abort then ends the
            ' endless polling loop.
            tcpListener.Stop()
            identThread.Abort()
        End If


        Dim frm As Form

        For Each frm In Me.MdiParent.MdiChildren

            If frm IsNot Me Then

                ' Children captioned with "#" are treated as channel windows and all others as
                ' private-message windows, so every other MDI child must be one of those two
                ' types.
                If Mid(frm.Text, 1, 1) = "#" Then

                    Dim frmCh As formChannel = frm
                    If frmCh.ParentFrm Is Me Then
                        frmCh.Close()
                    End If

                Else

                    Dim frmCh As formPrivMsg = frm
                    If frmCh.ParentFrm Is Me Then
                        frmCh.Close()
                    End If

                End If

            End If

        Next frm

    End Sub

    ''' <summary>
    ''' Asks for a channel with a default name and adds a missing "#". An empty answer, which is
    ''' also what Cancel returns, does nothing.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        Dim sChannel As String = InputBox("Enter channel to join", "Join New Channel", "#TabletChat")

        If sChannel <> "" Then
            If Mid(sChannel, 1, 1) <> "#" Then
                sChannel = "#" & sChannel
            End If

            HandleUserCommand("/join " & sChannel)
        End If

    End Sub

    ''' <summary>
    ''' Sends ink as "&lt;%INK id", then the XML in 200-character "%INK id chunk" messages, then
    ''' "%INK&gt; id". A 450-character XML gives chunks of 200, 200 and 50, so five messages in all.
    ''' The sleeps, 300 ms after the start and 200 ms per chunk, block the calling thread for the
    ''' whole transfer.
    ''' </summary>
    Public Sub SendInkXML(ByVal sDest As String, ByVal sXML As String)

        Dim sTemp As String, i As Integer, lenXML As Integer

        wsClient.SendData(wsClient.StringToBytes("PRIVMSG " & sDest & " :" & "<%INK " & lInkID & vbCrLf))

        System.Threading.Thread.Sleep(300)

        lenXML = sXML.Length
        For i = 1 To lenXML Step 200
            sTemp = Mid(sXML, i, 200)
            wsClient.SendData(wsClient.StringToBytes("PRIVMSG " & sDest & " :" & "%INK " & lInkID & " " & sTemp & vbCrLf))
            System.Threading.Thread.Sleep(200)
        Next i

        wsClient.SendData(wsClient.StringToBytes("PRIVMSG " & sDest & " :" & "%INK> " & lInkID & vbCrLf))
        lInkID += 1

    End Sub

    ''' <summary>
    ''' Applies one ink message to hashInk. A start creates or overwrites an empty buffer, a
    ''' fragment appends through BuildInkXML, and an end takes and removes the buffer, then draws
    ''' it. An end with no matching start is ignored.
    ''' </summary>
    Private Sub HandleInkMsg(ByVal sFrom As String, ByVal sDest As String, ByVal lID As Long, ByVal sCode As String, Optional ByVal sXML As String = "")

        If sXML <> "" Then
            If Asc(Mid(sXML, Len(sXML), 1)) = 13 Then
                sXML = Mid(sXML, 1, Len(sXML) - 1)
            End If
        End If

        ' The key uses the sender's full prefix and the destination, so transfers with the same id
        ' from different senders or to different targets stay separate.
        Dim sHashKey As String = sFrom & sDest & CStr(lID)

        If sCode = "<%INK" Then

            hashInk(sHashKey) = ""

        ElseIf sCode = "%INK" Then

            BuildInkXML(sFrom, sDest, lID, sXML)

        ElseIf sCode = "%INK>" Then

            If hashInk.Contains(sHashKey) = False Then
                Exit Sub
            End If

            Dim sInkXML As String = hashInk(sHashKey)
            hashInk.Remove(sHashKey)

            ' Ink addressed to our own nick goes to the sender's private window, which is created
            ' behind the others if missing. Any other destination is treated as a channel window.
            If sDest = sNickname Then

                Dim sNickFrom As String = GetNickName(sFrom)

                Dim frmFound As Form = modGlobal.FindFormByText(sNickFrom)

                If frmFound IsNot Nothing Then

                    Dim frmMsg As formPrivMsg = frmFound

                    frmMsg.DrawInkXML(sNickFrom, sInkXML)

                Else

                    Dim frmMain As Form1 = Me.MdiParent
                    Dim frmPm As formPrivMsg

                    frmPm = frmMain.CreatePrivMsgForm(sNickFrom)
                    frmPm.ParentFrm = Me
                    frmPm.SendToBack()
                    frmPm.DrawInkXML(sNickFrom, sInkXML)

                End If


            Else

                Dim sNickFrom As String = GetNickName(sFrom)

                Dim frmFound As Form = modGlobal.FindFormByText(sDest)

                If frmFound IsNot Nothing Then

                    Dim frmChannel As formChannel = frmFound

                    frmChannel.DrawInkXML(sNickFrom, sInkXML)

                Else

                    AT("<" & sNickFrom & " sent ink to non-existent channel." & vbCrLf)

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Appends one fragment to its transfer's buffer. A fragment arriving without a prior start
    ''' marker is dropped, with only a console line.
    ''' </summary>
    Private Sub BuildInkXML(ByVal sFrom As String, ByVal sDest As String, ByVal lID As Long, ByVal sNewXML As String)

        Dim sHashKey As String = sFrom & sDest & CStr(lID)

        If hashInk.Contains(sHashKey) = False Then
            Console.WriteLine("hash error?")
            Exit Sub
        End If

        Dim sInkMsg As String = hashInk(sHashKey)
        sInkMsg &= sNewXML

        'Assign the value to the hashtable
        hashInk(sHashKey) = sInkMsg

    End Sub

    Private Sub CmdScrollBar_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles CmdScrollBar.Scroll

        'Use Me.CmdScrollBar.Value to scroll up and down through command history.

        If e.Type = ScrollEventType.EndScroll Then

            ' A finished scroll to value 0 steps back in history and value 1 steps forward, with
            ' the same wrap-around as the arrow keys; other values are ignored.
            If e.NewValue = 0 Then

                iLastChatIndex -= 1
                If iLastChatIndex = -1 Then
                    iLastChatIndex = sLastChat.Length - 1
                End If
                txtSend.Text = sLastChat(iLastChatIndex)

            ElseIf e.NewValue = 1 Then

                iLastChatIndex += 1
                If iLastChatIndex = sLastChat.Length Then
                    iLastChatIndex = 0
                End If
                txtSend.Text = sLastChat(iLastChatIndex)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Ident responder on TCP port 113. It polls Pending once a second instead of blocking in
    ''' Accept, reads one request per connection and answers with the query text followed by " :
    ''' USERID : UNIX : " and sUsername. For example, "6667, 51234" is answered "6667, 51234 :
    ''' USERID : UNIX : name".
    ''' </summary>
    Public Sub IdentdListen()

        tcpListener = New System.Net.Sockets.TcpListener(113)

        Console.WriteLine("Waiting for a connection....")

        Try
            ' If the port cannot be bound, the error is logged and the thread ends while the
            ' client keeps running.
            tcpListener.Start()
        Catch e As Exception
            AT(vbCrLf & "*** Identd Error: " & e.ToString & vbCrLf)
            Exit Sub
        End Try

        Dim tcpClient As System.Net.Sockets.TcpClient = Nothing
        Dim networkStream As System.Net.Sockets.NetworkStream
        Dim clientData() As [Byte]
        Dim strClientData As String
        Dim portStringLength As Integer
        Dim charToTest As Integer
        Dim portString As String

        Do While (True)
            System.Threading.Thread.Sleep(1000)

            Try
                If tcpListener.Pending() = True Then

                    tcpClient = tcpListener.AcceptTcpClient()

                    networkStream = tcpClient.GetStream()
                    ' VB array bounds are inclusive, so the buffer is one byte longer than
                    ' ReceiveBufferSize; the unused tail stays zero.
                    clientData = New [Byte](tcpClient.ReceiveBufferSize) {}

                    networkStream.Read(clientData, 0, tcpClient.ReceiveBufferSize)

                    strClientData = System.Text.Encoding.ASCII.GetString(clientData)
                    portStringLength = 0

                    'Unfortunately, the string ends with a carriage return, so we have to chop that off.
                    Do
                        portStringLength += 1
                        charToTest = Asc(Mid(strClientData, portStringLength, 1))
                    Loop Until charToTest = 13

                    portString = Mid(strClientData, 1, portStringLength - 1)

                    AT(vbCrLf & "**** Received identd request : " & portString & "****" & vbCrLf)

                    strClientData = portString & " : USERID : UNIX : " & Me.sUsername & vbCrLf

                    Dim sendBytes As [Byte]() = System.Text.Encoding.ASCII.GetBytes(strClientData)


                    networkStream.Write(sendBytes, 0, sendBytes.Length)
                    tcpClient.Close()

                End If
            Catch e As Exception

                AT(vbCrLf & "*** Identd Error: " & e.ToString & vbCrLf)
                If tcpClient IsNot Nothing Then tcpClient.Close()

            End Try

        Loop

    End Sub

    ''' <summary>
    ''' Opens the command menu 10 pixels inside the button's top-left corner.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim coordinate As New Point()
        coordinate.X = 10
        coordinate.Y = 10

        ContextMenu1.Show(Me.Button2, coordinate)
    End Sub

    ''' <summary>
    ''' Copies the chosen command into the input box as a prefix, with "/join" pre-filled as "/join
    ''' #". The caret is then moved to the end so the user can type the arguments.
    ''' </summary>
    Private Sub CommandMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click, MenuItem3.Click, MenuItem4.Click, MenuItem5.Click, MenuItem6.Click, MenuItem7.Click, MenuItem8.Click, MenuItem9.Click, MenuItem10.Click, MenuItem11.Click, MenuItem12.Click, MenuItem13.Click, MenuItem14.Click, MenuItem15.Click, MenuItem16.Click
        Dim item As MenuItem = CType(sender, MenuItem)

        If item.Text = "/" Then
            txtSend.Text = "/"
        ElseIf item.Text = "/join" Then
            txtSend.Text = "/join #"
        Else
            txtSend.Text = item.Text & " "
        End If

        txtSend.Select(txtSend.Text.Length, 0)
        txtSend.ScrollToCaret()
    End Sub

End Class
