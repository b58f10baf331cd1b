' Handles miscellaneous script commands: fetching a page with a hidden WebBrowser and showing its
' source in a dialog, storing timer ticks, timestamps and random numbers in variables, clipboard
' text and image transfer, screen capture, a reusable browser form, and HTTP download. run picks
' the command from cmds(0) and writes results through the parent's setValue, taking variable names
' from arguments with their parentheses removed. The browser form stays in a field between calls,
' so open_browser has to run before open_webpage, close_browser or get_source. Saving a clipboard
' image is forwarded to an owned clsImage, and Dispose releases it together with the browser form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.IO

Public Class clsOthers
    Implements IDisposable

    Private clsParent As clsTBasic
    ''' <summary>
    ''' Created in the constructor and used only for the clipboard image command.
    ''' </summary>
    Private clsImage1 As clsImage
    ''' <summary>
    ''' Kept between commands so that later commands act on the window opened by open_browser.
    ''' </summary>
    Private frmBrowser As frmDialogWebBrowser
#Region "参照 API"
    'メディアタイマー基準時刻取得
    Private Declare Function timeGetTime Lib "winmm.dll" () As UInteger
#End Region
    Public Sub New(clsParent As clsTBasic)
        Me.clsParent = clsParent
        Me.clsImage1 = New clsImage(clsParent)


    End Sub

    ''' <summary>
    ''' cmds(0) is the command name and the following items are its arguments. Returns a status line
    ''' starting with ○ on success or × on failure, cancel or any exception that reaches the outer
    ''' handler. Returns an empty string for an unknown name.
    ''' </summary>
    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String

        Dim ret As String = ""
        Try
            Select Case cmds(0)

                Case "取得", "get"
                    '404エラーは未処理
                    Using wb As New System.Windows.Forms.WebBrowser
                        wb.Navigate(cmds(1))

                        'ページの読み込みが完了するまでループ
                        Do While wb.ReadyState <> WebBrowserReadyState.Complete Or wb.IsBusy = True
                            Application.DoEvents()
                        Loop
                        'ページの内容を文字列として取得する
                        Dim str As String
                        ' Encoding.Default is the system's default code page, so a page in another
                        ' encoding can come out garbled.
                        Using reader As New StreamReader(wb.DocumentStream, System.Text.Encoding.Default)
                            str = reader.ReadToEnd()
                        End Using
                        Using frm As New frmDialogInputText(str, True, True, False)
                            ' Point converts to Size here, giving a dialog 800 wide and 400 tall.
                            frm.Size = New Point(800, 400)
                            frm.moveFormAtCursorPosition()
                            frm.ShowDialog()
                        End Using
                    End Using

                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1)


                Case "savetime", "時刻保存"
                    ' timeGetTime gives milliseconds since Windows started as an unsigned value;
                    ' storing it as Long keeps large values from turning negative.
                    Dim time As Long = timeGetTime()
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), time)
                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1) & "=" & time

                Case "gettime", "時刻取得"
                    ' The pattern gives an eight-digit date, an underscore, then a six-digit
                    ' 24-hour time.
                    Dim time As String = VB.Format(Now(), "yyyyMMdd_HHmmss")
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), time)
                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1) & "=" & time

                Case "get_random_value", "ランダム値取得"
                    ' Rnd is at least 0 and below 1, so the value is a multiple of 0.001 from 0 to
                    ' 0.999; for example Rnd 0.12345 gives Int(123.45) = 123 and then 0.123.
                    Dim randomValue As Double = 0.001 * Int(1000 * Rnd())
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), randomValue)
                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1) & "=" & randomValue

                Case "save_to_clipboard", "クリップボードに保存"
                    Clipboard.SetText(cmds(1))
                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "get_from_clipboard", "クリップボードから取得"
                    Dim varName As String = cmds(1).Replace("(", "").Replace(")", "")
                    '変数名がマスタ保存対象の場合、フィルタをかけないとインサートタイミングがわからない
                    clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & varName.Replace("'", "''") & "'"
                    Dim value As String = Clipboard.GetText()

                    clsParent.setValue(varName, value)
                    ' Empty clipboard text counts as a cancel: the variable has already been set
                    ' to the empty string, and stopFlag halts the running script.
                    If value <> "" Then
                        clsParent.setValue(varName, value)
                        ret = "○ - 成功 " & cmds(0) & " " & varName & "=" & value
                    Else
                        ret = "× - キャンセル"
                        clsParent.stopFlag = True

                    End If

                Case "save_image_from_clipboard", "クリップボードの画像を保存"
                    ret = clsImage1.run(cmds, cmdText)

                Case "printscreenregion_to_clipboard", "デスクトップの一部をクリップボードに保存" 'ImageControlのprintscreenregion
                    'コマンドの呼び出しの注意点：カラム名=ではなく、~にすること
                    '例：[デスクトップの一部をクリップボードに保存 {幅~100} {高さ~100} {座標X~100} {座標y~100}]
                    Dim imgW As Integer = cmds(1)
                    Dim imgH As Integer = cmds(2)

                    Dim bmp As Bitmap = New Bitmap(imgW, imgH)
                    Dim g As Graphics
                    Try
                        g = Graphics.FromImage(bmp)
                        ' cmds(3) and cmds(4) give the top-left screen point, and a region the
                        ' size of the bitmap is copied to its origin.
                        g.CopyFromScreen(New Point(cmds(3), cmds(4)), New Point(0, 0), bmp.Size)
                        g.Dispose()
                        Clipboard.SetImage(bmp)
                        ret = "○ - 成功 " & cmds(0)

                    Catch ex As Exception
                        ret = "× - 失敗 " & ex.Message
                    End Try


                Case "open_browser", "ブラウザを開く"
                    ' Disposing the previous form first means that only one browser form is held
                    ' at a time.
                    If frmBrowser IsNot Nothing Then frmBrowser.Dispose()
                    frmBrowser = New frmDialogWebBrowser
                    frmBrowser.Show()
                    ret = "○ - 成功 " & cmds(0)

                Case "open_webpage", "ウェブページを開く"
                    ' Needs open_browser first. With no browser form this throws, and the command
                    ' returns a × line.
                    frmBrowser.OpenURL(cmds(1))
                    frmBrowser.Focus()
                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "close_browser", "ブラウザを閉じる"
                    ' Only hides the form; it stays in the field, so open_webpage can use it
                    ' again.
                    frmBrowser.Visible = False
                    ret = "○ - 成功 " & cmds(0)

                Case "get_source", "ソースを取得"
                    Dim varName As String = cmds(1).Replace("(", "").Replace(")", "")
                    '変数名がマスタ保存対象の場合、フィルタをかけないとインサートタイミングがわからない
                    clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & varName.Replace("'", "''") & "'"

                    ' getSource receives the raw argument with its parentheses, while the value is
                    ' stored under the stripped name.
                    Dim value As String = frmBrowser.getSource(cmds(1))
                    clsParent.setValue(varName, value)

                    ret = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "download", "ダウンロード"
                    ' The inner handler reports download failures with the same × format as the
                    ' outer one.
                    Try
                        getFileHTTP(cmds(1), cmds(2))
                        ret = "○ - 成功 " & cmds(0)
                    Catch ex As Exception
                        ret = "× - 失敗 " & ex.Message
                    End Try
            End Select

        Catch ex As Exception
            ret = "× - 失敗 " & ex.Message
        End Try

        Return ret
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Each owned object is disposed and the field cleared, so a repeated call skips it
                ' even apart from disposedValue.
                If clsImage1 IsNot Nothing Then
                    clsImage1.Dispose()
                    clsImage1 = Nothing
                End If
                If frmBrowser IsNot Nothing Then
                    frmBrowser.Dispose()
                    frmBrowser = Nothing
                End If

            End If

        End If
        Me.disposedValue = True
    End Sub

#End Region


    ' IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)

    End Sub

End Class
