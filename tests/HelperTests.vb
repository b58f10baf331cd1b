Imports System.Diagnostics

''' <summary>The helper classes written for this version: clsCygwin, clsVBA, clsGPIB.</summary>
Public Class HelperTests

    ''' <summary>
    ''' set_path points at /bin so bash can find echo and sleep. execute_and_wait must finish
    ''' writing "waited" before RunTitle returns. 実行 returns at once, and its file appears only
    ''' after its one-second sleep.
    ''' </summary>
    <Fact>
    Public Sub CygwinRunsCommandsThroughBashWaitingOrNot()
        Using h As New Harness("")
            Dim waited = Path.Combine(h.dir, "waited"), later = Path.Combine(h.dir, "later")
            h.WriteCompass(Harness.Program("[t]", "cygwin.set_path /bin", "cygwin.execute_and_wait echo ok > " & waited,
                                           "cygwin.実行 sleep 1; echo ok > " & later, "[bad]", "cygwin.パス設定 " & h.dir))
            h.Start(Sub()
                        Dim sw = Stopwatch.StartNew()
                        h.RunTitle("t")
                        Assert.True(File.Exists(waited))
                        Assert.False(File.Exists(later))
                        ' An elapsed time under 1000 ms shows that the second command did not
                        ' block on its sleep 1.
                        Assert.True(sw.ElapsedMilliseconds < 1000)
                        ' Keeps the message loop running for two seconds, longer than the
                        ' background sleep 1 and echo need.
                        Harness.Pump(2000)
                        Assert.True(File.Exists(later))
                        ' Setting the path to the test directory is expected to be logged as a
                        ' failure in the message list.
                        h.RunTitle("bad")
                        Assert.Contains(h.Messages, Function(m) m.StartsWith("× - 失敗 (cygwin.パス設定"))
                    End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' A macro name used as a command fails when no book is open. The empty book.xlsm and doc.docm
    ''' only have to exist. A successful call is logged with the call echoed as Name(args), e.g.
    ''' MyMacro(1, 2).
    ''' </summary>
    <Fact>
    Public Sub MacrosRunInTheOpenedBookAndFailWithoutOne()
        Using h As New Harness("")
            File.WriteAllText(Path.Combine(h.dir, "book.xlsm"), "")
            File.WriteAllText(Path.Combine(h.dir, "doc.docm"), "")
            h.WriteCompass(Harness.Program("[none]", "MyMacro 1 2", "[missing]", "open_excel " & Path.Combine(h.dir, "missing.xlsm"),
                                           "[excel]", "open_excel " & Path.Combine(h.dir, "book.xlsm"), "MyMacro 1 2",
                                           "[word]", "Word起動 " & Path.Combine(h.dir, "doc.docm"), "WordMacro x"))
            h.Start(Sub()
                        h.RunTitle("none")
                        Assert.Contains("× - 失敗 MyMacro 1 2", h.Messages)
                        ' Opening a missing workbook shows a message box. The timer closes it so
                        ' that RunTitle can return.
                        Harness.WhenShown(AddressOf Harness.IsMessageBox, Sub(box) box.Close())
                        h.RunTitle("missing")
                        Assert.Contains(h.Messages, Function(m) m.StartsWith("× - 失敗 open_excel"))
                        h.RunTitle("excel")
                        Assert.Contains("○ - 成功 MyMacro 1 2 : MyMacro(1, 2)", h.Messages)
                        h.RunTitle("word")
                        Assert.Contains("○ - 成功 WordMacro x : WordMacro(x)", h.Messages)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub GpibWritesAndReadsTheInstrumentsAnswer()
        ' GPIB.write before GPIB.open fails. After opening address 5, a receive with nothing sent
        ' reports no reaction (△). A read after sending *IDN? returns that same text, which is
        ' both logged and stored in $r.
        Using h As New Harness(Harness.Program("[early]", "GPIB.write *IDN?", "[t]", "GPIB.open 5", "GPIB.受信 ($none)", "GPIB.送信 *IDN?", "GPIB.read ($r)", "GPIB.close"))
            h.Start(Sub()
                        h.RunTitle("early")
                        Assert.Contains("× - 失敗 (GPIB.write *IDN?)", h.Messages)
                        h.RunTitle("t")
                        Assert.Contains("△ - 反応なし (GPIB.受信 ($none))", h.Messages)
                        Assert.Contains("○ - 成功 (GPIB.read ($r)) : *IDN?", h.Messages)
                        Assert.Equal("*IDN?", h.Value("$r"))
                    End Sub)
        End Using
    End Sub

End Class
