''' <summary>The commands that clsTBasic runs itself.</summary>
Public Class CommandTests

    <Fact>
    Public Sub ExecuteStartsAProgramAndTheWaitingFormsLogOrStoreItsOutput()
        Using h As New Harness("")
            Dim script = Path.Combine(h.dir, "mk.sh")
            ' The script creates the file named by its first argument, so whether each non-waiting
            ' command started its program is shown by that file existing.
            File.WriteAllText(script, "touch ""$1""" & vbLf)
            h.WriteCompass(Harness.Program("[t]", "実行 /bin/sh " & script & " " & h.dir & "/started", "最小化で実行 /bin/sh " & script & " " & h.dir & "/minimized",
                                           "実行待機 /bin/echo waited", "実行待機して結果を取得 ($out) /bin/echo got it"))
            h.Start(Sub()
                        h.RunTitle("t")
                        ' The echo output for 実行待機 is expected in Messages with its trailing line
                        ' feed, and the output for 実行待機して結果を取得 is kept whole in $out.
                        Assert.Contains("waited" & vbLf, h.Messages)
                        Assert.Equal("got it" & vbLf, h.Value("$out"))
                        ' The files are checked only after pumping for 500 ms, to give the shells
                        ' started by 実行 and 最小化で実行 time to create them.
                        Harness.Pump(500)
                        Assert.True(File.Exists(Path.Combine(h.dir, "started")))
                        Assert.True(File.Exists(Path.Combine(h.dir, "minimized")))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub WaitingForAProgramWithMoreOutputThanAPipeHoldsEnds()
        ' seq 30000 writes 168,894 bytes, well beyond the 64 KiB a Linux pipe holds by default, so
        ' the run returns only if the output is read while the program is waited for.
        Using h As New Harness(Harness.Program("[t]", "実行待機して結果を取得 ($big) /usr/bin/seq 30000"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.EndsWith(vbLf & "30000" & vbLf, h.Value("$big"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsTheTitleAndCloseClosesTheMenu()
        Using h As New Harness(Harness.Program("[t]", "計算 ($a) 1", "停止", "計算 ($a) 2", "[c]", "閉じる"))
            h.Start(Sub()
                        h.RunTitle("t")
                        ' $a staying 1 shows that 停止 ended the title before the second 計算.
                        Assert.Equal("1", h.Value("$a"))
                        h.RunTitle("c")
                        Harness.Pump(200)
                        Assert.False(h.menu.Visible)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ReloadCommandOpensTheFileAgain()
        Using h As New Harness(Harness.Program("[t]", "前面へ", "再読み込み"))
            Dim reopened As Boolean = False
            h.Start(Sub()
                        ' Any frmMenu other than the harness's own counts as the reopened file;
                        ' closing it lets the test finish.
                        Harness.WhenShown(Function(f) TypeOf f Is frmMenu AndAlso f IsNot h.menu,
                                          Sub(f)
                                              reopened = True
                                              f.Close()
                                          End Sub)
                        h.RunTitle("t")
                    End Sub)
            Assert.True(reopened)
        End Using
    End Sub

    <Fact>
    Public Sub MessageShowsTheTextAndStatusbarShowsTheParameters()
        Using h As New Harness(Harness.Program("[t]", "計算 ($n) 3", "メッセージ ""n is"" $n", "ステータスバーに表示 ""a b"" $n (TAB)c"))
            Dim shown As String = Nothing
            h.Start(Sub()
                        Harness.WhenShown(Function(f) TypeOf f Is frmDialogInputText,
                                          Sub(f)
                                              shown = DirectCast(f, frmDialogInputText).txtContents.Text
                                              f.Close()
                                          End Sub)
                        h.RunTitle("t")
                        ' The status bar joins the parameters with no separator and turns (TAB)
                        ' into a tab character, while the message joins them with a space.
                        Assert.Equal("a b3" & vbTab & "c", h.menu.statuslabel1.Text)
                    End Sub)
            ' shown is set in the handler, so it is checked only after Start returns.
            Assert.Equal("n is 3", shown)
        End Using
    End Sub

    <Fact>
    Public Sub BreakGoesOnWithResumeAndStopsTheRestWithStop()
        Using h As New Harness(Harness.Program("[t]", "一時停止", "計算 ($a) 1", "break", "計算 ($a) 2", "[停止時]", "計算 ($stopped) 1"))
            h.Start(Sub()
                        Harness.WhenShown(Function(f) TypeOf f Is frmDialogStop,
                                          Sub(f)
                                              ' This second handler is registered inside the
                                              ' first, so it answers the next frmDialogStop (the
                                              ' one raised by break) rather than the one already
                                              ' open.
                                              Harness.WhenShown(Function(g) TypeOf g Is frmDialogStop, Sub(g) DirectCast(g, frmDialogStop).btnCancel.PerformClick())
                                              DirectCast(f, frmDialogStop).btnOK.PerformClick()
                                          End Sub)
                        h.RunTitle("t")
                        Assert.Equal("1", h.Value("$a"))
                        ' Cancelling at break stops the rest of [t], leaving $a at 1, and runs the
                        ' [停止時] title.
                        Assert.Equal("1", h.Value("$stopped"))
                    End Sub)
        End Using
    End Sub

End Class
