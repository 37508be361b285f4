Imports System.Net
Imports System.Net.Sockets
Imports IRCPaint

''' <summary>The rules, branches and error paths that those tasks rest on.</summary>
Public Class ConnectionRuleTests

    ''' <summary>
    ''' The first write stops mid-line. SocketsClient keeps bytes after the last line feed in its
    ''' pending list until the rest of the line arrives. So the log should show the two pieces
    ''' joined into one line, not "Wel" and "come here" on separate lines.
    ''' </summary>
    <Fact>
    Public Sub LineSplitAcrossTwoReads_IsHandledAsOneLine()
        UI.Run(Sub()
                   Using s As New Session("me")
                       s.Server.SendRaw(":irc.test 001 me :Wel")
                       ' Pumping for 200 ms gives the first fragment time to reach the client as a
                       ' read of its own, before the rest is sent.
                       UI.Pump(200)
                       ' The PING shares the write that completes the first line. Once the PONG
                       ' comes back, that whole chunk has been handled, so the assertion below can
                       ' read the log.
                       s.Server.SendRaw("come here" & vbCrLf & "PING :x" & vbCrLf)
                       s.Server.WaitLine("PONG :x")
                       Assert.Contains("irc.test 001 me :Welcome here", s.Log.TextBox1.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RefusedConnection_ShowsTheError()
        ' A listener on port 0 gets a free port from the system. Stopping it at once leaves a port
        ' where the connection should be refused.
        Dim closed As New TcpListener(IPAddress.Loopback, 0)
        closed.Start()
        Dim port = CType(closed.LocalEndpoint, IPEndPoint).Port
        closed.Stop()
        UI.Run(Sub()
                   Dim main As New Form1
                   main.Show()
                   ' SocketsClient.Connect returns at once. The refusal is thrown from tcp.Connect
                   ' on the reader thread and posted back as onError, so the test has to wait for
                   ' the text rather than check it straight away.
                   Dim log = UI.Connect(main, port, "me", False)
                   UI.WaitFor(Function() log.TextBox1.Text.Contains("Error: "), "the error")
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsFileWithoutIdentLine_TurnsIdentOn()
        UI.InNewFolder(Sub()
                       ' The settings file has five lines and no sixth one for ident. The test
                       ' expects the ident box to come up checked anyway.
                       File.WriteAllLines("cset.kjm", {"nick1", "user1", "irc.example", "6668", "about me"})
                       UI.Run(Sub()
                                  Dim main As New Form1
                                  main.Show()
                                  Dim ident As Boolean
                                  ' The dialog is closed without pressing Okay. Form1 builds a
                                  ' cmdLog only when sResult is "Okay", so the later assertion
                                  ' expects no server window.
                                  UI.WhenOpen(Of formSettings)(Sub(d)
                                                                   ident = d.CheckBoxIdent.Checked
                                                                   d.Close()
                                                               End Sub)
                                  ' PerformClick reaches ShowDialog, which runs its own message
                                  ' loop. The WhenOpen timer ticks inside that loop, reads the box
                                  ' and closes the dialog, so ident is already set when the Assert
                                  ' runs.
                                  main.MainMenu1.MenuItems(0).PerformClick()
                                  Assert.True(ident)
                                  Assert.Null(UI.OpenForm(Of cmdLog)())
                              End Sub)
                       End Sub)
    End Sub

    <Fact>
    Public Sub QuitCommand_SendsQuitAndClosesTheServerWindow()
        UI.Run(Sub()
                   Using s As New Session("me")
                       s.Type("/quit see you")
                       s.Server.WaitLine("QUIT :see you")
                       ' FakeServer.Closed becomes true once ReadLine returns Nothing. That shows
                       ' the client closed its end after sending QUIT.
                       UI.WaitFor(Function() s.Server.Closed, "the connection to close")
                       Assert.Null(UI.OpenForm(Of cmdLog)())
                       Assert.True(s.Main.MainMenu1.MenuItems(0).Enabled)
                   End Using
               End Sub)
    End Sub

End Class

Public Class CommandRuleTests

    ''' <summary>
    ''' Each row types a command that lacks arguments. The test expects the usage format in the
    ''' server log and no new line at the server.
    ''' </summary>
    <Theory>
    <InlineData("/msg bob", "/msg <nick> <message>")>
    <InlineData("/describe bob", "/describe <nick> <message>")>
    <InlineData("/mode", "/mode <target> <options>")>
    <InlineData("/join", "/join <#channel>")>
    <InlineData("/kick #c", "/kick <target> <#channel>")>
    <InlineData("/part", "/part <#channel>")>
    <InlineData("/leave", "/leave <#channel>")>
    <InlineData("/nick", "/nick <new nickname>")>
    Public Sub MissingArguments_ShowTheFormatAndSendNothing(ByVal typed As String, ByVal format As String)
        UI.Run(Sub()
                   Using s As New Session("me")
                       ' The count is taken before typing, so any line the command sends would
                       ' show up as a difference.
                       Dim sent = s.Server.Lines.Length
                       s.Type(typed)
                       Assert.Contains("*** Insufficient parameters.  Format: " & format, s.Log.TextBox1.Text)
                       ' Pumping gives a line that was sent time to reach FakeServer's reader
                       ' thread before counting. Without it, a late line would go unnoticed and
                       ' the test would pass wrongly.
                       UI.Pump(100)
                       Assert.Equal(sent, s.Server.Lines.Length)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PartAndClosingTheWindow_LeaveTheChannel()
        UI.Run(Sub()
                   Using s As New Session("me")
                       s.Join("#c")
                       s.Type("/part #c bye all")
                       s.Server.WaitLine("PART #c :bye all")
                       Assert.Null(UI.OpenForm(Of formChannel)("#c"))
                       ' Closing the channel window, with no /part, is expected to send PART for
                       ' that channel too.
                       s.Join("#d").Close()
                       s.Server.WaitLine("PART #d")
                       s.Type("/clear")
                       Assert.Equal("", s.Log.TextBox1.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ChannelHistory_KeepsOnlyLinesThatWereEntered()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       s.Enter(ch.txtSend, "first")
                       ' An empty line is entered after "first". Up must still bring back "first",
                       ' which shows that empty entries are not kept in the history.
                       s.Enter(ch.txtSend, "")
                       UI.Press(ch.txtSend, Keys.Up)
                       Assert.Equal("first", ch.txtSend.Text)
                   End Using
               End Sub)
    End Sub

End Class

Public Class ChannelRuleTests

    <Fact>
    Public Sub ChannelNameInAnotherCase_FindsTheWindow()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       s.Expect(":bob!b@host PRIVMSG #C :shout", ch.txtChat, "<bob> shout")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ChannelEvents_AreShownInTheChannelWindow()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       s.Expect(":carl!c@host JOIN :#c", ch.txtChat, "*** carl!c@host has joined #c")
                       s.Expect(":carl!c@host PART #c :", ch.txtChat, "*** carl!c@host has left #c")
                       s.Expect(":me!m@host KICK #c carl :go away", ch.txtChat, "*** User me!m@host Kicked carl :go away")
                       s.Expect(":me!m@host MODE #c +m", ch.txtChat, "*** me!m@host changed mode on #c to +m")
                       ' After the MODE line, the test expects the client to ask the server for
                       ' the channel's names.
                       s.Server.WaitLine("NAMES #c")
                       s.Expect(":bob!b@host QUIT :gone", ch.txtChat, "*** bob has quit.")
                       ' Join's 353 reply listed "@me +bob". Once bob quits, only "@me" should be
                       ' left in the list.
                       Assert.Equal({"@me"}, ch.listNicks.Items.Cast(Of String)())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TwentiethInk_TrimsTheChatToItsSecondHalf()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       s.Expect(":bob!b@host PRIVMSG #c :first words", ch.txtChat, "first words")
                       ' A drag from (5, 5) to (40, 30) adds one stroke, so InkToXML has something
                       ' to send.
                       UI.Drag(ch.InkPicture1, New Point(5, 5), New Point(40, 30))
                       Dim ink = ch.InkToXML()
                       For id = 1 To 20
                           ' Each ink arrives as three lines sharing an id: "<%INK id" opens it,
                           ' "%INK id data" carries it and "%INK> id" closes it.
                           s.Server.Say(":bob!b@host PRIVMSG #c :<%INK " & id)
                           s.Server.Say(":bob!b@host PRIVMSG #c :%INK " & id & " " & ink)
                           s.Server.Say(":bob!b@host PRIVMSG #c :%INK> " & id)
                       Next
                       ' After twenty inks, the earlier text should be gone from the chat, and no
                       ' ink should be reported as corrupted.
                       UI.WaitFor(Function() Not ch.txtChat.Text.Contains("first words"), "the trim")
                       Assert.DoesNotContain("corrupted", ch.txtChat.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ErrorReplies_GoToTheirChannelOrElseTheServerWindow()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       s.Expect(":irc.test 482 me #c :You're not channel operator", ch.txtChat, "You're not channel operator")
                       ' A 404 for #other finds no window, since FindFormByText returns Nothing
                       ' for it. It is expected in the server log instead of the open channel.
                       s.Expect(":irc.test 404 me #other :Cannot send to channel", s.Log.TextBox1, "Cannot send to channel")
                       Assert.DoesNotContain("Cannot send", ch.txtChat.Text)
                   End Using
               End Sub)
    End Sub

End Class

Public Class PrivateRuleTests

    <Fact>
    Public Sub MessageFromANewNick_OpensAPrivateWindowByItself()
        UI.Run(Sub()
                   Using s As New Session("me")
                       s.Server.Say(":carl!c@host PRIVMSG me :hi")
                       UI.WaitFor(Function() UI.OpenForm(Of formPrivMsg)("carl") IsNot Nothing, "the private window")
                       Dim pm = UI.OpenForm(Of formPrivMsg)("carl")
                       ' A window opened by an incoming message should point back to the server
                       ' window that received it, and sit inside the main window.
                       Assert.Same(s.Log, pm.ParentFrm)
                       Assert.Same(s.Main, pm.MdiParent)
                       Assert.Contains("<carl> hi", pm.TextBox1.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub InkSentToMe_OpensAPrivateWindowWithTheInk()
        UI.Run(Sub()
                   Dim lines As String()
                   Using s As New Session("me")
                       ' /msg opens the private window to "you" that the ink is drawn and sent
                       ' from.
                       s.Type("/msg you look")
                       Dim pm = UI.OpenForm(Of formPrivMsg)("you")
                       UI.Drag(pm.InkPicture1, New Point(5, 5), New Point(90, 60))
                       pm.butSendInk.PerformClick()
                       s.Server.WaitLine("PRIVMSG you :%INK> 0")
                       Assert.Contains("<me inks>", pm.TextBox1.Text)
                       ' Every ink line sent to the server is kept, so it can be replayed to a
                       ' second client.
                       lines = s.Server.Lines.Where(Function(l) l.Contains("INK")).ToArray()
                   End Using
                   ' The second session has its own FakeServer and the nick "you". Prefixing
                   ' ":me!m@host" makes the replayed lines arrive as private messages from me.
                   Using s As New Session("you")
                       For Each line In lines
                           s.Server.Say(":me!m@host " & line)
                       Next
                       UI.WaitFor(Function() UI.OpenForm(Of formPrivMsg)("me") IsNot Nothing AndAlso UI.OpenForm(Of formPrivMsg)("me").TextBox1.Text.Contains("<me inks>"), "the ink")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CorruptedInk_ShowsTheCorruptedLine()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       s.Server.Say(":bob!b@host PRIVMSG #c :<%INK 7")
                       s.Server.Say(":bob!b@host PRIVMSG #c :%INK 7 bm90IGluaw==")
                       ' The closing line ends the ink, and the chat is expected to say that it
                       ' was corrupted instead of showing a drawing.
                       s.Expect(":bob!b@host PRIVMSG #c :%INK> 7", ch.txtChat, "<bob tried to ink a message, but it was corrupted.>")
                   End Using
               End Sub)
    End Sub

End Class
