Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The TCP connection to the IRC server. Connect returns at once; the events are raised on the
''' thread that called Connect, through the SynchronizationContext current at that moment.
''' </summary>
Public Class SocketsClient

    Public Event onConnect()
    Public Event onError(ByVal Description As String)
    ''' <summary>Data holds whole lines: bytes after the last line feed wait for the rest of their line.</summary>
    Public Event onDataArrival(ByVal Data() As Byte, ByVal totBytes As Integer)

    Private client As TcpClient
    Private stream As NetworkStream
    Private context As SynchronizationContext
    Private bClosing As Boolean

    Public Sub Connect(ByVal host As String, ByVal port As Integer)

        context = If(SynchronizationContext.Current, New SynchronizationContext)
        bClosing = False
        client = New TcpClient

        Dim reader As New Thread(Sub() Receive(client, host, port))
        reader.IsBackground = True
        reader.Start()

    End Sub

    Private Sub Receive(ByVal tcp As TcpClient, ByVal host As String, ByVal port As Integer)

        Dim pending As New List(Of Byte)
        Dim buffer(4095) As Byte

        Try
            tcp.Connect(host, port)
            stream = tcp.GetStream()
            Post(Sub() RaiseEvent onConnect())

            Do
                Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                If count <= 0 Then Exit Do

                pending.AddRange(buffer.Take(count))
                Dim lineEnd As Integer = pending.LastIndexOf(10)
                If lineEnd >= 0 Then
                    Dim lines() As Byte = pending.GetRange(0, lineEnd + 1).ToArray()
                    pending.RemoveRange(0, lineEnd + 1)
                    Post(Sub() RaiseEvent onDataArrival(lines, lines.Length))
                End If
            Loop
        Catch ex As Exception
            If Not bClosing Then
                Dim sDescription As String = ex.Message
                Post(Sub() RaiseEvent onError(sDescription))
            End If
        End Try

    End Sub

    'Raises an event on the thread that called Connect, unless Disconnect came first.
    Private Sub Post(ByVal raise As Action)
        context.Post(Sub(state) If Not bClosing Then raise(), Nothing)
    End Sub

    Public Sub SendData(ByVal bytes() As Byte)

        Try
            stream.Write(bytes, 0, bytes.Length)
        Catch ex As Exception
            'Not connected, or the connection is gone: the data is dropped.
        End Try

    End Sub

    Public Sub Disconnect()

        bClosing = True
        If client IsNot Nothing Then client.Close()

    End Sub

    Public Function StringToBytes(ByVal text As String) As Byte()
        Return System.Text.Encoding.UTF8.GetBytes(text)
    End Function

    Public Function BytestoString(ByVal bytes() As Byte) As String
        Return System.Text.Encoding.UTF8.GetString(bytes)
    End Function

End Class
