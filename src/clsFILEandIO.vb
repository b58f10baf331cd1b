''' <summary>
''' Runs one script-style file command and returns a status line: run reads the command name from
''' cmds(0) and its arguments from the later elements, then copies, deletes or moves files, writes
''' or reads Shift_JIS text files, or lists a directory. Write and read commands resolve file names
''' against compassDir on the parent's parent form, and read and list commands hand their text to
''' clsParent.setValue under the variable named in cmds(1). Copy, delete and move failures become
''' "×" messages, while errors in the other commands reach the caller.
''' </summary>
Public Class clsFILEandIO
    Implements IDisposable

    Private clsParent As clsTBasic
    Public Sub New(clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    Public Function run(cmds() As String, cmdText As String) As String
        Dim retMsg As String = ""
        ' For copy, delete and move, cmds(1) is the first path and fData joins every later element
        ' with no separator, so {"file.copy", "a.txt", "b", "c"} gives "bc" as the second path.
        Dim fPath As String = cmds(1)
        Dim fData As String = ""
        For i As Integer = 2 To cmds.Length - 1
            fData &= cmds(i)
        Next
        Try

            ' A command matching no case leaves retMsg empty, so run returns "".
            Select Case cmds(0)

                Case "file.コピー", "file.copy"
                    'ファイルコピー
                    ' file.コピー,a=ファイルパス,b=ファイルパス
                    Try
                        copyFile(fPath, fData)
                        retMsg = "○ - 成功 (" & cmdText & ")"
                    Catch ex As Exception
                        retMsg = "× - 失敗 (" & cmdText & ")"
                    End Try

                Case "file.消去", "file.delete"
                    'ファイル削除
                    ' file.消去,a=ファイルパス
                    Try
                        deleteFile(fPath)
                        retMsg = "○ - 成功 (" & cmdText & ")"
                    Catch ex As Exception
                        retMsg = "× - 失敗 (" & cmdText & ")"
                    End Try

                Case "file.移動", "file.move"
                    'ファイル移動
                    ' file.移動,a=ファイルパスa,b=ファイルパスb
                    Try
                        moveFile(fPath, fData)
                        retMsg = "○ - 成功 (" & cmdText & ")"
                    Catch ex As Exception
                        retMsg = "× - 失敗 (" & cmdText & ")"
                    End Try

                Case "ファイル書き出し", "write_to_file" 'text,filename
                    Dim texts As String = cmds(1)
                    Dim fileName As String = Me.clsParent.frmParent.frmParent.compassDir & "\" & cmds(2)

                    ' deleteFile runs on the target first, and the writer then opens it with
                    ' append False, so the file ends up holding only texts and a line break.
                    deleteFile(fileName)
                    Dim sw As New System.IO.StreamWriter(fileName, False,
                        System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.WriteLine(texts)
                    sw.Close()

                    retMsg = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "ファイル追加書き出し", "write_append_to_file" 'text,filename
                    Dim texts As String = cmds(1)
                    Dim fileName As String = Me.clsParent.frmParent.frmParent.compassDir & "\" & cmds(2)

                    ' Append True adds texts and a line break to the end of the file.
                    Dim sw As New System.IO.StreamWriter(fileName, True,
                        System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.WriteLine(texts)
                    sw.Close()

                    retMsg = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "ファイル読み込み", "read_from_file" 'var,file
                    ' Parentheses are removed so "(x)" and "x" name the same variable.
                    Dim vars As String = cmds(1).Replace("(", "").Replace(")", "")
                    Dim fileName As String = Me.clsParent.frmParent.frmParent.compassDir & "\" & cmds(2)

                    Dim sr As New System.IO.StreamReader(fileName,
                        System.Text.Encoding.GetEncoding("shift_jis"))
                    Dim text As String = sr.ReadToEnd()
                    sr.Close()

                    Me.clsParent.setValue(vars, text)

                    retMsg = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "ファイル一部読み込み", "read_from_part_of_file" 'var,file,from,to
                    Dim vars As String = cmds(1).Replace("(", "").Replace(")", "")
                    Dim fileName As String = Me.clsParent.frmParent.frmParent.compassDir & "\" & cmds(2)
                    ' Markers must match whole lines after trimming, so stray CR or LF from the
                    ' script text are removed first.
                    Dim fromText As String = cmds(3).Replace(vbCr, "").Replace(vbLf, "").Trim
                    Dim toText As String = cmds(4).Replace(vbCr, "").Replace(vbLf, "").Trim

                    Dim sr As New System.IO.StreamReader(fileName,
                        System.Text.Encoding.GetEncoding("shift_jis"))
                    Dim text As String = ""

                    Dim readLineText As String
                    Dim isStart As Boolean = False
                    ' Only lines strictly between the first line equal to fromText and the next
                    ' line equal to toText are kept, joined by CRLF; lines "A", "x", "y", "B" with
                    ' markers "A" and "B" give "x" and "y" on two lines. Without toText, reading
                    ' runs to the end. When both markers are equal, the first test always wins, so
                    ' reading runs to the end without the marker lines.
                    While Not sr.EndOfStream
                        readLineText = sr.ReadLine()
                        If readLineText = fromText Then
                            isStart = True
                            'fromTextは、取得しない
                            Continue While
                        ElseIf isStart And readLineText = toText Then
                            'toTextは、取得しない
                            isStart = False
                            Exit While
                        End If

                        If isStart Then
                            ' While text is still empty, an empty line replaces it with "", so
                            ' leading blank lines after the start marker are dropped.
                            If text = "" Then
                                text = readLineText
                            Else
                                text = text & vbCrLf & readLineText
                            End If
                        End If
                    End While
                    sr.Close()

                    Me.clsParent.setValue(vars, text)

                    retMsg = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "一覧取得", "get_list" 'var,dir
                    Dim vars As String = cmds(1).Replace("(", "").Replace(")", "")

                    ' The filter selects the row whose title is the variable name, with
                    ' apostrophes doubled so the name cannot end the quoted value.
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & vars.Replace("'", "''") & "'"
                    Dim str As String = ""

                    ' Every occurrence of the base directory is removed and backslashes become
                    ' slashes; "C:\d\s\f.txt" under "C:\d" becomes "/s/f.txt". All subdirectories
                    ' are listed first, then all files.
                    For Each fString As String In System.IO.Directory.GetDirectories(cmds(2), "*", System.IO.SearchOption.AllDirectories)
                        str &= fString.Replace(cmds(2), "").Replace("\", "/") & vbCrLf
                    Next
                    For Each fString As String In System.IO.Directory.GetFiles(cmds(2), "*.*", System.IO.SearchOption.AllDirectories)
                        str &= fString.Replace(cmds(2), "").Replace("\", "/") & vbCrLf
                    Next

                    Me.clsParent.setValue(vars, str)

                    retMsg = "○ - 成功 " & cmds(0) & " " & cmds(1)

                Case "ファイル一覧取得", "get_filelist" 'var,dir,pattern
                    Dim vars As String = cmds(1).Replace("(", "").Replace(")", "")

                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & vars.Replace("'", "''") & "'"
                    Dim str As String = ""
                    For Each fString As String In System.IO.Directory.GetFiles(cmds(2), cmds(3),
                                                                           System.IO.SearchOption.TopDirectoryOnly)
                        ' Only the top directory is searched with the pattern in cmds(3), and all
                        ' backslashes are removed; "C:\d\f.txt" under "C:\d" becomes "f.txt".
                        str &= fString.Replace(cmds(2), "").Replace("\", "") & vbCrLf
                    Next

                    Me.clsParent.setValue(vars, str)

                    retMsg = "○ - 成功 " & cmds(0) & " " & cmds(1)

            End Select

        Catch ex As Exception
            ' Errors from the write, read and list commands, such as a missing file or directory,
            ' go to the caller instead of a "×" message.
            Throw ex
        End Try
        Return retMsg
    End Function


#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposing branch does nothing, so a call only sets the flag.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' SuppressFinalize tells the runtime not to call a finalizer for this instance after an
        ' explicit Dispose.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
