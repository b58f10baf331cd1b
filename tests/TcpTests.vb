Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading.Tasks

''' <summary>clsTCPIP against peers on 127.0.0.1.</summary>
Public Class TcpTests

    ''' <summary>Ports that no one listens on.</summary>
    Private Shared Function FreePorts(ByVal count As Integer) As Integer()
        ' Binding to port 0 lets the system pick a port. Starting every listener before stopping
        ' any makes the count ports distinct.
        Dim listeners = Enumerable.Range(0, count).Select(Function(i) New TcpListener(IPAddress.Loopback, 0)).ToArray()
        For Each l In listeners
            l.Start()
        Next
        FreePorts = listeners.Select(Function(l) DirectCast(l.LocalEndpoint, IPEndPoint).Port).ToArray()
        For Each l In listeners
            l.Stop()
        Next
    End Function

    ''' <summary>Accepts one connection and gives what it sent until it closed.</summary>
    Private Shared Function Receive(ByVal port As Integer) As Task(Of String)
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Return Task.Run(Function()
                            ' The listener stops once its single connection is accepted. ReadToEnd
                            ' returns only after the peer closes its side, so the task completes
                            ' only when the connection ends.
                            Using c = l.AcceptTcpClient(), r As New StreamReader(c.GetStream(), Encoding.UTF8)
                                l.Stop()
                                Return r.ReadToEnd()
                            End Using
                        End Function)
    End Function

    ''' <summary>
    ''' Accepts one connection and sends text on it, or connects (as soon as the port listens) and sends;
    ''' then closes the connection, or resets it.
    ''' </summary>
    Private Shared Function Send(ByVal port As Integer, ByVal text As String, ByVal listen As Boolean, Optional ByVal reset As Boolean = False) As Task
        Dim l As New TcpListener(IPAddress.Loopback, port)
        ' Only listening mode binds the port; in connecting mode the listener is never started.
        If listen Then l.Start()
        Return Task.Run(Sub()
                            Dim c As TcpClient = Nothing
                            ' In connecting mode, a refused connection is retried every 50 ms
                            ' until the program under test listens on the port. There is no limit
                            ' on retries.
                            While c Is Nothing
                                Try
                                    c = If(listen, l.AcceptTcpClient(), New TcpClient("127.0.0.1", port))
                                Catch ex As SocketException
                                    Threading.Thread.Sleep(50)
                                End Try
                            End While
                            Dim bytes = Encoding.UTF8.GetBytes(text)
                            c.GetStream().Write(bytes, 0, bytes.Length)
                            ' The pause gives the other side time to read the data before this
                            ' side closes.
                            Threading.Thread.Sleep(300)
                            If reset Then
                                ' A linger time of 0 makes the close send a reset instead of a
                                ' normal shutdown.
                                c.Client.LingerState = New LingerOption(True, 0)
                                c.Client.Close()
                            End If
                            c.Close()
                            If listen Then l.Stop()
                        End Sub)
    End Function

    <Fact>
    Public Sub CommandsReachThePeerAndStoreWhatItSends()
        Dim p = FreePorts(8)
        ' Each command gets its own port so each peer serves exactly one step. Both read_data
        ' steps in [again] use p(7).
        Using h As New Harness(Harness.Program("[t]", "send_command 127.0.0.1 " & p(0) & " hello(CR)", "日本語送信 127.0.0.1 " & p(1) & " 日本語",
                                               "トリガ送信 127.0.0.1 " & p(2), "set_loopback", "wait_trigger " & p(3), "端末間の通信をする",
                                               "set_command_length 4", "wait_command ($cmd) " & p(4), "read_command ($rc) 127.0.0.1 " & p(5),
                                               "データ受信 ($rd) 127.0.0.1 " & p(6),
                                               "[again]", "read_data ($rd) 127.0.0.1 " & p(7), "read_data ($rd) 127.0.0.1 " & p(7)))
            h.Start(Sub()
                        Dim command = Receive(p(0)), japanese = Receive(p(1)), trigger = Receive(p(2))
                        ' The first two peers connect to ports where the program listens for
                        ' wait_trigger and wait_command. The last two listen, and the program
                        ' connects to them for read_command and データ受信.
                        Dim peers = {Send(p(3), "x", False), Send(p(4), "hello world", False), Send(p(5), "abc", True), Send(p(6), "d1", True)}
                        h.RunTitle("t")
                        Assert.Equal("hello" & vbCr, command.Result)
                        Assert.Equal("日本語", japanese.Result)
                        ' The trigger send delivers the machine's name.
                        Assert.Equal(My.Computer.Name, trigger.Result)
                        Assert.Contains(h.Messages, Function(m) m.StartsWith("○ - 受信を完了しました [x]"))
                        Assert.Equal("hello", h.Value("$cmd"))
                        Assert.Equal("abc", h.Value("$rc"))
                        Assert.Equal("d1", h.Value("$rd"))
                        ' The first peer has closed: read_data finds that, and the next one connects anew.
                        peers(3).Wait()
                        Dim second = Send(p(7), "d2", True)
                        h.RunTitle("again")
                        Assert.Equal("d2", h.Value("$rd"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AFileSentIsReceivedBackWhole()
        Dim p = FreePorts(3)
        Using h As New Harness("")
            ' The bytes are i Mod 251, repeating 0 to 250 across 5000 bytes, so any lost or
            ' shifted byte breaks the final comparison.
            Dim data = Enumerable.Range(0, 5000).Select(Function(i) CByte(i Mod 251)).ToArray()
            File.WriteAllBytes(Path.Combine(h.dir, "in.bin"), data)
            h.WriteCompass(Harness.Program("[send]", "send_file 127.0.0.1 " & p(0) & " " & Path.Combine(h.dir, "in.bin"),
                                           "[receive]", "ファイル受信待機 " & p(1) & " " & Path.Combine(h.dir, "out.bin"),
                                           "[reset]", "wait_read_file " & p(2) & " " & Path.Combine(h.dir, "reset.bin")))
            h.Start(Sub()
                        Dim sent = Receive(p(0))
                        h.RunTitle("send")
                        ' The text the program sent for in.bin is sent back, with an LF appended,
                        ' to the program's receiving port. Byte equality with in.bin shows the
                        ' round trip restores the file.
                        Dim back = Send(p(1), sent.Result & vbLf, False)
                        h.RunTitle("receive")
                        Assert.Equal(data, File.ReadAllBytes(Path.Combine(h.dir, "out.bin")))
                        ' A connection reset before the end of the data ends the step with a × line and writes no file.
                        Dim reset = Send(p(2), "QUJD", False, True)
                        h.RunTitle("reset")
                        Assert.Contains(h.Messages, Function(m) m.StartsWith("× - "))
                        Assert.False(File.Exists(Path.Combine(h.dir, "reset.bin")))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AFailedReceiveStoresNothingStale()
        Dim p = FreePorts(2)
        Using h As New Harness(Harness.Program("[t]", "read_command ($r) 127.0.0.1 " & p(0), "[u]", "コマンド受信 ($r) 127.0.0.1 " & p(1)))
            h.Start(Sub()
                        Dim peer = Send(p(0), "pong-1", True)
                        h.RunTitle("t")
                        Assert.Equal("pong-1", h.Value("$r"))
                        h.RunTitle("u")
                        ' No peer listens on p(1), so the receive fails. $r ends empty instead of
                        ' keeping pong-1 from the first title.
                        Assert.Equal("", h.Value("$r"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EverySendEndsItsConnection()
        Dim p = FreePorts(20)
        ' One title holds twenty send_command steps, one for each free port.
        Using h As New Harness(Harness.Program({"[t]"}.Concat(p.Select(Function(port) "send_command 127.0.0.1 " & port & " x")).ToArray()))
            h.Start(Sub()
                        Dim peers = p.Select(Function(port) Receive(port)).ToArray()
                        h.RunTitle("t")
                        ' Each Receive finishes only when its connection is closed, so all twenty
                        ' finishing within 5000 ms shows every send closed its connection.
                        Assert.True(Task.WaitAll(peers, 5000))
                    End Sub)
        End Using
    End Sub

End Class
