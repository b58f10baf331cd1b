''' <summary>
''' Runs command lines through the bash in the folder that cygwin.set_path names. The Enter forms run
''' them in a terminal window of their own that stays until Enter is pressed.
''' </summary>
Public Class clsCygwin
    Implements IDisposable

    Private clsParent As clsTBasic
    ''' <summary>
    ''' Stays empty until set_path finds bash or bash.exe in the given folder, so an execute step
    ''' run before that passes an empty file name to Process.Start, and the Catch below reports it
    ''' as failure.
    ''' </summary>
    Private bashPath As String = ""

    Public Sub New(ByVal clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String
        Dim commandLine As String = ""
        For i As Integer = 1 To cmds.Length - 1
            commandLine &= cmds(i) & " "
        Next
        ' Parameters after the step name are joined with single spaces, and each double quote gets
        ' a backslash so the line can sit inside the quotes given to bash -c; echo "a" becomes
        ' echo \"a\".
        commandLine = Trim(commandLine).Replace("""", "\""")

        Try
            Dim p As Process = Nothing
            Select Case cmds(0)
                Case "cygwin.パス設定", "cygwin.set_path"
                    bashPath = System.IO.Path.Combine(cmds(1), "bash")
                    If Not System.IO.File.Exists(bashPath) AndAlso Not System.IO.File.Exists(bashPath & ".exe") Then
                        bashPath = ""
                        Return "× - 失敗 (" & cmdText & ")"
                    End If
                Case "cygwin.実行", "cygwin.実行待機", "cygwin.execute", "cygwin.execute_and_wait"
                    p = Process.Start(bashPath, "-c """ & commandLine & """")
                Case "cygwin.Enter待ちで実行", "cygwin.Enter待ちで実行待機", "cygwin.execute_with_enter_waiting", "cygwin.execute_and_wait_enter"
                    ' The appended read makes bash wait for Enter before the terminal window
                    ' closes.
                    p = Process.Start("xterm", "-e " & bashPath & " -c """ & commandLine & "; read -p Enter""")
            End Select

            ' p stays Nothing for set_path and for unmatched step names, which still return
            ' success.
            If p IsNot Nothing Then
                Select Case cmds(0)
                    ' Only the wait forms block here; the others return as soon as the process has
                    ' started.
                    Case "cygwin.実行待機", "cygwin.Enter待ちで実行待機", "cygwin.execute_and_wait", "cygwin.execute_and_wait_enter"
                        p.WaitForExit()
                End Select
                p.Dispose()
            End If
            Return "○ - 成功 (" & cmdText & ")"
        Catch ex As Exception
            Return "× - 失敗 (" & cmdText & ")"
        End Try
    End Function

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
