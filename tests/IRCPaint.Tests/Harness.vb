Imports System.Net
Imports System.Net.Sockets
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs the tests' bodies on one thread that pumps window messages, and drives controls.</summary>
Public Module UI

    ' Mono's WindowsFormsSynchronizationContext stays with the first thread that made a form, so
    ' every test runs on that one thread.
    Private ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly uiThread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each body In work.GetConsumingEnumerable()
                                    body()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                             If f.MdiParent Is Nothing Then f.Close()
                         Next
                         Application.DoEvents()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Pumps messages until the condition holds; fails after a few seconds.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal what As String, Optional ByVal ms As Integer = 5000)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do Until condition()
            If sw.ElapsedMilliseconds > ms Then Throw New TimeoutException("Waited for " & what)
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Public Sub Pump(ByVal ms As Integer)
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Once a visible form of type T opens (a dialog too), hands it to the action.</summary>
    Public Sub WhenOpen(Of T As Form)(ByVal action As Action(Of T), Optional ByVal typeName As String = Nothing)
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (typeName Is Nothing OrElse x.GetType().Name = typeName))
                                   If f IsNot Nothing Then
                                       timer.Stop()
                                       action(f)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Once VB's InputBox opens, types the text into it and presses OK.</summary>
    Public Sub AnswerInputBox(ByVal text As String)
        WhenOpen(Of Form)(Sub(d)
                              d.Controls.OfType(Of TextBox)().First().Text = text
                              d.AcceptButton.PerformClick()
                          End Sub, "Form")
    End Sub

    ''' <summary>Runs the body with a new empty folder as the working folder, where cset.kjm lives.</summary>
    Public Sub InNewFolder(ByVal body As Action)
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim saved = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(folder)
        Try
            body()
        Finally
            Directory.SetCurrentDirectory(saved)
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>Connect, and Okay in the settings dialog with these values; returns the server window.</summary>
    Public Function Connect(ByVal main As IRCPaint.Form1, ByVal port As Integer, ByVal nick As String, ByVal ident As Boolean) As IRCPaint.cmdLog
        WhenOpen(Of IRCPaint.formSettings)(Sub(s)
                                               s.txtNickname.Text = nick
                                               s.txtUsername.Text = nick & "user"
                                               s.txtServer.Text = "127.0.0.1"
                                               s.txtPort.Text = port.ToString()
                                               s.CheckBoxIdent.Checked = ident
                                               s.butOkay.PerformClick()
                                           End Sub)
        main.MainMenu1.MenuItems(0).PerformClick()
        Return OpenForm(Of IRCPaint.cmdLog)()
    End Function

    Public Function OpenForm(Of T As Form)(Optional ByVal caption As String = Nothing) As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) caption Is Nothing OrElse f.Text = caption)
    End Function

    ''' <summary>Calls a control's protected On... method, as a key, mouse or scroll event would.</summary>
    Public Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Public Sub Press(ByVal target As Control, ByVal key As Keys)
        Raise(target, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    ''' <summary>Drags the left button through the points.</summary>
    Public Sub Drag(ByVal target As Control, ParamArray points() As Point)
        Raise(target, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, points(0).X, points(0).Y, 0))
        For Each p In points.Skip(1)
            Raise(target, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, p.X, p.Y, 0))
        Next
        Raise(target, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, points.Last().X, points.Last().Y, 0))
    End Sub

End Module

''' <summary>A listening socket on 127.0.0.1 in the IRC server's place; it keeps the lines the client sends.</summary>
Public Class FakeServer
    Implements IDisposable

    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    Private client As TcpClient
    Private ReadOnly received As New List(Of String)
    Public Closed As Boolean

    Public Sub New()
        listener.Start()
        Dim t As New Thread(AddressOf Accept) With {.IsBackground = True}
        t.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Accept()
        Try
            client = listener.AcceptTcpClient()
            Dim reader As New StreamReader(client.GetStream(), Encoding.UTF8)
            Do
                Dim line = reader.ReadLine()
                If line Is Nothing Then Exit Do
                SyncLock received
                    received.Add(line)
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
        Closed = True
    End Sub

    Public ReadOnly Property Lines As String()
        Get
            SyncLock received
                Return received.ToArray()
            End SyncLock
        End Get
    End Property

    ''' <summary>Pumps messages until the client has sent a line that starts so, and returns it.</summary>
    Public Function WaitLine(ByVal start As String) As String
        Dim found As String = Nothing
        UI.WaitFor(Function()
                       found = Lines.FirstOrDefault(Function(l) l.StartsWith(start))
                       Return found IsNot Nothing
                   End Function, "a line " & start)
        Return found
    End Function

    Public Sub Clear()
        SyncLock received
            received.Clear()
        End SyncLock
    End Sub

    ''' <summary>Sends raw text; Say adds the line end.</summary>
    Public Sub SendRaw(ByVal text As String)
        UI.WaitFor(Function() client IsNot Nothing, "the client to connect")
        Dim bytes = Encoding.UTF8.GetBytes(text)
        client.GetStream().Write(bytes, 0, bytes.Length)
    End Sub

    Public Sub Say(ByVal line As String)
        SendRaw(line & vbCrLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
        If client IsNot Nothing Then client.Close()
    End Sub

End Class

''' <summary>The program started and connected through its settings dialog to a FakeServer.</summary>
Public Class Session
    Implements IDisposable

    Public ReadOnly Server As New FakeServer
    Public ReadOnly Main As New IRCPaint.Form1
    Public ReadOnly Log As IRCPaint.cmdLog

    Public Sub New(Optional ByVal nick As String = "me", Optional ByVal ident As Boolean = False)
        Main.Show()
        Log = UI.Connect(Main, Server.Port, nick, ident)
        Server.WaitLine("USER")
    End Sub

    ''' <summary>Types a line into the server window and presses Enter.</summary>
    Public Sub Type(ByVal text As String)
        Enter(Log.txtSend, text)
    End Sub

    Public Sub Enter(ByVal box As Control, ByVal text As String)
        box.Text = text
        UI.Press(box, Keys.Enter)
    End Sub

    ''' <summary>Joins the channel by /join, has the server list its nicks, and returns its window.</summary>
    Public Function Join(ByVal channel As String) As IRCPaint.formChannel
        Type("/join " & channel)
        Dim frm = UI.OpenForm(Of IRCPaint.formChannel)(channel)
        Server.Say(":irc.test 353 me = " & channel & " :@me +bob")
        UI.WaitFor(Function() frm.listNicks.Items.Count = 2, "the nick list")
        Return frm
    End Function

    ''' <summary>Has the server send the line, and waits until the box shows the text.</summary>
    Public Sub Expect(ByVal line As String, ByVal box As RichTextBox, ByVal text As String)
        Server.Say(line)
        UI.WaitFor(Function() box.Text.Contains(text), text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
        UI.Pump(50)
        Server.Dispose()
    End Sub

End Class
