' Shared helpers for the rest of the application: placing forms on one of up to two screens,
' running OleDb SQL statements, managing files and folders, downloading over HTTP, hashing text to
' a short code, and opening documents. Screen placement takes two steps. setScreen stores the
' chosen screen in scr, and setFormLocation must run after it because it reads scr. The SQL
' helpers either use a connection the caller has already opened or, in the AfterOpen forms, open
' and close it themselves. Most of the database and file helpers catch any failure and throw a new
' Exception whose Japanese message names the helper and its arguments, keeping only the original
' message text.
Imports System.Data.OleDb
Imports System.Net
Imports System.Security
Imports System.Text
Imports System.IO

Module modPublic

    ''' <summary>
    ''' Appended to the input in HashFromText, so the digest covers txt followed by this suffix.
    ''' </summary>
    Private tail As String = "ce"

    Public tempfilename As String
    Public tempfilename2 As String

    Public ApplicationExitFlag As Boolean

    Public restartFlag As Boolean

    ''' <summary>
    ''' ExcelApp and ExcelBook have no As clause, so they are Object and their members are reached
    ''' by late binding.
    ''' </summary>
    Public ExcelApp
    Public ExcelBook
    Public ExcelName As String

    ''' <summary>
    ''' Written by setScreen and read by setFormLocation; it stays Nothing until setScreen first
    ''' runs.
    ''' </summary>
    Public scr As Screen

    ''' <summary>
    ''' Monitor 2 means whichever of the first two screens is not primary. With only one screen, it
    ''' is the primary screen.
    ''' </summary>
    Public Sub setScreen(ByVal position As String)

        ' Japanese and English names of the same position are handled alike, and only the monitor
        ' 2 forms can pick a non-primary screen.
        Select Case position
            Case "右下", "右上", "左下", "左上", "中央"
                scr = Screen.PrimaryScreen
            Case "right_bottom", "right_top", "left_bottom", "left_top", "center"
                scr = Screen.PrimaryScreen
            Case "モニタ２右下", "モニタ２右上", "モニタ２左下", "モニタ２左上", "モニタ２中央"
                ' Example: with the screens listed as (primary, other), index 1 is chosen; listed
                ' as (other, primary), index 0 is chosen. Only the first two entries are examined,
                ' so a third screen is never picked.
                If Screen.AllScreens.Length > 1 Then
                    If Screen.AllScreens(0).Equals(Screen.PrimaryScreen) Then
                        scr = Screen.AllScreens(1)
                    Else
                        scr = Screen.AllScreens(0)
                    End If
                Else
                    scr = Screen.PrimaryScreen
                End If
            Case "monitor2_right_bottom", "monitor2_right_top", "monitor2_left_bottom", "monitor2_left_top", "monitor2_center"
                If Screen.AllScreens.Length > 1 Then
                    If Screen.AllScreens(0).Equals(Screen.PrimaryScreen) Then
                        scr = Screen.AllScreens(1)
                    Else
                        scr = Screen.AllScreens(0)
                    End If
                Else
                    scr = Screen.PrimaryScreen
                End If
            ' "タスクバー" and any unknown name fall back to the primary screen.
            Case "タスクバー"
                scr = Screen.PrimaryScreen
            Case Else
                scr = Screen.PrimaryScreen
        End Select

    End Sub

    ''' <summary>
    ''' Positions combine the Bounds origin of scr with its WorkingArea size, so setScreen must have
    ''' set scr first. The offsets are measured from the screen's corner, not from the working
    ''' area's corner.
    ''' </summary>
    Public Sub setFormLocation(ByRef frm As Form, ByVal position As String)

        Select Case position
            Case "右下", "モニタ２右下", "right_bottom", "monitor2_right_bottom"
                ' Example: a second screen with Bounds at (1920, 0), a 1920×1040 working area and
                ' a 400×300 form give X = 1920 + 1920 − 400 = 3440 and Y = 0 + 1040 − 300 = 740.
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X + scr.WorkingArea.Width - frm.Width, scr.Bounds.Location.Y + scr.WorkingArea.Height - frm.Height)
            Case "右上", "モニタ２右上", "right_top", "monitor2_right_top"
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X + scr.WorkingArea.Width - frm.Width, scr.Bounds.Location.Y)
            Case "左下", "モニタ２左下", "left_bottom", "monitor2_left_bottom"
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X, scr.Bounds.Location.Y + scr.WorkingArea.Height - frm.Height)
            Case "左上", "モニタ２左上", "left_top", "monitor2_left_top"
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X, scr.Bounds.Location.Y)
            Case "中央", "モニタ２中央", "center", "monitor2_center"
                ' Halving yields Double values that are converted to Integer for the Point, with
                ' halves rounded to even. A screen at X 1920 with a 1920-wide area and a 401-wide
                ' form gives 1920 + 960 − 200.5 = 2679.5, which is stored as 2680.
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X + scr.WorkingArea.Width * 0.5 - frm.Width * 0.5, scr.Bounds.Location.Y + scr.WorkingArea.Height * 0.5 - frm.Height * 0.5)
            Case "タスクバー"
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X + scr.WorkingArea.Width * 0.5 - frm.Width * 0.5, scr.Bounds.Location.Y + scr.WorkingArea.Height * 0.5 - frm.Height * 0.5)
                ' The form gets the centered location first, so that position is set for when it
                ' is restored from minimized.
                frm.WindowState = FormWindowState.Minimized
            Case Else
                frm.Location = New System.Drawing.Point(scr.Bounds.Location.X + scr.WorkingArea.Width * 0.5 - frm.Width * 0.5, scr.Bounds.Location.Y + scr.WorkingArea.Height * 0.5 - frm.Height * 0.5)
        End Select

    End Sub

    ''' <summary>
    ''' cn must already be open; this helper neither opens nor closes it. On failure the SQL text
    ''' and the connection string go into the new message, and only ex.Message of the original
    ''' survives, not its type or stack.
    ''' </summary>
    Public Sub executeCommand(ByVal cmd As String, ByRef cn As OleDbConnection)

        Try
            Using dbcmd As New OleDbCommand(cmd, cn)
                dbcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New Exception("executeCommand関数 で下記のエラーが発生しました。" & vbNewLine & "(SQL：" & cmd & ")" & vbNewLine & "(cn：" & cn.ConnectionString & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Every exception from the statement is discarded, so the caller cannot tell whether it ran.
    ''' </summary>
    Public Sub executeCommandIgnoringException(ByVal cmd As String, ByRef cn As OleDbConnection)

        Try
            Using dbcmd As New OleDbCommand(cmd, cn)
                dbcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text, and cn must already be open. A DBNull
    ''' value becomes an empty string. With no rows, ExecuteScalar gives Nothing, and the ToString
    ''' call on it fails and is reported through the Catch.
    ''' </summary>
    Public Function queryCommand(ByVal cmd As String, ByRef cn As OleDbConnection) As String

        Try
            Using dbcmd As New OleDbCommand(cmd, cn)
                Return dbcmd.ExecuteScalar.ToString
            End Using
        Catch ex As Exception
            Throw New Exception("queryCommand関数 で下記のエラーが発生しました。" & vbNewLine & "(SQL：" & cmd & ")" & vbNewLine & "(cn：" & cn.ConnectionString & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Opens cn, runs the statement and closes cn again. If cn is already open, Open throws, and
    ''' the Catch then closes that connection before rethrowing, so a caller's open connection ends
    ''' up closed.
    ''' </summary>
    Public Sub executeCommandAfterOpen(ByVal cmd As String, ByRef cn As OleDbConnection)

        Try
            cn.Open()
            Using dbcmd As New OleDbCommand(cmd, cn)
                dbcmd.ExecuteNonQuery()
            End Using
            cn.Close()
        Catch ex As Exception
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            Throw New Exception("executeCommandAfterOpen関数 で下記のエラーが発生しました。" & vbNewLine & "(SQL：" & cmd & ")" & vbNewLine & "(cn：" & cn.ConnectionString & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' cn must be closed on entry and is closed again after the query, whether or not it succeeds.
    ''' </summary>
    Public Function queryCommandAfterOpen(ByVal cmd As String, ByRef cn As OleDbConnection) As String

        Dim com As String

        Try
            cn.Open()
            Using dbcmd As New OleDbCommand(cmd, cn)
                ' com is read only after this assignment succeeds, because every failure leaves
                ' through the Throw in the Catch.
                com = dbcmd.ExecuteScalar.ToString
            End Using
            cn.Close()
        Catch ex As Exception
            ' This also closes a connection that was open before the call, since Open throws in
            ' that case.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            Throw New Exception("queryCommandAfterOpen関数 で下記のエラーが発生しました。" & vbNewLine & "(SQL：" & cmd & ")" & vbNewLine & "(cn：" & cn.ConnectionString & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

        Return com

    End Function

    ''' <summary>
    ''' An existing directory is treated as an error. That exception is caught by the Catch below
    ''' and wrapped again, so its message carries the helper prefix twice.
    ''' </summary>
    Public Sub createDirectory(ByVal target As String)

        Try
            If System.IO.Directory.Exists(target) = False Then
                System.IO.Directory.CreateDirectory(target)
            Else
                Throw New Exception("createDirectory関数 で下記のエラーが発生しました。" & vbNewLine & "(dir：" & target & ")" & vbNewLine & vbNewLine & "すでにディレクトリが存在します。")
            End If
        Catch ex As Exception
            Throw New Exception("createDirectory関数 で下記のエラーが発生しました。" & vbNewLine & "(dir：" & target & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Directory.Delete without the recursive flag removes only an empty directory; a non-empty one
    ''' fails and is reported through the Catch. A missing directory is an error too.
    ''' </summary>
    Public Sub deleteDirectory(ByVal target As String)

        Try
            If System.IO.Directory.Exists(target) = True Then
                System.IO.Directory.Delete(target)
            Else
                Throw New Exception("deleteDirectory関数 で下記のエラーが発生しました。" & vbNewLine & "(dir：" & target & ")" & vbNewLine & vbNewLine & "ディレクトリが存在しません。")
            End If
        Catch ex As Exception
            Throw New Exception("deleteDirectory関数 で下記のエラーが発生しました。" & vbNewLine & "(dir：" & target & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A missing file is not an error and leads to no action. moveFile, copyFile and getFileHTTP
    ''' rely on this when their target does not exist yet.
    ''' </summary>
    Public Sub deleteFile(ByVal target As String)

        Try
            If System.IO.File.Exists(target) = True Then
                File.Delete(target)
            End If
        Catch ex As Exception
            Throw New Exception("deleteFile関数 で下記のエラーが発生しました。" & vbNewLine & "(file：" & target & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    Public Sub moveFile(ByVal prev As String, ByVal target As String)

        ' The target is removed first because File.Move fails on an existing target. It is kept
        ' when prev does not exist.
        Try
            If System.IO.File.Exists(prev) = True Then
                deleteFile(target)
                File.Move(prev, target)
            Else
                Throw New Exception("moveFile関数 で下記のエラーが発生しました。" & vbNewLine & "(prev：" & prev & ")" & vbNewLine & "(target：" & target & ")" & vbNewLine & vbNewLine & "ファイルが存在しません。")
            End If
        Catch ex As Exception
            Throw New Exception("moveFile関数 で下記のエラーが発生しました。" & vbNewLine & "(prev：" & prev & ")" & vbNewLine & "(target：" & target & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    Public Sub copyFile(ByVal prev As String, ByVal target As String)

        ' File.Copy without overwrite fails on an existing target, so the target is deleted first,
        ' unless prev is missing.
        Try
            If System.IO.File.Exists(prev) = True Then
                deleteFile(target)
                File.Copy(prev, target)
            Else
                Throw New Exception("copyFile関数 で下記のエラーが発生しました。" & vbNewLine & "(prev：" & prev & ")" & vbNewLine & "(target：" & target & ")" & vbNewLine & vbNewLine & "ファイルが存在しません。")
            End If
        Catch ex As Exception
            Throw New Exception("copyFile関数 で下記のエラーが発生しました。" & vbNewLine & "(prev：" & prev & ")" & vbNewLine & "(target：" & target & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    Public Sub getFileHTTP(ByVal target As String, ByVal local As String)

        ' This call sits outside the Try, so a failure here surfaces with deleteFile's message
        ' rather than getFileHTTP's. The old local file is gone even if the download that follows
        ' fails.
        deleteFile(local)

        Try
            Using web As New WebClient
                web.DownloadFile(target, local)
            End Using
        Catch ex As Exception
            Throw New Exception("getFileHTTP関数 で下記のエラーが発生しました。" & vbNewLine & "(target：" & target & ")" & vbNewLine & "(local：" & local & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the two-argument form, but sends user and pswd as network credentials with the
    ''' request.
    ''' </summary>
    Public Sub getFileHTTP(ByVal target As String, ByVal local As String, ByVal user As String, ByVal pswd As String)

        deleteFile(local)

        Try
            Using web As New WebClient
                web.Credentials = New NetworkCredential(user, pswd)
                web.DownloadFile(target, local)
            End Using
        Catch ex As Exception
            Throw New Exception("getFileHTTP関数 で下記のエラーが発生しました。" & vbNewLine & "(target：" & target & ")" & vbNewLine & "(local：" & local & ")" & vbNewLine & vbNewLine & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Computes MD5 over the ASCII bytes of txt plus tail and returns the first 8 hex characters of
    ''' the digest. BitConverter writes uppercase pairs such as "3F-A0-…"; the hyphens are removed,
    ''' and Mid keeps 8 characters, which are the first 4 bytes. Characters outside ASCII become '?'
    ''' before hashing, so different non-ASCII texts of equal length can share a code.
    ''' </summary>
    Public Function HashFromText(ByVal txt As String) As String
        Dim ret As String
        Using md5 As Cryptography.MD5CryptoServiceProvider = _
            New Cryptography.MD5CryptoServiceProvider
            ret = BitConverter.ToString( _
                md5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(txt & tail))) _
                .Replace("-", "") 'ハイフンは取り除く
        End Using
        Return Mid(ret, 1, 8)
    End Function

    ''' <summary>
    ''' Opens a file or folder with the desktop's handler: xdg-open on Unix, where Mono's shell
    ''' execute opens no documents, else Process.Start.
    ''' </summary>
    Public Sub openDocument(ByVal target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The path is wrapped in double quotes so that one containing spaces reaches xdg-open
            ' as a single argument.
            Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
        Else
            Process.Start(target)
        End If
    End Sub

End Module
