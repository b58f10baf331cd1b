' Answers mouse-related script commands by reading the cursor position and the button state from
' Windows Forms and writing the results into the parent's variables through setValue. run picks
' the command from cmds(0), which accepts a Japanese or an English name, and takes variable names
' from the following items after removing their parentheses. The two wait commands poll in a loop
' that calls Application.DoEvents and also ends when the parent's stopFlag is set, so a stop
' request handled during DoEvents can end the wait. Dispose has nothing of its own to release.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System

Public Class clsMouseEvent
    Implements IDisposable

#Region "参照 API"
    'スリープ（指定された時間の間、実行を停止する）
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    '引数
    'Millseconds As Integer　：　中断する時間（ミリ秒）
#End Region

    ''' <summary>
    ''' Receives the variables that the commands write, and supplies the stopFlag that ends both
    ''' wait loops.
    ''' </summary>
    Private clsParent As clsTBasic

    Public Sub New(clsParent As clsTBasic)
        Me.clsParent = clsParent


    End Sub

    ''' <summary>
    ''' Returns a status line starting with ○ on success and with × for any exception caught below.
    ''' Returns an empty string for an unknown command name.
    ''' </summary>
    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String
        Dim ret As String = ""

        Try
            ' A missing argument item makes cmds(1) or cmds(2) throw, and the Catch below turns
            ' that into a × line instead of letting it escape.
            Select Case cmds(0)

                Case "マウス座標取得", "get_mouse_position"

                    '座標を取得
                    Dim x As Integer = Cursor.Position.X
                    Dim y As Integer = Cursor.Position.Y
                    ' Parentheses are removed so an argument written as "(x)" stores into the
                    ' variable x.
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), x)
                    clsParent.setValue(cmds(2).Replace("(", "").Replace(")", ""), y)

                    ret = "○ - 成功 " & cmds(0)

                Case "get_mouse_button_state", "マウスボタン状態取得"

                    ' Each held button adds its name and a dash, so left and right held gives
                    ' "-左-右-", and no button held leaves just "-".
                    Dim buttonState As String = "-"

                    If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
                        buttonState = buttonState & "左-"
                    End If
                    If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Middle) = MouseButtons.Middle Then
                        buttonState = buttonState & "中央-"
                    End If
                    If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Right) = MouseButtons.Right Then
                        buttonState = buttonState & "右-"
                    End If
                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), buttonState)

                    ret = "○ - 成功 " & cmds(0)

                Case "get_mouse_button_number", "マウスボタン状態取得番号"

                    ' Codes are appended in the order left, middle, right as 1, 3, 2, so left plus
                    ' right gives "12", middle alone gives "3", and no button gives "0" through
                    ' the check below.
                    Dim buttonState As String = ""

                    If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
                        buttonState = buttonState & "1"
                    End If
                    If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Middle) = MouseButtons.Middle Then
                        buttonState = buttonState & "3"
                    End If
                    If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Right) = MouseButtons.Right Then
                        buttonState = buttonState & "2"
                    End If
                    If buttonState = "" Then buttonState = "0"

                    clsParent.setValue(cmds(1).Replace("(", "").Replace(")", ""), buttonState)

                    ret = "○ - 成功 " & cmds(0)

                Case "wait_click", "クリック待機"

                    '起動直後の押した状態からマウス離すまで待機
                    Dim mouseFlag As Boolean = True
                    ' clickFlag is never reset, so once any button is seen down it stays set; the
                    ' loop then ends on the first pass where no button is down, which means a
                    ' press followed by a release.
                    Dim clickFlag As Boolean = False
                    Dim reverseClickFlag As Boolean = False

                    'クリックを検出してから離されるまでを待つ
                    Do While mouseFlag

                        If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
                            clickFlag = True
                        Else
                            If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Middle) = MouseButtons.Middle Then
                                clickFlag = True
                            ElseIf (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Right) = MouseButtons.Right Then
                                clickFlag = True
                            End If
                        End If
                        If clickFlag = True Then
                            '離されているかを判定
                            reverseClickFlag = True
                            ' On the pass that first sees the press, this check finds the same
                            ' button still down, so the loop cannot end until a later pass.
                            If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
                                reverseClickFlag = False
                            Else
                                If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Middle) = MouseButtons.Middle Then
                                    reverseClickFlag = False
                                ElseIf (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Right) = MouseButtons.Right Then
                                    reverseClickFlag = False
                                End If
                            End If
                            If reverseClickFlag = True Then
                                mouseFlag = False
                            End If
                        End If

                        ' Lets the form process messages while waiting, which is also when the
                        ' stop request can be set.
                        Application.DoEvents()
                        '停止判定
                        If clsParent.stopFlag Then mouseFlag = False

                    Loop

                    ret = "○ - 成功 " & cmds(0)

                Case "wait_mouse_event", "マウスイベント待機"

                    '起動直後の押した状態からマウス離すまで待機
                    Dim mouseFlag As Boolean = True

                    ' Ends as soon as any of the three buttons is down, without waiting for
                    ' release; a button already held when the command starts ends it on the first
                    ' pass.
                    Do While mouseFlag
                        If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Left) = MouseButtons.Left Then
                            mouseFlag = False
                        Else
                            If (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Middle) = MouseButtons.Middle Then
                                mouseFlag = False
                            ElseIf (System.Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Right) = MouseButtons.Right Then
                                mouseFlag = False
                            End If
                        End If

                        Application.DoEvents()
                        '停止判定
                        If clsParent.stopFlag Then mouseFlag = False

                    Loop

                    ret = "○ - 成功 " & cmds(0)

            End Select

        Catch ex As Exception
            ' Only the exception message is returned, without the command name.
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
            End If

        End If
        ' The flag is set on every call, but the body has no resources to free on either path.
        Me.disposedValue = True
    End Sub

#End Region
    ' IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)

    End Sub


End Class
