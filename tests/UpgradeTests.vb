''' <summary>frmDialogUpgrade (最新版に更新する): the new exe replaces the old one, which is kept.</summary>
Public Class UpgradeTests

    ''' <summary>Answers the confirmation with OK and the restart question with No.</summary>
    Private Shared Sub AnswerOkThenNo()
        Harness.WhenShown(AddressOf Harness.IsMessageBox,
                          Sub(confirm)
                              ' The restart handler is registered inside the confirmation handler,
                              ' so it matches the second message box rather than the first one.
                              Harness.WhenShown(AddressOf Harness.IsMessageBox, Sub(restart) restart.DialogResult = DialogResult.No)
                              confirm.DialogResult = DialogResult.OK
                          End Sub)
    End Sub

    <Fact>
    Public Sub UpdateFromAFileAndFromAnHttpUrlKeepsTheOldExe()
        ' The lambda ignores the requested path, so any URL under the listener's prefix returns
        ' from http.
        Dim listener = Harness.ServeOnce(Function(path) "from http")
        Using h As New Harness(Harness.Program("[t]"))
            Dim exe = Path.Combine(h.dir, "ActiveCompass.exe"), prev = Path.Combine(h.dir, "ActiveCompass_prev.exe")
            File.WriteAllText(exe, "old")
            File.WriteAllText(Path.Combine(h.dir, "new.exe"), "from file")
            h.Start(Sub()
                        Harness.WhenShown(Function(f) TypeOf f Is frmDialogUpgrade,
                                          Sub(f)
                                              Dim upgrade = DirectCast(f, frmDialogUpgrade)
                                              AnswerOkThenNo()
                                              upgrade.txtLocal.Text = Path.Combine(h.dir, "new.exe")
                                              upgrade.btnLocal.PerformClick()
                                              ' After the file update, the exe holds the new
                                              ' file's content and ActiveCompass_prev.exe holds
                                              ' the old content.
                                              Assert.Equal("from file|old", File.ReadAllText(exe) & "|" & File.ReadAllText(prev))
                                              AnswerOkThenNo()
                                              upgrade.txtHTTP.Text = listener.Prefixes.First() & "app.exe"
                                              upgrade.btnHTTP.PerformClick()
                                              upgrade.Close()
                                          End Sub)
                        h.menu.menuitem7.PerformClick()
                    End Sub)
            ' After the HTTP update, prev holds the file-update content, so each update moves the
            ' current exe to prev before writing the new one.
            Assert.Equal("from http|from file", File.ReadAllText(exe) & "|" & File.ReadAllText(prev))
        End Using
        ' The listener is stopped only after the Using block, once the dialog has finished its
        ' HTTP download.
        listener.Stop()
    End Sub

End Class
