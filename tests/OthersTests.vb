''' <summary>clsOthers and clsImage: time, random, clipboard, the screen region, download.</summary>
Public Class OthersTests

    ''' <summary>
    ''' gettime must give eight digits, an underscore and six digits. The random value must lie
    ''' between 0 and 0.999. Text saved to the clipboard must read back unchanged.
    ''' </summary>
    <Fact>
    Public Sub TimeRandomAndClipboardTextAndAnEmptyClipboardStops()
        Using h As New Harness(Harness.Program("[t]", "gettime ($g)", "ランダム値取得 ($r)", "save_to_clipboard copied", "クリップボードから取得 ($c)",
                                               "[empty]", "get_from_clipboard ($e)", "計算 ($after) 1"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Matches("^\d{8}_\d{6}$", h.Value("$g"))
                        Assert.InRange(CDbl(h.Value("$r")), 0.0, 0.999)
                        Assert.Equal("copied", h.Value("$c"))
                        ' With the clipboard cleared, get_from_clipboard is expected to stop the
                        ' title. The following 計算 never runs, so $after reads as empty.
                        Clipboard.Clear()
                        h.RunTitle("empty")
                        Assert.Equal("", h.Value("$after"))
                    End Sub)
        End Using
    End Sub

    ' Mono's clipboard takes an image but gives none back, so save_image_from_clipboard has no test here.
    <Fact>
    Public Sub ScreenRegionGoesToTheClipboard()
        ' Only checks that some image reaches the clipboard after capturing the region given by 20
        ' 10 0 0.
        Using h As New Harness(Harness.Program("[t]", "デスクトップの一部をクリップボードに保存 20 10 0 0"))
            h.Start(Sub()
                        Clipboard.Clear()
                        Assert.False(Clipboard.ContainsImage())
                        h.RunTitle("t")
                        Assert.True(Clipboard.ContainsImage())
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadSavesTheFileThatTheServerSends()
        ' The server replies with the request path, so the saved file shows which URL was fetched.
        ' The prefix ends in "/", so "file.txt" is appended directly.
        Dim listener = Harness.ServeOnce(Function(path) "served " & path)
        Using h As New Harness("")
            h.WriteCompass(Harness.Program("[t]", "download " & listener.Prefixes.First() & "file.txt " & Path.Combine(h.dir, "dl.txt")))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("served /file.txt", File.ReadAllText(Path.Combine(h.dir, "dl.txt")))
                    End Sub)
        End Using
        ' The listener was created outside the harness, so it is stopped separately after the
        ' harness is disposed.
        listener.Stop()
    End Sub

End Class
