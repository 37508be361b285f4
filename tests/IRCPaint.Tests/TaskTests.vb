Imports System.Net.Sockets
Imports IRCPaint

''' <summary>One test for each task the program offers its user, run through the program as it joins its windows.</summary>
Public Class TaskTests

    <Fact>
    Public Sub Start_ShowsMdiMainWindowWithConnectOnly()
        UI.Run(Sub()
                   Dim main As New Form1
                   main.Show()
                   Assert.True(main.IsMdiContainer)
                   Assert.Equal("Connect", main.MainMenu1.MenuItems(0).Text)
                   Assert.True(main.MainMenu1.MenuItems(0).Enabled)
                   Assert.Equal("Disconnect", main.MainMenu1.MenuItems(1).Text)
                   Assert.False(main.MainMenu1.MenuItems(1).Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Settings_LoadsSavesClearsAndCancelDoesNotConnect()
        UI.InNewFolder(Sub()
                       ' The six lines are read as nickname, username, server, port, personal text
                       ' and the ident flag, where "1" means the ident box is checked; the
                       ' assertions below depend on this order.
                       File.WriteAllLines("cset.kjm", {"nick1", "user1", "irc.example", "6668", "about me", "1"})
                       UI.Run(Sub()
                                  Dim main As New Form1
                                  main.Show()
                                  Dim message As String = Nothing
                                  ' The handler is registered before the Connect click further
                                  ' down, so it is in place when that click opens the settings
                                  ' window; everything inside it runs while that window is
                                  ' showing.
                                  UI.WhenOpen(Of formSettings)(
                                      Sub(s)
                                          Assert.Equal({"nick1", "user1", "irc.example", "6668", "about me"}, {s.txtNickname.Text, s.txtUsername.Text, s.txtServer.Text, s.txtPort.Text, s.txtPersonal.Text})
                                          Assert.True(s.CheckBoxIdent.Checked)
                                          s.txtNickname.Text = "nick2"
                                          s.CheckBoxIdent.Checked = False
                                          ' This is registered before Save is clicked, so the
                                          ' confirmation box that Save raises is read and closed
                                          ' as soon as it appears.
                                          UI.WhenOpen(Of Form)(Sub(box)
                                                                   ' The box's text is kept in a non-public instance
                                                                   ' field, so it is read through reflection and
                                                                   ' checked after the dialog is closed.
                                                                   message = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                                                                   box.Close()
                                                               End Sub, "MessageBoxForm")
                                          ' Saving writes the current fields, with nickname
                                          ' "nick2" and the ident box unchecked, which the file
                                          ' check at the end expects as "nick2" and "0".
                                          s.butSave.PerformClick()
                                          s.ButClearAll.PerformClick()
                                          ' All five text fields are joined, so one comparison
                                          ' with the empty string proves that every field was
                                          ' cleared.
                                          Assert.Equal("", s.txtNickname.Text & s.txtUsername.Text & s.txtServer.Text & s.txtPort.Text & s.txtPersonal.Text)
                                          Assert.False(s.CheckBoxIdent.Checked)
                                          ' Cancel comes after Clear All, so the file keeps the
                                          ' saved values and no connection is started.
                                          s.butCancel.PerformClick()
                                      End Sub)
                                  ' The Connect item opens the settings window, which runs the
                                  ' handler above and returns only when that window has closed.
                                  main.MainMenu1.MenuItems(0).PerformClick()
                                  Assert.Equal("Settings saved.", message)
                                  ' Cancel must not open the server window or disable Connect.
                                  Assert.Null(UI.OpenForm(Of cmdLog)())
                                  Assert.True(main.MainMenu1.MenuItems(0).Enabled)
                              End Sub)
                       ' Clearing the fields did not rewrite the file, and the unchecked box was
                       ' saved as "0".
                       Assert.Equal({"nick2", "user1", "irc.example", "6668", "about me", "0"}, File.ReadAllLines("cset.kjm"))
                       End Sub)
    End Sub

    <Fact>
    Public Sub Connect_RegistersShowsServerLinesAndAnswersPing()
        UI.Run(Sub()
                   Using s As New Session("me")
                       ' The server window is a child of the main window. Connect and Disconnect
                       ' swap their enabled states once a session is running.
                       Assert.Same(s.Main, s.Log.MdiParent)
                       Assert.False(s.Main.MainMenu1.MenuItems(0).Enabled)
                       Assert.True(s.Main.MainMenu1.MenuItems(1).Enabled)
                       ' The first two lines sent are the registration. The username "meuser" is
                       ' the same one the ident reply is expected to carry.
                       Assert.Equal({"NICK me", "USER meuser localhost 0.0.0.0 :* "}, s.Server.Lines.Take(2))
                       Assert.Contains("Attempting connection", s.Log.TextBox1.Text)
                       Assert.Contains("Connected to server.", s.Log.TextBox1.Text)
                       ' A 001 welcome line from the server shows up as its text in the server
                       ' window.
                       s.Expect(":irc.test 001 me :Welcome to the test net", s.Log.TextBox1, "Welcome to the test net")
                       s.Server.Say("PING :irc.test")
                       ' WaitLine returns the matching line, so the PONG must echo the PING
                       ' argument exactly.
                       Assert.Equal("PONG :irc.test", s.Server.WaitLine("PONG"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub NickInUse_AsksForAnotherNickAndSendsIt()
        UI.Run(Sub()
                   Using s As New Session("me")
                       ' The nickname dialog is answered in advance because the 433 reply below
                       ' opens it.
                       UI.WhenOpen(Of formNickCollide)(Sub(d)
                                                           d.txtNickName.Text = "me2"
                                                           d.butOkay.PerformClick()
                                                       End Sub)
                       ' A 433 reply means the nickname is taken. The new nickname typed in the
                       ' dialog is then sent as NICK and stored as the window's own nickname.
                       s.Server.Say(":irc.test 433 * me :Nickname already in use")
                       s.Server.WaitLine("NICK me2")
                       Assert.Equal("me2", s.Log.sNickname)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Ident_AnswersRequestOnPort113AndShowsIt()
        UI.Run(Sub()
                   Using s As New Session("me", ident:=True)
                       Dim answer As String = Nothing
                       ' The ident query runs on its own thread so its blocking read does not hold
                       ' up the test body, which polls until the thread finishes.
                       Dim asker As New Thread(Sub()
                                                   Using c As New TcpClient("127.0.0.1", 113)
                                                       Dim w As New StreamWriter(c.GetStream())
                                                       ' An ident query names a pair of ports. The reply
                                                       ' must repeat the pair, then add USERID, the system
                                                       ' type and the username.
                                                       w.Write("6193, 23" & vbCrLf)
                                                       w.Flush()
                                                       answer = New StreamReader(c.GetStream()).ReadLine()
                                                   End Using
                                               End Sub)
                       asker.Start()
                       UI.WaitFor(Function() Not asker.IsAlive, "the ident answer")
                       Assert.Equal("6193, 23 : USERID : UNIX : meuser", answer)
                       ' The received query is also written to the server window.
                       UI.WaitFor(Function() s.Log.TextBox1.Text.Contains("Received identd request : 6193, 23"), "the ident line")
                   End Using
                   'Port 113 taken: the error is shown and the program goes on.
                   Dim holder As New TcpListener(Net.IPAddress.Any, 113)
                   holder.Start()
                   Using s As New Session("me", ident:=True)
                       UI.WaitFor(Function() s.Log.TextBox1.Text.Contains("Identd Error"), "the ident error")
                       s.Server.Say("PING :alive")
                       s.Server.WaitLine("PONG :alive")
                   End Using
                   ' The port is released so that later tests can bind it.
                   holder.Stop()
               End Sub)
    End Sub


    <Fact>
    Public Sub Commands_GoToTheServerAsTyped()
        UI.Run(Sub()
                   Using s As New Session("me")
                       ' The slash is removed and the rest is passed on as typed, so the command
                       ' stays lowercase.
                       s.Type("/whois bob")
                       s.Server.WaitLine("whois bob")
                       ' Text without a leading slash is sent unchanged.
                       s.Type("LIST")
                       s.Server.WaitLine("LIST")
                       ' /topic puts a colon before the topic text.
                       s.Type("/topic #c a new topic")
                       s.Server.WaitLine("TOPIC #c :a new topic")
                       ' /do sends the rest of the line raw, colon included.
                       s.Type("/do AWAY :gone")
                       s.Server.WaitLine("AWAY :gone")
                       ' /msg becomes a PRIVMSG and opens a private window for the target, which
                       ' shows our own line.
                       s.Type("/msg bob hi there")
                       s.Server.WaitLine("PRIVMSG bob :hi there")
                       Assert.Contains("<me> hi there", UI.OpenForm(Of formPrivMsg)("bob").TextBox1.Text)
                       ' /describe wraps the text in CTCP ACTION, with Chr(1) at both ends.
                       s.Type("/describe bob waves")
                       s.Server.WaitLine("PRIVMSG bob :" & Chr(1) & "ACTION waves" & Chr(1))
                       ' Without topic text, /topic prints its usage line to the server window.
                       s.Type("/topic #c")
                       Assert.Contains("*** Insufficient parameters.  Format: /topic <#channel> <new topic>", s.Log.TextBox1.Text)
                       ' After /nick, a message addressed to the new nickname must be treated as
                       ' our own and open a private window for the sender.
                       s.Type("/nick newme")
                       s.Server.WaitLine("nick newme")
                       s.Server.Say(":carl!c@host PRIVMSG newme :hi")
                       UI.WaitFor(Function() UI.OpenForm(Of formPrivMsg)("carl") IsNot Nothing, "a private window for the new nick")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub HistoryAndSlashMenu_FillTheInputBox()
        UI.Run(Sub()
                   Using s As New Session("me")
                       s.Type("/whois a")
                       s.Type("/whois b")
                       ' Up recalls the most recent command first.
                       UI.Press(s.Log.txtSend, Keys.Up)
                       Assert.Equal("/whois b", s.Log.txtSend.Text)
                       ' The scroll handler is raised directly. An end-scroll at position 0
                       ' selects the oldest entry, "/whois a".
                       UI.Raise(s.Log.CmdScrollBar, "OnScroll", New ScrollEventArgs(ScrollEventType.EndScroll, 0))
                       Assert.Equal("/whois a", s.Log.txtSend.Text)
                       ' Down moves forward again to the newer entry.
                       UI.Press(s.Log.txtSend, Keys.Down)
                       Assert.Equal("/whois b", s.Log.txtSend.Text)
                       ' Menu items only put a command prefix in the input box; nothing is sent.
                       s.Log.MenuItem15.PerformClick()
                       Assert.Equal("/whois ", s.Log.txtSend.Text)
                       ' Each window type has its own prefix item: the channel item gives "/join
                       ' #" and the private one gives a bare slash.
                       Dim ch = s.Join("#c")
                       ch.MenuItem16.PerformClick()
                       Assert.Equal("/join #", ch.txtSend.Text)
                       s.Type("/msg bob hi")
                       Dim pm = UI.OpenForm(Of formPrivMsg)("bob")
                       pm.MenuItem2.PerformClick()
                       Assert.Equal("/", pm.txtSend.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub JoinChannel_OpensOneChannelWindowAndSendsJoinAndMode()
        UI.Run(Sub()
                   Using s As New Session("me")
                       ' Joining opens the channel window at once, before the server replies. The
                       ' window is an MDI child of the main window and keeps the server window as
                       ' its parent form.
                       s.Type("/join #c")
                       Dim ch = UI.OpenForm(Of formChannel)("#c")
                       Assert.Same(s.Main, ch.MdiParent)
                       Assert.Same(s.Log, ch.ParentFrm)
                       ' The join is sent with a trailing colon and followed by a MODE query for
                       ' the channel.
                       s.Server.WaitLine("JOIN #c :")
                       s.Server.WaitLine("MODE #c")
                       ' Joining a channel that is already open must not create a second window.
                       s.Type("/join #c")
                       Assert.Single(Application.OpenForms.OfType(Of formChannel)())
                       ' The input box answer is set up before the menu click that asks for it.
                       ' The plain name "other" gets a "#" in front.
                       UI.AnswerInputBox("other")
                       s.Log.MenuItem1.PerformClick()
                       Assert.NotNull(UI.OpenForm(Of formChannel)("#other"))
                       s.Server.WaitLine("JOIN #other")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ChannelWindow_ShowsMessagesNicksModesAndTopic()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       ' The nick list keeps the @ and + prefixes of the names that Join brought
                       ' in.
                       Assert.Equal({"@me", "+bob"}, ch.listNicks.Items.Cast(Of String)())
                       s.Expect(":bob!b@host PRIVMSG #c :hello all", ch.txtChat, "<bob> hello all")
                       ' A 324 reply puts the modes in the caption in parentheses, followed by a
                       ' space that the topic later fills.
                       s.Server.Say(":irc.test 324 me #c +nt")
                       UI.WaitFor(Function() ch.Text = "#c (+nt) ", "the modes in the caption")
                       ' A 332 reply adds the topic after the modes, keeping the modes already
                       ' shown.
                       s.Server.Say(":irc.test 332 me #c :the topic")
                       UI.WaitFor(Function() ch.Text = "#c (+nt) the topic", "the topic in the caption")
                       ' A further message checks that the window still receives chat after its
                       ' caption has changed.
                       s.Expect(":bob!b@host PRIVMSG #c :still here", ch.txtChat, "<bob> still here")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TalkInChannel_SendsPrivmsgClearsAndPassesCommands()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       ' Plain text in the channel input goes out as a PRIVMSG to the channel and
                       ' is echoed locally with our nickname.
                       s.Enter(ch.txtSend, "hi all")
                       s.Server.WaitLine("PRIVMSG #c :hi all")
                       Assert.Contains("<me> hi all", ch.txtChat.Text)
                       ' /clear empties the chat text locally, while other slash commands are
                       ' passed to the server.
                       s.Enter(ch.txtSend, "/clear")
                       Assert.Equal("", ch.txtChat.Text)
                       s.Enter(ch.txtSend, "/whois bob")
                       s.Server.WaitLine("whois bob")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ChannelMenus_SendTheNickAndChannelCommands()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       ' Index 1 selects bob, whom the nick menu commands use as their target.
                       ch.listNicks.SelectedIndex = 1
                       ' Each nick and channel menu item is clicked in turn. The expected lines
                       ' below are only checked for presence, not order.
                       For Each item In {ch.MenuItem1, ch.MenuItem2, ch.MenuItem3, ch.MenuItem4, ch.MenuItem5, ch.MenuItem6, ch.MenuItem7, ch.MenuItem8}
                           item.PerformClick()
                       Next
                       ' The topic item asks for the text through an input box, so the answer is
                       ' set up before the click.
                       UI.AnswerInputBox("new topic")
                       ch.MenuItem9.PerformClick()
                       s.Server.WaitLine("TOPIC #c :new topic")
                       For Each line In {"whois bob", "KICK #c bob", "MODE #c +o bob", "MODE #c -o bob", "MODE #c +v bob", "MODE #c -v bob", "MODE #c +b"}
                           Assert.Contains(line, s.Server.Lines)
                       Next
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub PrivateMessages_OpenFromNickListShowAndSend()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       ch.listNicks.SelectedIndex = 1
                       ' OnDoubleClick is protected, so the double-click is raised through the
                       ' helper; it opens a private window for the selected nickname.
                       UI.Raise(ch.listNicks, "OnDoubleClick", EventArgs.Empty)
                       Dim pm = UI.OpenForm(Of formPrivMsg)("bob")
                       ' The private window belongs to the server window, and messages addressed
                       ' to us from bob appear in it.
                       Assert.Same(s.Log, pm.ParentFrm)
                       s.Expect(":bob!b@host PRIVMSG me :psst", pm.TextBox1, "<bob> psst")
                       s.Enter(pm.txtSend, "hey")
                       s.Server.WaitLine("PRIVMSG bob :hey")
                       Assert.Contains("<me> hey", pm.TextBox1.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Ctcp_VersionAndPingGetNoticeReplies()
        UI.Run(Sub()
                   Using s As New Session("me")
                       ' A CTCP VERSION is logged with the sender's full mask and answered by a
                       ' NOTICE carrying modGlobal.versionReply.
                       s.Expect(":bob!b@host PRIVMSG me :" & Chr(1) & "VERSION" & Chr(1), s.Log.TextBox1, "You were version'ed by bob!b@host")
                       Assert.Equal("NOTICE bob :Version Reply: " & modGlobal.versionReply, s.Server.WaitLine("NOTICE bob :Version"))
                       ' A CTCP PING is answered by a NOTICE carrying modGlobal.pingReply.
                       s.Expect(":bob!b@host PRIVMSG me :" & Chr(1) & "PING 12345" & Chr(1), s.Log.TextBox1, "You were ping'ed by bob!b@host")
                       s.Server.WaitLine("NOTICE bob :" & modGlobal.pingReply)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DrawInk_PenColourWidthAndEraser()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       Dim pad = ch.InkPicture1
                       ' The first stroke uses the default pen, which is black and width 50.
                       UI.Drag(pad, New Point(10, 10), New Point(60, 10))
                       ' The colour and width set here apply only to strokes drawn afterwards, so
                       ' the second stroke is red and 120 wide.
                       ch.butRed.PerformClick()
                       ch.TrackBarInkWidth.Value = 120
                       UI.Drag(pad, New Point(10, 50), New Point(60, 50))
                       Dim strokes = pad.Ink.Strokes
                       Assert.Equal({Color.Black.ToArgb(), Color.Red.ToArgb()}, strokes.Select(Function(k) k.Attributes.Color.ToArgb()))
                       Assert.Equal({50.0F, 120.0F}, strokes.Select(Function(k) k.Attributes.Width))
                       ' In erase mode a touch at (30,11) lands on the first stroke's line at y=10
                       ' and removes it; Single then proves that only the red stroke is left.
                       ch.butErase.PerformClick()
                       UI.Drag(pad, New Point(30, 11))
                       Assert.Equal(Color.Red.ToArgb(), strokes.Single().Attributes.Color.ToArgb())
                       ' Back in draw mode a drag adds a stroke again, so the count returns to 2.
                       ch.butDraw.PerformClick()
                       UI.Drag(pad, New Point(10, 90), New Point(20, 95))
                       Assert.Equal(2, strokes.Count)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Draws a stroke in the channel window and sends it; returns the lines the server got.</summary>
    Private Shared Function SendInk(ByVal s As Session, ByVal ch As formChannel) As String()
        ' A three-point stroke is drawn so the pad holds ink to send.
        UI.Drag(ch.InkPicture1, New Point(10, 10), New Point(80, 40), New Point(150, 20))
        ' The server's lines are cleared so that the returned lines start with this send.
        s.Server.Clear()
        ch.butSendInk.PerformClick()
        ' The closing "%INK> 0" line marks the end of the transfer, so every earlier chunk is
        ' present by then.
        s.Server.WaitLine("PRIVMSG #c :%INK> 0")
        Return s.Server.Lines
    End Function

    <Fact>
    Public Sub SendInk_SendsChunksShowsItAndClearsThePad()
        UI.Run(Sub()
                   Using s As New Session("me")
                       Dim ch = s.Join("#c")
                       Dim lines = SendInk(s, ch)
                       ' The header line comes first and the closing line last. Everything between
                       ' them must be base64 text of 1 to 200 characters, so at least three lines
                       ' means at least one chunk.
                       Assert.Equal("PRIVMSG #c :<%INK 0", lines.First())
                       Assert.True(lines.Length >= 3)
                       Assert.All(lines.Skip(1).Take(lines.Length - 2), Sub(l) Assert.Matches("^PRIVMSG #c :%INK 0 [A-Za-z0-9+/=]{1,200}$", l))
                       ' The sender's own window shows the ink and the pad is emptied after
                       ' sending.
                       Assert.Contains("<me inks>", ch.txtChat.Text)
                       Assert.Empty(ch.InkPicture1.Ink.Strokes)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ReceiveInk_ShowsInkFromAnotherUserInTheChannel()
        UI.Run(Sub()
                   ' The lines captured from one session are replayed to a second one, under the
                   ' nickname "you", as if they came from me.
                   Dim lines As String()
                   Using s As New Session("me")
                       lines = SendInk(s, s.Join("#c"))
                   End Using
                   Using s As New Session("you")
                       Dim ch = s.Join("#c")
                       For Each line In lines
                           ' Each line gets a prefix naming the sender, as the server would add
                           ' it.
                           s.Server.Say(":me!m@host " & line)
                       Next
                       UI.WaitFor(Function() ch.txtChat.Text.Contains("<me inks>"), "the ink")
                       ' The reassembled chunks must decode without the window reporting
                       ' corruption.
                       Assert.DoesNotContain("corrupted", ch.txtChat.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Disconnect_ClosesServerWindowsAndEnablesConnect()
        UI.Run(Sub()
                   Using s As New Session("me")
                       s.Join("#c")
                       s.Type("/msg bob hi")
                       ' Disconnect closes the server connection and every child window, including
                       ' the channel and private windows opened above, and it turns Connect back
                       ' on.
                       s.Main.MainMenu1.MenuItems(1).PerformClick()
                       UI.WaitFor(Function() s.Server.Closed, "the connection to close")
                       Assert.Empty(s.Main.MdiChildren)
                       Assert.True(s.Main.MainMenu1.MenuItems(0).Enabled)
                       Assert.False(s.Main.MainMenu1.MenuItems(1).Enabled)
                   End Using
               End Sub)
    End Sub

End Class
