' Runs the TCP and serial steps of a command script. run picks a step from the first element of
' cmds, which may be written in Japanese or English, and most network steps hand their blocking
' socket work to a new worker thread. Before starting that thread, run sets the shared fields ip,
' port, tcpcmd, triggerFlag and UTF8flag, which the worker then reads. The worker reports back by
' writing tcpcmd and tcpResult and then setting tcpFlag. Meanwhile run pumps Application.DoEvents
' until tcpFlag is set or clsParent.stopFlag is raised, then aborts the worker and returns a line
' starting with ○ on success or × on failure or stop. Received text goes to clsParent.setValue,
' files travel as Base64 text, and serial steps are passed on to clsRS232Cv2.
Imports System
Imports System.Threading
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Sockets

Public Class clsTCPIP
    Implements IDisposable

    Private clsParent As clsTBasic
    ''' <summary>
    ''' run creates a new thread for each step and aborts and clears it after its wait loop; Dispose
    ''' aborts any that are still set.
    ''' </summary>
    Private threadSend As Threading.Thread
    Private threadListen As Threading.Thread
    Private threadSerialListen As Threading.Thread
    Private threadRecieve As Threading.Thread
    Private threadDataRecieve As Threading.Thread
    ''' <summary>
    ''' A new listener is made for each wait step and bound according to tcp_localTCP_Flag; run
    ''' stops it and sets it to Nothing once the wait ends.
    ''' </summary>
    Private server As Net.Sockets.TcpListener
    ''' <summary>
    ''' Kept as strings and converted to a number only when passed to Connect, so a non-numeric port
    ''' fails inside the worker and comes back as a × result.
    ''' </summary>
    Private ip, port As String
    ''' <summary>
    ''' True makes tcpSend send the computer name instead of tcpcmd and word its result as a
    ''' trigger.
    ''' </summary>
    Private triggerFlag As Boolean
    ''' <summary>
    ''' Shared payload: the text to send for send steps, the text received for receive steps, and
    ''' the Base64 form of a file for file steps.
    ''' </summary>
    Private tcpcmd As String
    ''' <summary>
    ''' tcpListen allocates one byte more than this value, so the default of 100 reads up to 101
    ''' bytes.
    ''' </summary>
    Private tcp_Listen_data_length As Long
    ''' <summary>
    ''' Chooses UTF-8 over ASCII for outgoing text. Only send_command, send_japanese and send_file
    ''' set it, so send_trigger uses whatever value the last of those left.
    ''' </summary>
    Private UTF8flag As Boolean
    ''' <summary>
    ''' A worker sets this to True when it has finished, whether it succeeded or not; run resets it
    ''' to False before each step and polls it while waiting.
    ''' </summary>
    Public tcpFlag As Boolean
    ''' <summary>
    ''' When True, wait steps listen on the loopback address only, so they accept connections from
    ''' this machine alone; when False, they listen on every local address.
    ''' </summary>
    Public tcp_localTCP_Flag As Boolean
    ''' <summary>
    ''' Status line that the worker writes before it sets tcpFlag; run returns it unless the stop
    ''' flag was raised.
    ''' </summary>
    Public tcpResult As String

    ''' <summary>
    ''' Connection that stays open between read_data steps; datarecieve_open_flag tells
    ''' tcpDataRecieve whether it must connect first.
    ''' </summary>
    Private client_datarecieve As New TcpClient
    Private datarecieve_open_flag As Boolean

    Private clsSerial As clsRS232Cv2

    ''' <summary>
    ''' Creates the serial helper with the same parent and sets the defaults: a listen length of
    ''' 100, no open data connection, and wait steps listening on all addresses.
    ''' </summary>
    Public Sub New(clsParent As clsTBasic)
        Me.clsParent = clsParent
        clsSerial = New clsRS232Cv2(clsParent)
        tcp_Listen_data_length = 100
        datarecieve_open_flag = False
        tcp_localTCP_Flag = False
    End Sub


    ''' <summary>
    ''' cmds(0) names the step and the later elements hold its arguments as strings; a name that
    ''' matches no case returns an empty string. Any exception, such as a missing argument or a port
    ''' that will not convert, is rethrown to the caller.
    ''' </summary>
    Public Function run(cmds() As String, cmdText As String) As String
        Dim rtn As String = ""

        Try
            Select Case cmds(0)

                Case "端末間の通信をしない", "set_loopback"
                    tcp_localTCP_Flag = True

                Case "端末間の通信をする", "set_anyIP"
                    tcp_localTCP_Flag = False

                ' Here cmds holds name, ip, port and text. The markers are replaced before
                ' sending, e.g. "OK(CRLF)" becomes "OK" followed by CR LF; "(CRLF)" contains
                ' neither "(CR)" nor "(LF)", so the order of the three replaces does not split it.
                Case "コマンド送信", "send_command", "日本語送信", "send_japanese"
                    tcpFlag = False
                    ip = cmds(1)
                    port = cmds(2)
                    Dim str = cmds(3)
                    str = str.Replace("(CR)", vbCr)
                    str = str.Replace("(LF)", vbLf)
                    str = str.Replace("(CRLF)", vbCrLf)
                    tcpcmd = str
                    triggerFlag = False
                    If cmds(0) = "日本語送信" Or cmds(0) = "send_japanese" Then
                        UTF8flag = True
                    Else
                        UTF8flag = False
                    End If
                    threadSend = New Threading.Thread(AddressOf tcpSend)
                    threadSend.Start()
                    ' Pumping messages keeps the form responsive so that a stop can be raised; the
                    ' loop ends when the worker sets tcpFlag or clsParent.stopFlag becomes True.
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    If tcpFlag Then rtn = tcpResult
                    ' Checked after tcpFlag so that a stop overrides a result that arrived at the
                    ' same moment.
                    If clsParent.stopFlag Then rtn = "× - " & "コマンド送信を中断しました"

                    ' After a stop the worker may still be blocked in Connect or Write, so it is
                    ' aborted before the reference is dropped.
                    threadSend.Abort()
                    threadSend = Nothing


                ' Here cmds holds name, ip and port; tcpSend chooses the computer name as the
                ' payload because triggerFlag is True.
                Case "トリガ送信", "send_trigger"
                    tcpFlag = False
                    ip = cmds(1)
                    port = cmds(2)

                    triggerFlag = True
                    threadSend = New Threading.Thread(AddressOf tcpSend)
                    threadSend.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "トリガ送信を中断しました"

                    threadSend.Abort()
                    threadSend = Nothing


                ' cmds(1) is the port, converted from the string when it is passed to TcpListener.
                ' Start runs on the calling thread, so a bind error is thrown from run rather than
                ' reported by the worker.
                Case "トリガ待機", "wait_trigger"
                    Dim str = cmds(1)
                    tcpFlag = False
                    If (tcp_localTCP_Flag) Then
                        server = New TcpListener(IPAddress.Loopback, str)
                    Else
                        server = New TcpListener(IPAddress.Any, str)
                    End If
                    server.Start()
                    threadListen = New Threading.Thread(AddressOf tcpListen)
                    threadListen.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    ' Stopping the listener ends an AcceptTcpClient that is still blocked in the
                    ' worker, which then falls into its Catch.
                    server.Stop()
                    server = Nothing

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "トリガ待機を中断しました"

                    threadListen.Abort()
                    threadListen = Nothing

                Case "コマンド長さ設定", "set_command_length"
                    ' The string is converted to Long implicitly; a non-numeric value throws, and
                    ' run rethrows it.
                    tcp_Listen_data_length = cmds(1)


                ' Here cmds holds name, variable and port. The received text is stored under the
                ' variable name with its parentheses removed, e.g. "(answer)" becomes "answer". On
                ' a stop or a worker error, the value stored is the empty string set here.
                Case "コマンド待機", "wait_command"
                    Dim str = cmds(2)
                    tcpFlag = False
                    tcpcmd = ""

                    If (tcp_localTCP_Flag) Then
                        server = New TcpListener(IPAddress.Loopback, str)
                    Else
                        server = New TcpListener(IPAddress.Any, str)
                    End If
                    server.Start()
                    threadListen = New Threading.Thread(AddressOf tcpListen)
                    threadListen.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    server.Stop()
                    server = Nothing

                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), tcpcmd)
                    rtn = "○ - " & "成功 " & tcpcmd

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "コマンド待機を中断しました"

                    threadListen.Abort()
                    threadListen = Nothing


                ' Here cmds holds name, variable, ip and port; this step connects out to the peer
                ' and reads one reply instead of listening.
                Case "コマンド受信", "read_command"
                    tcpFlag = False
                    tcpcmd = ""
                    ip = cmds(2)
                    port = cmds(3)
                    triggerFlag = False
                    threadRecieve = New Threading.Thread(AddressOf tcpRecieve)
                    threadRecieve.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), tcpcmd)
                    rtn = "○ - " & "成功 " & tcpcmd

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "コマンド受信を中断しました"

                    threadRecieve.Abort()
                    threadRecieve = Nothing

                ' Works like read_command, but the connection stays open in client_datarecieve
                ' across steps, so ip and port matter only when a new connection has to be made.
                Case "データ受信", "read_data"
                    tcpFlag = False
                    tcpcmd = ""
                    ip = cmds(2)
                    port = cmds(3)

                    triggerFlag = False
                    threadDataRecieve = New Threading.Thread(AddressOf tcpDataRecieve)
                    threadDataRecieve.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), tcpcmd)
                    rtn = "○ - " & "成功 " & tcpcmd

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "コマンド受信を中断しました"

                    threadDataRecieve.Abort()
                    threadDataRecieve = Nothing

                ' Here cmds holds name, port and file path. tcpcmd is set to Nothing rather than
                ' an empty string so that the check below can tell whether tcpFileListen stored
                ' anything; after a worker error it stays Nothing.
                Case "ファイル受信待機", "wait_read_file"
                    Dim str = cmds(1)
                    tcpFlag = False
                    tcpcmd = Nothing
                    If (tcp_localTCP_Flag) Then
                        server = New TcpListener(IPAddress.Loopback, str)
                    Else
                        server = New TcpListener(IPAddress.Any, str)
                    End If
                    server.Start()
                    threadListen = New Threading.Thread(AddressOf tcpFileListen)
                    threadListen.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    server.Stop()

                    server = Nothing
                    If Not clsParent.stopFlag And tcpcmd IsNot Nothing Then

                        ' The file is written only when the step was not stopped and the worker
                        ' received it; malformed Base64 throws FormatException, which goes to the caller.
                        Dim data As Byte() = Convert.FromBase64String(tcpcmd)

                        Dim filename = cmds(2)
                        ' FileMode.Create overwrites any existing file with the same name.
                        Using fs As New System.IO.FileStream(filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                            fs.Write(data, 0, data.Length)
                        End Using
                    End If

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " + "ファイル受信待機を中断しました"

                    threadListen.Abort()
                    threadListen = Nothing

                Case "Serialコマンド用ポートを開く"
                    ' The caller's array is changed in place to the serial helper's command name
                    ' and passed on with its arguments.
                    cmds(0) = "Serial.open"
                    rtn = clsSerial.run(cmds, cmdText)

                Case "Serialコマンド用ポートを閉じる"
                    rtn = clsSerial.run(New String() {"Serial.close"}, cmdText)

                ' cmds(1) is the variable; the line is read from clsSerial.port1, so the port-open
                ' step has to come first.
                Case "Serialコマンド待機", "wait_serial_command"
                    tcpFlag = False
                    tcpcmd = ""
                    threadSerialListen = New Threading.Thread(AddressOf serialListen)
                    threadSerialListen.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), tcpcmd)
                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "コマンド待機を中断しました"

                    threadSerialListen.Abort()
                    threadSerialListen = Nothing

                ' Here cmds holds name, ip, port and file path. The whole file is read on the
                ' calling thread and sent as Base64 text, which wait_read_file decodes back into
                ' bytes.
                Case "ファイル送信", "send_file"
                    tcpFlag = False
                    ip = cmds(1)
                    port = cmds(2)

                    Dim filename As String = cmds(3)
                    Dim fs As New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ' The upper bound is Length - 1, so the array holds exactly Length bytes; an
                    ' empty file gives an empty array and an empty Base64 string.
                    Dim bs As Byte() = New Byte(fs.Length - 1) {}
                    fs.Read(bs, 0, fs.Length)
                    fs.Close()

                    tcpcmd = Convert.ToBase64String(bs)
                    ' Base64 text contains only ASCII characters, so either encoding yields the
                    ' same bytes.
                    UTF8flag = True

                    threadSend = New Threading.Thread(AddressOf tcpFileSend)
                    threadSend.Start()
                    While (Not tcpFlag And Not clsParent.stopFlag)
                        Application.DoEvents()
                    End While

                    If tcpFlag Then rtn = tcpResult
                    If clsParent.stopFlag Then rtn = "× - " & "コマンド送信を中断しました"

                    threadSend.Abort()
                    threadSend = Nothing


            End Select

        Catch ex As Exception

            Throw ex
        End Try

        Return rtn
    End Function




    ''' <summary>
    ''' Accepts one connection and reads it in 256-byte chunks. Reading stops when the peer closes,
    ''' or when no more data is waiting and the last chunk ends in LF (byte 10). The bytes are then
    ''' decoded as UTF-8 and trailing LFs are trimmed; tcpcmd is written before tcpFlag, so run sees
    ''' the full text.
    ''' </summary>
    Public Sub tcpFileListen()
        Dim client As TcpClient = Nothing
        Try
            Dim stream As NetworkStream
            client = server.AcceptTcpClient()
            stream = client.GetStream()

            Dim enc As Encoding = Encoding.UTF8
            Dim disconnected As Boolean = False
            Dim ms As New MemoryStream()
            Dim resBytes As Byte() = New Byte(255) {}
            Dim resSize As Integer = 0

            Do
                'データの一部を受信する
                resSize = stream.Read(resBytes, 0, resBytes.Length)
                'Readが0を返した時は、切断されたと判断する
                If resSize = 0 Then
                    disconnected = True
                    Exit Do
                End If
                '受信したデータを蓄積する
                ms.Write(resBytes, 0, resSize)
                'まだ読み取れるデータがあるか、データの最後が\nでない時は、
                '受信を続ける
            Loop While stream.DataAvailable OrElse resBytes(resSize - 1) <> 10

            '受信したデータを文字列に変換
            Dim resMsg As String = enc.GetString(ms.GetBuffer(), 0, CInt(ms.Length))
            ms.Close()
            tcpcmd = resMsg.TrimEnd(ControlChars.Lf)

            tcpResult = "○ - " & "ファイルの受信を完了しました"
            client.Close()
            tcpFlag = True
        Catch ex As Exception
            If client IsNot Nothing Then client.Close()
            tcpResult = "× - " & ex.Message
            tcpFlag = True
        End Try
    End Sub

    ''' <summary>
    ''' Waits for one line on clsSerial's port, as tcpListen waits for one TCP command.
    ''' </summary>
    Public Sub serialListen()
        ' The empty TimeoutException catch makes a read timeout harmless: the loop simply tries
        ' again until a line arrives, another error sets tcpFlag, or run aborts the thread.
        Do
            Try
                tcpcmd = clsSerial.port1.ReadLine()
                tcpResult = "○ - " & "受信を完了しました" & " [" & tcpcmd & "]"
                tcpFlag = True
            Catch ex As TimeoutException
            Catch ex As Exception
                tcpResult = "× - " & ex.Message
                tcpFlag = True
            End Try
        Loop Until tcpFlag
    End Sub

    ''' <summary>
    ''' Writes tcpcmd once and then closes. No LF is appended, so it is the close that makes the
    ''' receiving loop's Read return 0 and finish.
    ''' </summary>
    Public Sub tcpFileSend()
        Dim client As New TcpClient()
        Try
            client.Connect(ip, port)

            'バイト型配列(データ格納)
            '文字列をコンストラクタに渡す
            Dim sendString As String = tcpcmd
            Dim sendBytes As Byte()
            If (UTF8flag) Then
                sendBytes = Encoding.UTF8.GetBytes(sendString)
            Else
                sendBytes = Encoding.ASCII.GetBytes(sendString)
            End If

            'データの送受信に使用するStream取得
            Dim ns As NetworkStream = client.GetStream()

            '送信
            ns.Write(sendBytes, 0, sendBytes.Length)
            tcpResult = "○ - " & "ファイル送信に成功" & " [" & My.Computer.Name & "] → [" & ip & ":" & port & "]"

            client.Close()
            tcpFlag = True

            client = Nothing

        Catch ex As Exception
            If client IsNot Nothing Then client.Close()
            tcpResult = "× - " & ex.Message
            tcpFlag = True
        End Try
    End Sub

    ''' <summary>
    ''' Makes a single Read, so the command is whatever arrived in that first read: at most
    ''' tcp_Listen_data_length + 1 bytes, decoded as ASCII. The connection is then closed.
    ''' </summary>
    Public Sub tcpListen()
        Dim client As TcpClient = Nothing
        Try

            Dim stream As NetworkStream
            client = server.AcceptTcpClient()

            stream = client.GetStream()

            Dim bytes() As Byte = New Byte(tcp_Listen_data_length) {}
            Dim len As Integer = stream.Read(bytes, 0, bytes.Length)
            Dim str As String = Encoding.ASCII.GetString(bytes, 0, len)
            tcpResult = "○ - " & "受信を完了しました" & " [" & str & "]"
            tcpcmd = str
            client.Close()
            tcpFlag = True

        Catch ex As Exception
            If client IsNot Nothing Then client.Close()
            tcpResult = "× - " & ex.Message
            tcpFlag = True
        End Try
    End Sub

    Public Sub tcpSend()
        Dim client As New TcpClient()
        Try
            client.Connect(ip, port)

            'バイト型配列(データ格納)
            '文字列をコンストラクタに渡す
            Dim sendString As String = If(triggerFlag, My.Computer.Name, tcpcmd)
            Dim sendBytes As Byte()
            If (UTF8flag) Then
                sendBytes = Encoding.UTF8.GetBytes(sendString)
            Else
                sendBytes = Encoding.ASCII.GetBytes(sendString)
            End If

            'データの送受信に使用するStream取得
            Dim ns As NetworkStream = client.GetStream()

            '送信
            ns.Write(sendBytes, 0, sendBytes.Length)
            ' A trigger's result shows the computer name, while a command's result shows the sent
            ' text in quotes.
            tcpResult = If(triggerFlag, _
                         "○ - " & "トリガ送信に成功" & " [" & My.Computer.Name & "] → [" & ip & ":" & port & "]", _
                         "○ - " & "コマンド送信に成功" & " """ & sendString & """ → [" & ip & ":" & port & "]")

            client.Close()
            tcpFlag = True

            client = Nothing

        Catch ex As Exception
            If client IsNot Nothing Then client.Close()
            tcpResult = "× - " & ex.Message
            tcpFlag = True
        End Try
    End Sub

    ''' <summary>
    ''' Connects and makes a single Read of up to 3001 bytes; a peer that sends nothing and stays
    ''' connected keeps this thread blocked until run aborts it on stop.
    ''' </summary>
    Public Sub tcpRecieve()
        Dim client As New TcpClient()
        Try
            client.Connect(ip, port)

            'データの送受信に使用するStream取得
            Dim stream As NetworkStream = client.GetStream()

            Dim bytes() As Byte = New Byte(3000) {}
            Dim len As Integer = stream.Read(bytes, 0, bytes.Length)
            Dim str As String = Encoding.ASCII.GetString(bytes, 0, len)
            tcpResult = "○ - " & "コマンド受信に成功" & " """ & str & """ ← [" & ip & ":" & port & "]"
            tcpcmd = str
            client.Close()
            tcpFlag = True

            client = Nothing

        Catch ex As Exception
            If client IsNot Nothing Then client.Close()
            tcpResult = "× - " & ex.Message
            tcpFlag = True
        End Try
    End Sub

    Public Sub tcpDataRecieve()
        Try
            ' A connection is made only when none is open, so successive read_data steps read
            ' successive pieces of the same stream, each in a single Read of up to 3001 bytes.
            If (Not datarecieve_open_flag) Then
                client_datarecieve = New TcpClient()
                client_datarecieve.Connect(ip, port)
                datarecieve_open_flag = True
            End If

            'データの送受信に使用するStream取得
            Dim stream As NetworkStream = client_datarecieve.GetStream()

            Dim bytes() As Byte = New Byte(3000) {}
            Dim len As Integer = stream.Read(bytes, 0, bytes.Length)
            ' Read gives 0 once the peer has closed; the connection is closed too, so the next
            ' read_data connects again.
            If len = 0 Then
                client_datarecieve.Close()
                datarecieve_open_flag = False
            End If
            ' When the peer has closed, len is 0, so tcpcmd becomes the empty string and the
            ' result is still reported with ○.
            Dim str As String = Encoding.ASCII.GetString(bytes, 0, len)
            tcpResult = "○ - " & "データ受信に成功" & " """ & str & """ ← [" & ip & ":" & port & "]"
            tcpcmd = str
            tcpFlag = True
        Catch ex As Exception
            ' Any failure drops the connection, so the next read_data connects afresh.
            client_datarecieve.Close()
            datarecieve_open_flag = False
            tcpResult = "× - " & ex.Message
            tcpFlag = True
        End Try
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the first call does any work. The data connection is always closed, but the threads
        ' are aborted only while a listener is set, and any error raised while doing so is
        ' ignored.
        If Not Me.disposedValue Then
            If disposing Then
                client_datarecieve.Close()
                If (server IsNot Nothing) Then
                    Try
                        server.Stop()
                        threadDataRecieve?.Abort()
                        threadDataRecieve = Nothing
                        threadListen?.Abort()
                        threadListen = Nothing
                        threadRecieve?.Abort()
                        threadRecieve = Nothing
                        threadSend?.Abort()
                        threadSend = Nothing
                        threadSerialListen?.Abort()
                        threadSerialListen = Nothing

                    Catch ex As Exception

                    End Try
                End If
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' このコードは正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
