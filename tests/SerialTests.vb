Imports System.Diagnostics
Imports System.Text
Imports System.Threading.Tasks

''' <summary>
''' The serial commands on a socat pseudo-terminal pair standing in for the line: the program opens
''' one end, the test reads and writes the other. Mono's SerialPort needs the LD_PRELOAD stand-in
''' libptyshim.so in the test process (README).
''' </summary>
Public Class SerialTests

    ''' <summary>
    ''' Wraps a pseudo-terminal pair. Path A is given to the program, and the test opens B for
    ''' reading and writing.
    ''' </summary>
    Private Class Line
        Implements IDisposable
        Public ReadOnly A, B As String
        Private ReadOnly socat As Process
        Private ReadOnly reader, writer As FileStream

        Public Sub New(ByVal dir As String, ByVal name As String)
            A = Path.Combine(dir, name & "A")
            B = Path.Combine(dir, name & "B")
            ' Both ends are raw with echo off, so bytes pass unchanged and nothing written comes
            ' back.
            socat = Process.Start("socat", "pty,raw,echo=0,link=" & A & " pty,raw,echo=0,link=" & B)
            Dim sw = Stopwatch.StartNew()
            ' The links appear only once the process has made them, so this waits up to five
            ' seconds for both to exist.
            While Not (File.Exists(A) AndAlso File.Exists(B)) AndAlso sw.ElapsedMilliseconds < 5000
                Threading.Thread.Sleep(20)
            End While
            ' B is set to raw with no echo from this side as well, so the terminal driver neither
            ' echoes nor translates what the test reads and writes.
            Process.Start("stty", "-F " & B & " raw -echo").WaitForExit()
            ' A buffer size of 1 keeps bytes from waiting in FileStream's own buffer.
            reader = New FileStream(B, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            writer = New FileStream(B, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        End Sub

        Public Sub Write(ByVal text As String)
            Dim bytes = Encoding.UTF8.GetBytes(text)
            writer.Write(bytes, 0, bytes.Length)
            ' Pushes the bytes out to the terminal at once.
            writer.Flush()
        End Sub

        ''' <summary>What has arrived at the other end after the program wrote count bytes.</summary>
        Public Function Read(ByVal count As Integer) As String
            ' Reads until count bytes have arrived or three seconds pass. On a timeout it returns
            ' what has arrived so far; for example, if only "AT" arrives of 3 bytes, the result is
            ' "AT".
            Dim buffer(count - 1) As Byte
            Dim n As Integer = 0
            Dim reading = Task.Run(Sub()
                                       While n < count
                                           n += reader.Read(buffer, n, count - n)
                                       End While
                                   End Sub)
            ' The result of Wait is ignored. After a timeout the task may still be blocked on the
            ' stream.
            reading.Wait(3000)
            Return Encoding.UTF8.GetString(buffer, 0, n)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ending the process removes both links.
            socat.Kill()
            socat.Dispose()
        End Sub
    End Class

    ''' <summary>How many descriptors of this process are open on the file.</summary>
    Private Shared Function OpenCount(ByVal file As String) As Integer
        ' -L follows the /proc fd links, and -samefile keeps those pointing at the file. Each
        ' output line is one open descriptor.
        Dim psi As New ProcessStartInfo("find", "-L /proc/" & Process.GetCurrentProcess().Id & "/fd -samefile " & file) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using find = Process.Start(psi)
            Return find.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        End Using
    End Function

    <Fact>
    Public Sub Rs232cWritesAndReadsThroughTheNativeStandIn()
        Using h As New Harness(""), line As New Line(h.dir, "rs")
            Dim plain = Path.Combine(h.dir, "plain.txt")
            File.WriteAllText(plain, "")
            ' (CR) becomes a carriage return, so "AT" plus CR is 3 bytes. A receive with nothing
            ' sent reports no reaction. Opening a missing path and opening a plain file both fail.
            h.WriteCompass(Harness.Program("[open]", "RS232C.open " & line.A, "[write]", "RS232C.write AT(CR)", "[read]", "RS232C.受信 ($v)",
                                           "[close]", "RS232C.close", "[missing]", "RS232C.開始 " & h.dir & "/none",
                                           "[plain]", "RS232C.開始 " & plain))
            h.Start(Sub()
                        h.RunTitle("open")
                        h.RunTitle("write")
                        Assert.Equal("AT" & vbCr, line.Read(3))
                        h.RunTitle("read")
                        Assert.Contains("△ - 反応なし (RS232C.受信 ($v))", h.Messages)
                        line.Write("OK")
                        ' Gives the port time to take in "OK" before the second receive.
                        Harness.Pump(200)
                        h.RunTitle("read")
                        Assert.Equal("OK", h.Value("$v"))
                        Assert.Contains("○ - 成功 (RS232C.受信 ($v)) : OK", h.Messages)
                        h.RunTitle("close")
                        h.RunTitle("missing")
                        Assert.Contains("× - 失敗 (RS232C.開始 " & h.dir & "/none)", h.Messages)
                        h.RunTitle("plain")
                        Assert.Contains("× - 失敗 (RS232C.開始 " & plain & ")", h.Messages)
                        ' The failed open of a plain file must leave no descriptor open on it.
                        Assert.Equal(0, OpenCount(plain))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SerialAndSerialAEachUseTheirOwnPort()
        Using h As New Harness(""), line As New Line(h.dir, "s"), lineA As New Line(h.dir, "a")
            ' Serial and SerialA open separate lines, and each write must arrive only on its own
            ' line. (LF) becomes a line feed, and the reads store the line without it.
            h.WriteCompass(Harness.Program("[t]", "Serial.open " & line.A & " 9600 8 0 1", "SerialA.開始 " & lineA.A,
                                           "Serial.write ping(LF)", "SerialA.送信 pingA(LF)", "[read]", "Serial.read ($v)", "SerialA.受信 ($w)", "Serial.close", "SerialA.close",
                                           "[d]", "SerialD.open " & line.A & " 9600 8 0 1"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("ping" & vbLf, line.Read(5))
                        Assert.Equal("pingA" & vbLf, lineA.Read(6))
                        line.Write("pong" & vbLf)
                        lineA.Write("pongA" & vbLf)
                        h.RunTitle("read")
                        Assert.Equal("pong", h.Value("$v"))
                        Assert.Equal("pongA", h.Value("$w"))
                        h.RunTitle("d")
                        ' Serial closed its port in [read], so the one descriptor counted now
                        ' belongs to SerialD.
                        Assert.Equal(1, OpenCount(line.A))
                    End Sub)
            ' After frmMenu is closed, no descriptor is left open on the line.
            Assert.Equal(0, OpenCount(line.A))
        End Using
    End Sub

    <Fact>
    Public Sub WaitSerialCommandStoresTheLineThatArrives()
        Using h As New Harness(""), line As New Line(h.dir, "c")
            h.WriteCompass(Harness.Program("[t]", "Serialコマンド用ポートを開く " & line.A & " 9600 8 0 1", "wait_serial_command ($c)", "Serialコマンド用ポートを閉じる"))
            h.Start(Sub()
                        ' wait_serial_command keeps RunTitle from returning until a line arrives.
                        ' So "start" is written from another task half a second later, and the
                        ' stored value drops the line feed.
                        Dim writer = Task.Run(Sub()
                                                  Threading.Thread.Sleep(500)
                                                  line.Write("start" & vbLf)
                                              End Sub)
                        h.RunTitle("t")
                        Assert.Equal("start", h.Value("$c"))
                    End Sub)
        End Using
    End Sub

End Class
