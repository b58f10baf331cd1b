''' <summary>
''' Mouse and keyboard commands: moves the pointer, clicks and drags through user32's mouse_event,
''' and sends keys in SendKeys notation through user32's keybd_event. A point is "x y" or "x,y".
''' </summary>
Public Class clsAPI
    Implements IDisposable

    Private Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As IntPtr)
    Private Const MOUSEEVENTF_LEFTDOWN As Integer = &H2
    Private Const MOUSEEVENTF_LEFTUP As Integer = &H4
    Private Const MOUSEEVENTF_RIGHTDOWN As Integer = &H8
    Private Const MOUSEEVENTF_RIGHTUP As Integer = &H10
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As IntPtr)
    Private Declare Unicode Function VkKeyScan Lib "user32" Alias "VkKeyScanW" (ByVal ch As Char) As Short
    Private Const KEYEVENTF_KEYUP As Integer = &H2

    ''' <summary>
    ''' The SendKeys names that are not the name of a Keys value.
    ''' </summary>
    Private Shared ReadOnly keyNames As New Dictionary(Of String, Keys)(StringComparer.OrdinalIgnoreCase) From {
        {"BACKSPACE", Keys.Back}, {"BS", Keys.Back}, {"BKSP", Keys.Back}, {"BREAK", Keys.Cancel}, {"DEL", Keys.Delete},
        {"ESC", Keys.Escape}, {"INS", Keys.Insert}, {"PGDN", Keys.PageDown}, {"PGUP", Keys.PageUp},
        {"PRTSC", Keys.PrintScreen}, {"SCROLLLOCK", Keys.Scroll}}

    Private clsParent As clsTBasic
    ''' <summary>
    ''' Pixels the pointer travels per millisecond; 0 puts it on the point at once.
    ''' </summary>
    Private moveSpeed As Integer = 0

    Public Sub New(ByVal clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    ''' <summary>
    ''' Throws on parameters that are not numbers, which clsTBasic reports as a failure.
    ''' </summary>
    Public Sub run(ByVal cmds() As String, ByVal cmdText As String)
        Dim keys As String = ""
        Select Case cmds(0)
            Case "マウス移動スピード設定", "set_mouse_move_speed"
                moveSpeed = CInt(cmds(1))
            Case "マウス移動", "move_mouse"
                Dim p() As Integer = points(cmds, 2, keys)
                movePointer(p(0), p(1))
            Case "左クリック", "left_click", "クリック後にキー送信", "sendkeys_after_click"
                Dim p() As Integer = points(cmds, 2, keys)
                movePointer(p(0), p(1))
                click(MOUSEEVENTF_LEFTDOWN, MOUSEEVENTF_LEFTUP)
            Case "ダブルクリック後にキー送信", "sendkeys_after_doubleclick"
                Dim p() As Integer = points(cmds, 2, keys)
                movePointer(p(0), p(1))
                click(MOUSEEVENTF_LEFTDOWN, MOUSEEVENTF_LEFTUP)
                click(MOUSEEVENTF_LEFTDOWN, MOUSEEVENTF_LEFTUP)
            Case "右クリック", "right_click"
                Dim p() As Integer = points(cmds, 2, keys)
                movePointer(p(0), p(1))
                click(MOUSEEVENTF_RIGHTDOWN, MOUSEEVENTF_RIGHTUP)
            Case "ドラッグ", "drag", "ドラッグ後にキー送信", "sendkeys_after_drag"
                Dim p() As Integer = points(cmds, 4, keys)
                movePointer(p(0), p(1))
                mouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, IntPtr.Zero)
                Application.DoEvents()
                movePointer(p(2), p(3))
                mouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, IntPtr.Zero)
                Application.DoEvents()
        End Select
        If keys <> "" Then
            ' The click reaches the window through the window system; let it take the focus first.
            Threading.Thread.Sleep(100)
            Application.DoEvents()
            sendKeys(keys)
        End If
    End Sub

    ''' <summary>
    ''' Sends keys in SendKeys notation: characters, ~ for ENTER, {NAME} keys, a character in
    ''' braces such as {+} as itself, and + ^ % holding SHIFT, CTRL and ALT for the next key.
    ''' An unknown name throws.
    ''' </summary>
    Private Sub sendKeys(ByVal keys As String)
        Dim held As New List(Of Byte)
        Dim i As Integer = 0
        While i < keys.Length
            Dim vk As Integer
            Dim modifier As Integer = "+^%".IndexOf(keys(i))
            If modifier >= 0 Then
                held.Add(CByte({Windows.Forms.Keys.ShiftKey, Windows.Forms.Keys.ControlKey, Windows.Forms.Keys.Menu}(modifier)))
                keybd_event(held.Last(), 0, 0, IntPtr.Zero)
                i += 1
                Continue While
            ElseIf keys(i) = "{"c Then
                ' The name ends at the first "}" after its first character, so "{}}" is "}".
                Dim name As String = keys.Substring(i + 1, keys.IndexOf("}"c, i + 2) - i - 1)
                i += name.Length + 2
                If name.Length = 1 Then
                    vk = VkKeyScan(name(0))
                ElseIf keyNames.ContainsKey(name) Then
                    vk = keyNames(name)
                Else
                    vk = [Enum].Parse(GetType(Windows.Forms.Keys), name, True)
                End If
            Else
                vk = If(keys(i) = "~"c, Windows.Forms.Keys.Enter, VkKeyScan(keys(i)))
                i += 1
            End If
            ' VkKeyScan gives the key in the low byte and the shift it needs in bit 8.
            If (vk And &H100) <> 0 Then
                held.Add(Windows.Forms.Keys.ShiftKey)
                keybd_event(held.Last(), 0, 0, IntPtr.Zero)
            End If
            keybd_event(CByte(vk And &HFF), 0, 0, IntPtr.Zero)
            keybd_event(CByte(vk And &HFF), 0, KEYEVENTF_KEYUP, IntPtr.Zero)
            For Each key As Byte In held
                keybd_event(key, 0, KEYEVENTF_KEYUP, IntPtr.Zero)
            Next
            held.Clear()
        End While
    End Sub

    ''' <summary>
    ''' Reads count numbers from the parameters, split at spaces or commas; what follows them is
    ''' returned in keys.
    ''' </summary>
    Private Function points(ByVal cmds() As String, ByVal count As Integer, ByRef keys As String) As Integer()
        Dim values As New List(Of Integer)
        Dim i As Integer = 1
        While values.Count < count
            For Each part As String In cmds(i).Split(","c)
                If part <> "" Then values.Add(CInt(part))
            Next
            i += 1
        End While
        keys = String.Join(" ", cmds, i, cmds.Length - i)
        Return values.ToArray()
    End Function

    Private Sub movePointer(ByVal x As Integer, ByVal y As Integer)
        Dim start As Point = Cursor.Position
        Dim steps As Integer = 1
        If moveSpeed > 0 Then
            steps = Math.Max(1, CInt(Math.Sqrt((x - start.X) ^ 2 + (y - start.Y) ^ 2) / moveSpeed))
        End If
        For i As Integer = 1 To steps
            Cursor.Position = New Point(start.X + (x - start.X) * i \ steps, start.Y + (y - start.Y) * i \ steps)
            If steps > 1 Then Threading.Thread.Sleep(1)
        Next
        Application.DoEvents()
    End Sub

    Private Sub click(ByVal downFlag As Integer, ByVal upFlag As Integer)
        mouse_event(downFlag, 0, 0, 0, IntPtr.Zero)
        mouse_event(upFlag, 0, 0, 0, IntPtr.Zero)
        Application.DoEvents()
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
