' Runs serial-port commands from a script: run takes a command split into tokens plus its original
' text, dispatches on the first token to open, close, write or read, and returns a status string
' marked ○ (success), △ (no data) or × (failure). Every prefix from Serial through SerialG drives
' the same port1, so they all share one connection. Read data is handed to the parent through
' setValue. Dispose closes the port.
Imports System.Text

Public Class clsRS232Cv2 : Implements IDisposable

    Private clsParent As clsTBasic
    Friend port1 As IO.Ports.SerialPort

    ''' <summary>
    ''' Write waits up to 0.5 s and ReadLine up to 5 s before throwing, and run turns either timeout
    ''' into a failure status.
    ''' </summary>
    Sub New(ByVal clsParent As clsTBasic)
        Me.clsParent = clsParent
        port1 = New IO.Ports.SerialPort
        port1.WriteTimeout = 500
        port1.ReadTimeout = 5000
    End Sub


    ''' <summary>
    ''' cmds(0) is the command name and cmds(1) onward its arguments, while cmdText is only echoed
    ''' inside the status. A name matching no case leaves result True, so it yields the success
    ''' string.
    ''' </summary>
    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String

        Dim rtn As String = ""
        Dim result As Boolean = True

        Try
            Select Case cmds(0)
                Case "Serial.開始", "Serial.open", _
                    "SerialA.開始", "SerialA.open", _
                    "SerialB.開始", "SerialB.open", _
                    "SerialC.開始", "SerialC.open", _
                    "SerialD.開始", "SerialD.open", _
                    "SerialE.開始", "SerialE.open", _
                    "SerialF.開始", "SerialF.open", _
                    "SerialG.開始", "SerialG.open"

                    ' The argument count picks the setup: none opens COM1 at 9600 8N1, one sets
                    ' only the port name, and five set name, baud, data bits, parity and stop
                    ' bits. Counts of two to four match no case, open nothing, and still report
                    ' success. Each branch closes first so that reopening with new settings works.
                    Select Case cmds.Length - 1
                        Case 0
                            Try
                                port1.Close()
                                port1.PortName = "COM1"
                                port1.BaudRate = 9600
                                port1.DataBits = 8
                                port1.Parity = IO.Ports.Parity.None
                                port1.StopBits = IO.Ports.StopBits.One
                                port1.Handshake = IO.Ports.Handshake.None
                                port1.Encoding = Encoding.Default
                                port1.Open()
                            Catch e As Exception
                                result = False
                            End Try
                        Case 1
                            Try
                                port1.Close()
                                port1.PortName = cmds(1)
                                port1.BaudRate = 9600
                                port1.DataBits = 8
                                port1.Parity = IO.Ports.Parity.None
                                port1.StopBits = IO.Ports.StopBits.One
                                port1.Handshake = IO.Ports.Handshake.None
                                port1.Encoding = Encoding.Default
                                port1.Open()
                            Catch e As Exception
                                result = False
                            End Try
                        Case 5
                            Try
                                port1.Close()
                                port1.PortName = cmds(1)
                                ' These rely on implicit string conversion, so parity and stop
                                ' bits must be numeric; for example "COM3 19200 8 0 1" gives
                                ' Parity.None and StopBits.One. A non-numeric value throws and is
                                ' reported as failure.
                                port1.BaudRate = cmds(2)
                                port1.DataBits = cmds(3)
                                port1.Parity = cmds(4)
                                port1.StopBits = cmds(5)
                                port1.Handshake = IO.Ports.Handshake.None
                                port1.Encoding = Encoding.Default
                                port1.Open()
                            Catch e As Exception
                                result = False
                            End Try
                    End Select

                Case "Serial.終了", "Serial.close", _
                    "SerialA.終了", "SerialA.close", _
                    "SerialB.終了", "SerialB.close", _
                    "SerialC.終了", "SerialC.close", _
                    "SerialD.終了", "SerialD.close", _
                    "SerialE.終了", "SerialE.close", _
                    "SerialF.終了", "SerialF.close", _
                    "SerialG.終了", "SerialG.close"

                    Try
                        port1.Close()
                    Catch e As Exception
                        result = False
                    End Try

                Case "Serial.送信", "Serial.write", _
                    "SerialA.送信", "SerialA.write", _
                    "SerialB.送信", "SerialB.write", _
                    "SerialC.送信", "SerialC.write", _
                    "SerialD.送信", "SerialD.write", _
                    "SerialE.送信", "SerialE.write", _
                    "SerialF.送信", "SerialF.write", _
                    "SerialG.送信", "SerialG.write"

                    ' Tokens are rejoined with single spaces. Tokens "AB" and "(CR)" become "AB
                    ' (CR) ", then "AB " & vbCr & " ", and Trim sends "AB " & vbCr. (CRLF)
                    ' survives the first two replacements because it contains neither "(CR)" nor
                    ' "(LF)".
                    Dim str As String = ""
                    For i As Integer = 1 To cmds.Length - 1
                        str = str & cmds(i) & " "
                    Next

                    str = str.Replace("(CR)", vbCr)
                    str = str.Replace("(LF)", vbLf)
                    str = str.Replace("(CRLF)", vbCrLf)

                    Try
                        port1.Write(Trim(str))
                    Catch ee As Exception
                        result = False
                    End Try


                Case "Serial.受信", "Serial.read", _
                    "SerialA.受信", "SerialA.read", _
                    "SerialB.受信", "SerialB.read", _
                    "SerialC.受信", "SerialC.read", _
                    "SerialD.受信", "SerialD.read", _
                    "SerialE.受信", "SerialE.read", _
                    "SerialF.受信", "SerialF.read", _
                    "SerialG.受信", "SerialG.read"

                    Try
                        ' ReadLine blocks until the port's NewLine sequence arrives and returns
                        ' the text without it.
                        rtn = port1.ReadLine
                    Catch ee As Exception
                        result = False
                    End Try

                    ' cmds(1) names the target variable with its parentheses stripped, so "(X)"
                    ' stores into X. It is stored even after a failed read, as an empty string. A
                    ' read with no argument throws here, and the outer Catch rethrows it.
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), rtn)

                    If result = True Then
                        Dim rcvDataCount As Integer
                        Dim rcvSuccessFlg As Integer
                        ' Nothing for a Char is the NUL character, so one non-NUL character marks
                        ' success. An empty line or an all-NUL line gives △.
                        rcvDataCount = rtn.Length - 1
                        For i As Integer = 0 To rcvDataCount
                            If Not rtn.Chars(i) = Nothing Then
                                rcvSuccessFlg = 1
                            End If
                        Next i

                        If rcvSuccessFlg = 1 Then
                            rtn = "○ - 成功 (" & cmdText & ")"
                        Else
                            rtn = "△ - 反応なし (" & cmdText & ")"
                        End If

                    Else
                        rtn = "× - 失敗 (" & cmdText & ")"
                    End If
            End Select

            ' Read has already built its own three-way status above, so only the other commands
            ' map result to ○ or × here.
            If cmds(0) <> "Serial.受信" And cmds(0) <> "Serial.read" And _
                cmds(0) <> "SerialA.受信" And cmds(0) <> "SerialA.read" And _
                cmds(0) <> "SerialB.受信" And cmds(0) <> "SerialB.read" And _
                cmds(0) <> "SerialC.受信" And cmds(0) <> "SerialC.read" And _
                cmds(0) <> "SerialD.受信" And cmds(0) <> "SerialD.read" And _
                cmds(0) <> "SerialE.受信" And cmds(0) <> "SerialE.read" And _
                cmds(0) <> "SerialF.受信" And cmds(0) <> "SerialF.read" And _
                cmds(0) <> "SerialG.受信" And cmds(0) <> "SerialG.read" Then
                If result = True Then
                    rtn = "○ - 成功 (" & cmdText & ")"
                Else
                    rtn = "× - 失敗 (" & cmdText & ")"
                End If

            End If

        Catch ex As Exception
            ' Exceptions not caught inside a case, such as a missing argument, propagate to the
            ' caller.
            Throw ex

        End Try

        Return rtn

    End Function


#Region "IDisposable Support"
    Private disposedValue As Boolean ' 重複する呼び出しを検出するには

    ' 各 IDisposable オブジェクトを、それぞれ dispose するためにオーバーライドされます
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes repeated Dispose calls close the port at most once. Errors from
        ' Close are ignored so that disposal always completes.
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    port1.Close()
                Catch ex As Exception

                End Try
            End If

        End If

        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能パターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
