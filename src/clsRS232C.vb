' Drives one serial port through kernel32 handle calls, for script commands passed to run. Connect
' opens the port and stores the handle in hSerialPort, and Close releases it; Send, SendHex, Read
' and ReadHex all need an open handle. run turns each command into one of these calls and returns
' a status string marked ○, × or △ for success, failure or no response. Read commands also store
' the received text in a parent variable through setValue. Text is encoded and decoded with oEnc.
Imports System.Runtime.CompilerServices
Imports System.Text

''' <summary>
''' Keeps one port handle at a time, and Dispose closes it.
''' </summary>
Public Class clsRS232C
    Implements IDisposable

    Private clsParent As clsTBasic

    Public Sub New(clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    ''' <summary>
    ''' cmds(0) is the command and the other elements are its arguments. An unrecognised command
    ''' changes nothing and is reported as success, because myResult starts as True.
    ''' </summary>
    Public Function run(cmds As String(), cmdText As String) As String
        Dim ret As String = ""
        Dim myResult As Boolean = True
        Try
            Select Case cmds(0)
                Case "RS232C.開始", "RS232C.open"
                    ' The argument count picks the settings. 0 means COM1 at 9600 8N1, 1 means a
                    ' named port, and 5 means port, baud, data bits, parity and stop bits. Any
                    ' other count opens no port and reports failure.
                    Select Case cmds.Length - 1
                        Case 0
                            myResult = Connect("COM1", 9600, 8, NOPARITY, ONESTOPBIT)
                        Case 1
                            myResult = Connect(cmds(1), 9600, 8, NOPARITY, ONESTOPBIT)
                        Case 5
                            ' Each argument is converted with CInt or CByte, so text that is not
                            ' numeric throws; parity and stop bits take the 0–2 values of the
                            ' constants below.
                            myResult = Connect(cmds(1), CInt(cmds(2)), CByte(cmds(3)), CInt(cmds(4)), CInt(cmds(5)))
                        Case Else
                            myResult = False
                    End Select
                Case "RS232C.終了", "RS232C.close"
                    myResult = Close()
                Case "RS232C.送信", "RS232C.write"
                    Dim myMsg As String = ""
                    ' Arguments are joined with one space each. For example, AB and (CR) become
                    ' "AB (CR) ", then "AB " & vbCr once the marker is replaced and Trim removes
                    ' only the outer spaces.
                    For i As Integer = 1 To cmds.Length - 1
                        myMsg &= cmds(i) & " "
                    Next
                    myMsg = myMsg.Replace("(CR)", vbCr)
                    myMsg = myMsg.Replace("(LF)", vbLf)
                    myMsg = myMsg.Replace("(CRLF)", vbCrLf)
                    myResult = Send(Trim(myMsg))
                Case "RS232C.送信Hex", "RS232C.writeHex"
                    ' The array has one slot per argument, and each argument is read as hex
                    ' through the &H prefix; "1F" gives 31, and "1FF" overflows CByte and throws.
                    Dim myBytes As Byte() = New Byte(0 To cmds.Length - 2) {}
                    For i As Integer = 1 To cmds.Length - 1
                        myBytes(i - 1) = CByte("&H" & cmds(i))
                    Next
                    myResult = SendHex(myBytes)
                Case "RS232C.受信", "RS232C.read"
                    myResult = Read(ret)
                    ' The variable name loses its parentheses, so "(x)" stores into x; the raw
                    ' text is stored before the status is built, and it is empty when the read
                    ' fails.
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), ret)

                    If Not myResult Then
                        ret = "× - 失敗 (" & cmdText & ")"
                    Else
                        Dim flag As Integer
                        ' A reply that is empty or made only of NUL characters counts as no
                        ' response.
                        For i As Integer = 0 To ret.Length - 1
                            If ret(i) <> ChrW(0) Then
                                flag = 1
                            End If
                        Next
                        If flag = 1 Then
                            ret = "○ - 成功 (" & cmdText & ") : " & ret
                        Else
                            ret = "△ - 反応なし (" & cmdText & ")"
                        End If
                    End If
                Case "RS232C.受信Hex", "RS232C.readHex"
                    ' cmds(2) is the number of bytes to request.
                    myResult = ReadHex(ret, CInt(cmds(2)))

                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), ret)
                    If Not myResult Then
                        ret = "× - 失敗 (" & cmdText & ")"
                    Else
                        Dim flag As Integer
                        ' The hex text holds only digit characters, so a received zero byte
                        ' appears as "00" and counts as success; only an empty read gives △.
                        For i As Integer = 0 To ret.Length - 1
                            If ret(i) <> ChrW(0) Then
                                flag = 1
                            End If
                        Next
                        If flag = 1 Then
                            ret = "○ - 成功 (" & cmdText & ") : " & ret
                        Else
                            ret = "△ - 反応なし (" & cmdText & ")"
                        End If
                    End If
            End Select

            ' The read commands have already built their own message, so only the other commands
            ' get the plain success or failure text here.
            If cmds(0) <> "RS232C.受信" And cmds(0) <> "RS232C.read" And cmds(0) <> "RS232C.受信Hex" And cmds(0) <> "RS232C.readHex" Then
                If myResult Then
                    ret = "○ - 成功 (" & cmdText & ")"
                Else
                    ret = "× - 失敗 (" & cmdText & ")"
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return ret
    End Function

#Region "ＦＬＬクラス"
    ''' <summary>
    ''' Mirrors the Win32 DCB layout field by field, because GetCommState and SetCommState fill and
    ''' read it in place; fBitFields holds the packed flag bits untouched.
    ''' </summary>
    Private Structure DCB
        Public DCBlength As Integer
        Public BaudRate As Integer
        Public fBitFields As Integer
        Public wReserved As Short
        Public XonLim As Short
        Public XoffLim As Short
        Public ByteSize As Byte
        Public Parity As Byte
        Public StopBits As Byte
        Public XonChar As Byte
        Public XoffChar As Byte
        Public ErrorChar As Byte
        Public EofChar As Byte
        Public EvtChar As Byte
        Public wReserved1 As Short
    End Structure

    ''' <summary>
    ''' Mirrors the Win32 COMMTIMEOUTS layout, in milliseconds.
    ''' </summary>
    Private Structure COMMTIMEOUTS
        Public ReadIntervalTimeout As Integer
        Public ReadTotalTimeoutMultiplier As Integer
        Public ReadTotalTimeoutConstant As Integer
        Public WriteTotalTimeoutMultiplier As Integer
        Public WriteTotalTimeoutConstant As Integer
    End Structure

    Private Declare Auto Function CreateFile Lib "kernel32.dll" (ByVal lpFileName As String,
        ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer,
        ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Integer,
        ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As IntPtr
    Private Declare Auto Function GetCommState Lib "kernel32.dll" (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean

    Private Declare Auto Function SetCommState Lib "kernel32.dll" (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean

    Private Declare Auto Function GetCommTimeouts Lib "kernel32.dll" (ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS) As Boolean

    Private Declare Auto Function SetCommTimeouts Lib "kernel32.dll" (ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS) As Boolean

    Private Declare Auto Function WriteFile Lib "kernel32.dll" (ByVal hFile As IntPtr, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As IntPtr) As Boolean

    Private Declare Auto Function ReadFile Lib "kernel32.dll" (ByVal hFile As IntPtr, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As IntPtr) As Boolean

    Private Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Boolean
    Private Declare Auto Function ClearCommError Lib "kernel32.dll" (ByVal hFile As Int32, ByVal lpErrors As Int32, ByVal l As Int32) As Integer

    ''' <summary>
    ''' These values match the Win32 parity and stop-bit codes that SetCommState expects.
    ''' </summary>
    Public Const NOPARITY As Integer = 0
    Public Const EVENPARITY As Integer = 2
    Public Const ODDPARITY As Integer = 1

    Public Const ONESTOPBIT As Integer = 0
    Public Const ONE5STOPBITS As Integer = 1
    Public Const TWOSTOPBITS As Integer = 2

    ''' <summary>
    ''' As an Integer this constant is negative, and Or with GENERIC_WRITE gives &amp;HC0000000 to
    ''' request read and write access.
    ''' </summary>
    Private Const GENERIC_READ As Integer = &H80000000

    Private Const GENERIC_WRITE As Integer = &H40000000

    Private Const OPEN_EXISTING As Integer = 3

    Private Const FILE_ATTRIBUTE_NORMAL As Integer = &H80

    Private hSerialPort As IntPtr
    ''' <summary>
    ''' Send, Read and the string path all use this encoding, so text decodes as sent only when both
    ''' ends use the same code page.
    ''' </summary>
    Private oEnc As System.Text.Encoding = System.Text.Encoding.Default

    '受信ポートをオープンする
    Public Function Connect() As Boolean
        Return Connect("COM1", 9600, 8, NOPARITY, ONESTOPBIT)
    End Function

    Public Function Connect(
        ByVal PortNum As String) As Boolean
        Return Connect(PortNum, 9600, 8, NOPARITY, ONESTOPBIT)
    End Function

    Public Function Connect(
        ByVal PortNum As String, ByVal BaudRate As Integer, ByVal ByteSize As Byte,
        ByVal Parity As Integer,
        ByVal StopBit As Integer) As Boolean

        ' Share mode 0 opens the port exclusively, so this fails while another handle holds it;
        ' a port this object still holds is closed first. Port names from COM10 upward need the
        ' \\.\ prefix.
        If hSerialPort <> IntPtr.Zero Then Close()
        hSerialPort = CreateFile(PortNum, GENERIC_READ Or GENERIC_WRITE, 0, IntPtr.Zero, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)
        ' CreateFile returns -1 (INVALID_HANDLE_VALUE) on failure, not zero.
        If hSerialPort.ToInt32 = (-1) Then
            Return False
        End If

        ' The current state is read first, so every field not set below keeps the driver's value.
        ' Where a setting fails, the port is closed again.
        Dim deviceSetting As DCB
        If GetCommState(hSerialPort, deviceSetting) = False Then
            Close()
            Return False
        End If

        deviceSetting.BaudRate = BaudRate
        deviceSetting.ByteSize = ByteSize
        ' Parity and StopBits are Byte fields, so the Integer arguments are narrowed here.
        deviceSetting.Parity = Parity
        deviceSetting.StopBits = StopBit

        If SetCommState(hSerialPort, deviceSetting) = False Then
            Close()
            Return False
        End If

        Dim timeoutSetting As COMMTIMEOUTS

        If GetCommTimeouts(hSerialPort, timeoutSetting) = False Then
            Close()
            Return False
        End If
        ' A ReadIntervalTimeout of -1 with zero total timeouts makes ReadFile return at once with
        ' whatever is already buffered, even nothing, so reads never wait for data; zero write
        ' totals mean writes have no timeout.
        timeoutSetting.ReadIntervalTimeout = -1&
        timeoutSetting.ReadTotalTimeoutConstant = 0&
        timeoutSetting.ReadTotalTimeoutMultiplier = 0&
        timeoutSetting.WriteTotalTimeoutConstant = 0&
        timeoutSetting.WriteTotalTimeoutMultiplier = 0&

        If SetCommTimeouts(hSerialPort, timeoutSetting) = False Then
            Close()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns only WriteFile's success; cWriteSize is not compared with the length sent.
    ''' </summary>
    Public Function Send(ByRef strSend As String) As Boolean
        Dim bytes() As Byte = oEnc.GetBytes(strSend)
        Dim cWriteSize As Integer
        If WriteFile(hSerialPort, bytes, bytes.Length, cWriteSize, IntPtr.Zero) = False Then
            Return False
        End If
        Return True
    End Function

    Public Function SendHex(ByRef bytes() As Byte) As Boolean
        Dim cWriteSize As Integer
        If WriteFile(hSerialPort, bytes, bytes.Length, cWriteSize, IntPtr.Zero) = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False when ReadFile fails, with an empty string.
    ''' </summary>
    Public Function Read(ByRef str As String) As Boolean
        Dim flag As Boolean
        flag = False

        ' Because of the immediate-return timeouts, a read gets at most 1024 bytes that are
        ' already waiting.
        Dim cReadSize As Integer = 1024
        Dim readSize As Integer
        ' The buffer is 1025 bytes but only 1024 are requested, and only the readSize bytes read
        ' are decoded.
        Dim readBuffer() As Byte = New Byte(0 To cReadSize) {}
        ' flag is False here, so the test holds when ReadFile returns True; for example, True
        ' gives Not True = False, which equals flag and leads to decoding.
        If flag = (Not ReadFile(hSerialPort, readBuffer, cReadSize, readSize, IntPtr.Zero)) Then
            ' readSize can be 0 when nothing is waiting, which gives an empty string that run
            ' reports as no response.
            str = oEnc.GetString(readBuffer, 0, readSize)
        Else
            str = ""
            Return False
        End If
        flag = True
        Return flag
    End Function

    ''' <summary>
    ''' Also returns False when ReadFile fails. On success the readSize bytes read are converted to
    ''' two hex digits each.
    ''' </summary>
    Public Function ReadHex(ByRef str As String, bytecount As Integer) As Boolean
        Dim flag As Boolean
        flag = False

        Dim cReadSize As Integer = bytecount
        Dim readSize As Integer
        ' The buffer is one byte larger than the bytecount requested.
        Dim readBuffer() As Byte = New Byte(0 To bytecount) {}
        If flag = (Not ReadFile(hSerialPort, readBuffer, cReadSize, readSize, IntPtr.Zero)) Then
            str = ""
            For i As Integer = 0 To readSize - 1
                ' Right pads single digits, so 10 gives "0A"; for example, bytes 1 and 255 give
                ' "01FF".
                str &= Right("0" & Hex(readBuffer(i)), 2)
            Next

        Else
            str = ""
            Return False
        End If
        flag = True
        Return flag
    End Function

    '受信ポートをクローズする
    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Function Close() As Boolean
        ' The handle is cleared even if CloseHandle fails, so a later Connect does not try to
        ' close it again; Synchronized locks on this instance during the call.
        Close = CloseHandle(hSerialPort)
        hSerialPort = IntPtr.Zero
    End Function

#End Region

#Region "IDisposable Support"
    ' IDisposable
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' Any exception from closing the port is swallowed, so disposing never throws.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    Close()
                Catch ex As Exception

                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
