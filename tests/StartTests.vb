''' <summary>
''' Drives the start-up menu through a Harness built from a compass script: each test passes the
''' script, calls Start with a body that inspects h.menu, and runs titles or clicks menu items
''' inside that body. When a click opens another form, the test registers a WhenShown predicate and
''' action before the click, so the action is in place when the form appears. Values captured by
''' those actions are asserted after Start returns. The scripts use either Japanese or English
''' keywords. The assertions check which mode the menu is in, how many rows it lists, and what
''' variables hold.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ProgramModeListsTitlesRunsInitializeAndRunsATitleInOrder()
        ' The script has two bracketed titles, and the second contains a line starting with an
        ' apostrophe. The list count of 2 shows that titles fill the list, not script lines. $a is
        ' already 4 before any RunTitle, which shows the [初期設定] section runs during Start.
        Using h As New Harness("モード プログラム" & vbCrLf & "[初期設定]" & vbCrLf & "計算 ($a) 4" & vbCrLf & _
                               "[足す]" & vbCrLf & "' comment" & vbCrLf & "計算 ($b) $a + 1" & vbCrLf & "計算 ($c) $b * 10" & vbCrLf)
            h.Start(Sub()
                        Assert.Equal("TBasic", h.menu.target)
                        Assert.Equal(2, h.menu.bndTblMaster.Count)
                        Assert.Equal("4", h.Value("$a"))
                        ' Running 足す gives $b = 4 + 1 = 5 and then $c = 5 * 10 = 50. So the steps
                        ' run in order, each sees the previous result, and the apostrophe line
                        ' between them changes neither value.
                        h.RunTitle("足す")
                        Assert.Equal("5", h.Value("$b"))
                        Assert.Equal("50", h.Value("$c"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub EveryTitleRowIsTallEnoughForTheListToDrawItsTitle()
        Using h As New Harness(Harness.Program("[初期設定]", "[abc]", "[足し算]"))
            h.Start(Sub()
                        Dim grid = h.menu.grdMaster
                        Using shot As New Drawing.Bitmap(grid.Width, grid.Height)
                            grid.DrawToBitmap(shot, New Drawing.Rectangle(Drawing.Point.Empty, grid.Size))
                            For Each r As DataGridViewRow In grid.Rows
                                ' The title is drawn when some pixels at the row's start differ from its background.
                                Dim area = grid.GetRowDisplayRectangle(r.Index, False)
                                ' The sample is taken 5 pixels inside the row's right edge at
                                ' mid-height and is used as the row's background colour.
                                Dim back = shot.GetPixel(area.Right - 5, area.Top + area.Height \ 2)
                                ' Scans a band 100 pixels wide starting 2 pixels from the row's
                                ' left edge, leaving out 2 pixels at the top and bottom. A row too
                                ' short to show its text leaves the band all background, and the
                                ' check fails.
                                Assert.Contains(Enumerable.Range(area.Left + 2, 100), Function(x) Enumerable.Range(area.Top + 2, area.Height - 4).Any(Function(y) shot.GetPixel(x, y) <> back))
                            Next
                        End Using
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub MenuModeListsEntriesAndOpensTheEntrysCompass()
        Using h As New Harness("モード 目次" & vbCrLf & "[First entry] one" & vbCrLf & "[Second entry] two" & vbCrLf)
            ' The entry's second word names a subfolder of the harness directory. Its compass.txt
            ' is an English-keyword program whose initialize section computes 6 * 7 = 42.
            Directory.CreateDirectory(Path.Combine(h.dir, "two"))
            File.WriteAllText(Path.Combine(h.dir, "two", "compass.txt"), "mode program" & vbCrLf & "[initialize]" & vbCrLf & "calculation ($v) 6 * 7" & vbCrLf)
            Dim opened As String = Nothing
            h.Start(Sub()
                        Assert.Equal("menu", h.menu.target)
                        Assert.Equal(2, h.menu.bndTblMaster.Count)
                        ' The predicate matches any frmMenu other than the harness's own, which is
                        ' the form opened for the entry. The action closes that form after reading
                        ' it so the test can finish.
                        Harness.WhenShown(Function(f) TypeOf f Is frmMenu AndAlso f IsNot h.menu,
                                          Sub(f)
                                              Dim m = DirectCast(f, frmMenu)
                                              opened = m.frmParent.compassTitle & ":" & CStr(m.dstCompass.tblMaster.Select("title = '$v'")(0)("detail"))
                                              m.Close()
                                          End Sub)
                        h.RunTitle("Second entry")
                    End Sub)
            ' The expected Second entry:42 shows the title comes from the list row rather than the
            ' folder name two, and that the opened compass ran its initialize section.
            Assert.Equal("Second entry:42", opened)
        End Using
    End Sub

    <Fact>
    Public Sub ReloadReadsTheEditedFileAndAppliesTheSettings()
        Using h As New Harness("モード プログラム" & vbCrLf & "[初期設定]" & vbCrLf & "計算 ($a) 1" & vbCrLf)
            Dim seen As String = Nothing
            h.Start(Sub()
                        ' The file is rewritten while the menu is showing, so only the reload can
                        ' bring in $a = 2 and the new window settings.
                        h.WriteCompass("モード プログラム" & vbCrLf & "表示位置 左上" & vbCrLf & "サイズ設定 400 300" & vbCrLf & _
                                       "常に手前に表示 ○" & vbCrLf & "記録フォーム表示 右上" & vbCrLf & "[初期設定]" & vbCrLf & "計算 ($a) 2" & vbCrLf)
                        Harness.WhenShown(Function(f) TypeOf f Is frmMenu AndAlso f IsNot h.menu,
                                          Sub(f)
                                              Dim m = DirectCast(f, frmMenu)
                                              seen = String.Join(",", CStr(m.dstCompass.tblMaster.Select("title = '$a'")(0)("detail")), m.Location.X, m.Location.Y,
                                                                 m.Width, m.Height, m.TopMost, m.frmChild.Visible)
                                              m.Close()
                                          End Sub)
                        h.menu.btnReload.PerformClick()
                    End Sub)
            Dim area = Screen.PrimaryScreen.Bounds
            ' 左上 places the reloaded form at the primary screen's top-left corner, 400 300 sets
            ' its width and height, ○ sets TopMost, and 記録フォーム表示 leaves the child form visible.
            Assert.Equal(String.Join(",", 2, area.X, area.Y, 400, 300, True, True), seen)
        End Using
    End Sub

    <Fact>
    Public Sub EditAndOpenFolderHandTheFileAndItsFolderToTheDesktopsOpener()
        Using h As New Harness(Harness.Program("[t]"))
            Dim opener = Path.Combine(h.dir, "bin", "xdg-open"), opened = Path.Combine(h.dir, "opened")
            Directory.CreateDirectory(Path.GetDirectoryName(opener))
            ' The script named xdg-open appends each first argument it gets as one line of the
            ' opened file, so the test can read back every path the menu handed over.
            File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
            Process.Start("chmod", "+x " & opener).WaitForExit()
            Dim searchPath = Environment.GetEnvironmentVariable("PATH")
            ' The script's folder goes first on PATH so it is found before any other xdg-open. The
            ' Finally restores PATH even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", Directory.GetParent(opener).FullName & ":" & searchPath)
            Try
                h.Start(Sub()
                            h.menu.btnEdit.PerformClick()
                            h.menu.menuitem5.PerformClick()
                            Harness.Pump(500)
                            ' The two paths can arrive in either order, so they are sorted by
                            ' length: the folder is shorter than the folder plus compass.txt. The
                            ' menu must still be visible after both clicks.
                            Assert.Equal({h.dir, Path.Combine(h.dir, "compass.txt")}, File.ReadAllLines(opened).OrderBy(Function(line) line.Length))
                            Assert.True(h.menu.Visible)
                        End Sub)
            Finally
                Environment.SetEnvironmentVariable("PATH", searchPath)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AWrongLicenceKeyIsRefusedAndChangesNothing()
        Using h As New Harness("モード プログラム" & vbCrLf & "[初期設定]" & vbCrLf)
            Dim answer As String = Nothing
            h.Start(Sub()
                        Harness.WhenShown(Function(f) TypeOf f Is frmDialogInputText,
                                          Sub(f)
                                              ' The message-box handler is registered before OK is
                                              ' clicked, so the refusal message is caught and
                                              ' closed.
                                              DirectCast(f, frmDialogInputText).txtContents.Text = "091234-ABCDEFGH"
                                              Harness.WhenShown(AddressOf Harness.IsMessageBox, Sub(box)
                                                                                                    answer = Harness.MessageText(box)
                                                                                                    box.Close()
                                                                                                End Sub)
                                              DirectCast(f, frmDialogInputText).btnOK.PerformClick()
                                          End Sub)
                        h.menu.menuitem3.PerformClick()
                        ' A refused key must leave licenceLevel at 0 and the licence_key row in
                        ' tblSetting empty.
                        Assert.Equal(0, h.compass.licenceLevel)
                        h.compass.cn.Open()
                        Assert.Equal("", queryCommand("SELECT content FROM tblSetting WHERE title = 'licence_key'", h.compass.cn))
                        h.compass.cn.Close()
                    End Sub)
            ' The message says the entered licence key is invalid.
            Assert.Equal("入力されたライセンスキーは無効です。", answer)
        End Using
    End Sub

End Class
