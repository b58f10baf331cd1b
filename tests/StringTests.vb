''' <summary>clsString: input and the string commands.</summary>
Public Class StringTests

    <Fact>
    Public Sub StringCommandsStoreTheirResults()
        ' Each pair sets a variable and then applies one command to it in place. As the expected
        ' values show, (LF), (CRLF) and (TAB) in the script become those characters.
        Using h As New Harness(Harness.Program("[t]",
            "Set ($j) ""a b"" c", "結合 ($k) x (TAB) y",
            "設定 ($r) hello-world", "置換 ($r) - +",
            "設定 ($e) ab(LF)cd(LF)ae", "抽出 ($e) a (LF)",
            "設定 ($up) b(LF)a(LF)c(LF)a", "sort_up ($up) (LF)",
            "設定 ($down) b(LF)a(LF)c", "並べ替え降順 ($down) (LF)",
            "設定 ($line) x(LF)y(LF)z", "行取得 ($line) (LF) 2",
            "分割 ($part) p,q,r , 1",
            "設定 ($dup) a1(LF)a2(LF)b1", "detele_overlap_line ($dup) (LF) 1",
            "設定 ($crlf) a(CRLF)a(CRLF)b", "重複行の削除 ($crlf) (CRLF) 1", "行取得 ($none) (LF) 9",
            "connect ($c) 1,2 , x,y ,"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("a bc", h.Value("$j"))
                        Assert.Equal("x" & vbTab & "y", h.Value("$k"))
                        Assert.Equal("hello+world", h.Value("$r"))
                        Assert.Equal("ab" & vbLf & "ae", h.Value("$e"))
                        ' Both sort commands keep duplicate lines and end every line with CRLF,
                        ' even though the input was split on LF.
                        Assert.Equal("a" & vbCrLf & "a" & vbCrLf & "b" & vbCrLf & "c" & vbCrLf, h.Value("$up"))
                        Assert.Equal("c" & vbCrLf & "b" & vbCrLf & "a" & vbCrLf, h.Value("$down"))
                        Assert.Equal("y", h.Value("$line"))
                        Assert.Equal("q", h.Value("$part"))
                        ' With the trailing 1, a2 is dropped because its first character matches
                        ' that of a1, while b1 stays. The CRLF-split text a, a, b likewise keeps a
                        ' and b.
                        Assert.Equal("a1" & vbCrLf & "b1" & vbCrLf, h.Value("$dup"))
                        Assert.Equal("a" & vbCrLf & "b" & vbCrLf, h.Value("$crlf"))
                        Assert.Contains(h.Messages, Function(m) m.StartsWith("× - 失敗 "))
                        ' Items of 1,2 and x,y are paired by position and joined with a space,
                        ' giving one CRLF-ended line per pair.
                        Assert.Equal("1 x" & vbCrLf & "2 y" & vbCrLf, h.Value("$c"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub InputStoresWhatIsTypedAndAnEmptyAnswerStops()
        Using h As New Harness(Harness.Program("[t]", "input_text ($memo)", "入力 ($name)", "入力 ($name)", "計算 ($after) 1"))
            h.Start(Sub()
                        ' The plain input box is matched by its exact type Form, which keeps it
                        ' apart from frmDialogInputText.
                        Dim isInputBox As Func(Of Form, Boolean) = Function(g) g.GetType() Is GetType(Form)
                        Harness.WhenShown(Function(f) TypeOf f Is frmDialogInputText,
                                          Sub(f)
                                              Harness.WhenShown(isInputBox, Sub(g)
                                                                                ' Each handler registers the next one before
                                                                                ' answering, so the first 入力 gets Taro and the
                                                                                ' second gets an empty answer. $after then stays
                                                                                ' empty, showing the title stopped there.
                                                                                Harness.WhenShown(isInputBox, Sub(k) Harness.Answer(k, ""))
                                                                                Harness.Answer(g, "Taro")
                                                                            End Sub)
                                              Harness.Answer(f, "line1" & vbCrLf & "line2")
                                          End Sub)
                        h.RunTitle("t")
                        Assert.Equal("line1" & vbCrLf & "line2", h.Value("$memo"))
                        Assert.Equal("Taro", h.Value("$name"))
                        Assert.Equal("", h.Value("$after"))
                    End Sub)
        End Using
    End Sub

End Class
