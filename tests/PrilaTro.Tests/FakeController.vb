Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Plays the controller on a TCP port of this machine: answers ENQ with ACK while Answering, keeps
''' every other byte it receives, and answers each line that starts with a command given to Reply.
''' </summary>
Friend Class FakeController
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the system pick a free port, which PortName reads back.
    ''' </summary>
    Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly received As New StringBuilder()
    Private ReadOnly replies As New Dictionary(Of String, String)
    Private stream As NetworkStream
    Public Property Answering As Boolean = True

    Public Sub New()
        listener.Start()
        ' A background thread does not keep the test process alive.
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Public ReadOnly Property PortName As String
        Get
            Return "TCP:127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public ReadOnly Property Text As String
        Get
            SyncLock received
                Return received.ToString()
            End SyncLock
        End Get
    End Property

    Private Sub Serve()
        Try
            ' Only the first connection is accepted; stream stays Nothing until then, so Send
            ' fails before the program connects.
            stream = listener.AcceptTcpClient().GetStream()
            Dim buf(255) As Byte
            Dim line As New StringBuilder()
            Do
                Dim n = stream.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                For i = 0 To n - 1
                    ' ENQ (5) is answered with ACK (6) and is not recorded, so Text holds only the
                    ' program's commands.
                    If buf(i) = 5 Then
                        If Answering Then Send(ChrW(6))
                    Else
                        SyncLock received
                            received.Append(ChrW(buf(i)))
                        End SyncLock
                        ' CR is kept in the recorded text, which the tests search for as request
                        ' followed by CR, but it ends the line handed to Answer.
                        If buf(i) <> 13 Then
                            line.Append(ChrW(buf(i)))
                        Else
                            Answer(line.ToString())
                            line.Clear()
                        End If
                    End If
                Next
            Loop
        Catch
        End Try
    End Sub

    Public Sub Reply(ByVal command As String, ByVal answer As String)
        SyncLock replies
            replies(command) = answer
        End SyncLock
    End Sub

    Private Sub Answer(ByVal line As String)
        SyncLock replies
            For Each pair In replies
                ' Every key the line starts with sends its answer, so a key such as ^ answers
                ' every line that begins with it.
                If line.StartsWith(pair.Key) Then Send(pair.Value)
            Next
        End SyncLock
    End Sub

    Public Sub Send(ByVal data As String)
        Dim bytes = Encoding.ASCII.GetBytes(data)
        ' Writes come both from this thread and from test threads, so they are serialized on the
        ' listener.
        SyncLock listener
            stream.Write(bytes, 0, bytes.Length)
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener and closing the stream make a waiting Accept or Read throw, which
        ' the empty Catch in Serve absorbs to end the thread.
        listener.Stop()
        If stream IsNot Nothing Then stream.Close()
    End Sub
End Class
