''' <summary>clsFILEandIO: the file commands, in compassDir.</summary>
Public Class FileTests

    ''' <summary>
    ''' The assertions show that the English and Japanese command names behave alike here: the
    ''' second write adds to a.txt, so $all reads "hello" then "world", each followed by a newline.
    ''' </summary>
    <Fact>
    Public Sub FileCommandsWriteReadCopyMoveDeleteAndList()
        Dim nl As String = Environment.NewLine
        Using h As New Harness("")
            Dim d As String = h.dir & "/"
            ' Write and read take bare names, while copy, move and delete get paths under d. Bare
            ' names must land in the test directory, because a.txt is copied from there and p.txt
            ' is listed there. read_from_part_of_file keeps only the text between its two marker
            ' lines, so START, inner, END gives "inner" with no newline.
            h.WriteCompass(Harness.Program("[t]", "write_to_file hello a.txt", "ファイル追加書き出し world a.txt", "read_from_file ($all) a.txt",
                                           "file.copy " & d & "a.txt " & d & "b.txt", "file.move " & d & "b.txt " & d & "c.txt", "file.消去 " & d & "a.txt",
                                           "ファイル書き出し x p.txt", "write_append_to_file START p.txt", "write_append_to_file inner p.txt",
                                           "write_append_to_file END p.txt", "read_from_part_of_file ($part) p.txt START END",
                                           "write_append_to_file FROM p.txt", "write_append_to_file TO p.txt", "write_append_to_file after p.txt",
                                           "read_from_part_of_file ($none) p.txt FROM TO",
                                           "get_filelist ($files) " & d & " *.txt", "一覧取得 ($list) " & d))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("hello" & nl & "world" & nl, h.Value("$all"))
                        Assert.False(File.Exists(d & "a.txt"))
                        Assert.False(File.Exists(d & "b.txt"))
                        Assert.Equal("hello" & nl & "world" & nl, File.ReadAllText(d & "c.txt"))
                        Assert.Equal("inner", h.Value("$part"))
                        ' FROM and TO are written on neighbouring lines, so nothing lies between
                        ' them and $none is stored as empty.
                        Assert.Equal("", h.Value("$none"))
                        ' The listing order is not asserted, so the entries are split on CRLF and
                        ' sorted before comparing. compass.txt appears because the harness writes
                        ' it into the same directory. a.txt and b.txt are absent because of the
                        ' delete and the move.
                        Assert.Equal({"c.txt", "compass.txt", "p.txt"}, h.Value("$files").Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(s) s))
                        Assert.Equal({"c.txt", "compass.txt", "p.txt"}, h.Value("$list").Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(s) s))
                    End Sub)
        End Using
    End Sub

End Class
