Imports System.Drawing

''' <summary>clsAPI (pointer, clicks, drag, keys) and clsMouseEvent (pointer and button state, waits).</summary>
Public Class MouseTests

    ''' <summary>
    ''' Returns the screen position of a control's centre as "x y", two values the click commands
    ''' take as arguments. Integer division keeps the point inside the control: for a control 80
    ''' wide and 21 high, the offset is (40, 10).
    ''' </summary>
    Private Shared Function At(ByVal c As Control) As String
        Dim p = c.PointToScreen(New Point(c.Width \ 2, c.Height \ 2))
        Return p.X & " " & p.Y
    End Function

    <Fact>
    Public Sub MoveMouseThenGetMousePositionGivesThePoint()
        ' After move_mouse 100,120 the position reads back exactly. With no button held, the state
        ' reads "-" and its number reads 0.
        Using h As New Harness(Harness.Program("[t]", "マウス移動スピード設定 5", "move_mouse 100,120", "get_mouse_position ($x) ($y)",
                                               "get_mouse_button_state ($state)", "マウスボタン状態取得番号 ($number)"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("100,120,-,0", String.Join(",", h.Value("$x"), h.Value("$y"), h.Value("$state"), h.Value("$number")))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LeftClickTogglesTheCheckBoxAndRightClickReachesTheStatusLabel()
        ' The positions are only known once frmMenu is on screen. So $cx, $cy, $sx and $sy are
        ' filled in from the running form before RunTitle uses them.
        Using h As New Harness(Harness.Program("[t]", "ステータスバーに表示 status", "左クリック $cx $cy", "right_click $sx $sy", "[初期設定]"))
            Dim shown As String = Nothing
            h.Start(Sub()
                        Dim check = At(h.menu.chkTopMost).Split(" "c)
                        ' Adding (10, 5) to the label's top-left gives a point just inside the
                        ' label. The result is converted through StatusStrip1 because the label's
                        ' Bounds are relative to the strip.
                        Dim strip = h.menu.StatusStrip1.PointToScreen(h.menu.statuslabel1.Bounds.Location + New Size(10, 5))
                        h.menu.clsTB.setValue("$cx", check(0))
                        h.menu.clsTB.setValue("$cy", check(1))
                        h.menu.clsTB.setValue("$sx", CStr(strip.X))
                        h.menu.clsTB.setValue("$sy", CStr(strip.Y))
                        ' A right click on the status label is expected to open frmDialogInputText
                        ' holding the status text. Its contents are kept, and the dialog is closed
                        ' so the run can go on.
                        Harness.WhenShown(Function(f) TypeOf f Is frmDialogInputText,
                                          Sub(f)
                                              shown = DirectCast(f, frmDialogInputText).txtContents.Text
                                              f.Close()
                                          End Sub)
                        h.RunTitle("t")
                        ' Lets the queued click reach the check box before its state is read.
                        Harness.Pump(500)
                        Assert.True(h.menu.chkTopMost.Checked)
                    End Sub)
            ' This is checked after Start returns, by which time the dialog timer has fired.
            Assert.Equal("status", shown)
        End Using
    End Sub

    <Fact>
    Public Sub DragHoldsTheButtonFromTheFirstPointToTheSecond()
        Using h As New Harness(Harness.Program("[t]", "ドラッグ $x1 $y1 $x2 $y2"))
            h.Start(Sub()
                        Dim events As New List(Of String)
                        Dim grid = h.menu.grdContents
                        AddHandler grid.MouseDown, Sub(s, e) events.Add("down " & grid.PointToScreen(e.Location).ToString())
                        AddHandler grid.MouseUp, Sub(s, e) events.Add("up " & grid.PointToScreen(e.Location).ToString())
                        ' The drag starts 20 pixels into the grid and ends 100 right and 50 down.
                        ' The grid's down and up locations are converted back to screen
                        ' coordinates so they compare with p.
                        Dim p = grid.PointToScreen(New Point(20, 20))
                        h.menu.clsTB.setValue("$x1", CStr(p.X))
                        h.menu.clsTB.setValue("$y1", CStr(p.Y))
                        h.menu.clsTB.setValue("$x2", CStr(p.X + 100))
                        h.menu.clsTB.setValue("$y2", CStr(p.Y + 50))
                        ' Run as 実行 does, but with the grid left enabled to receive the events.
                        h.menu.clsTB.run("t")
                        Harness.Pump(300)
                        Assert.Equal({"down " & p.ToString(), "up " & (p + New Size(100, 50)).ToString()}, events)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SendkeysAfterClickTypesIntoAnotherProgramsWindow()
        ' The click at 1050,130 lands inside the terminal window placed at +1000+100. "+c" is
        ' expected to type a capital C and {ENTER} a line feed, which cat writes to the file.
        Using h As New Harness(Harness.Program("[t]", "sendkeys_after_click 1050,130 ab+c{ENTER}"))
            Dim typed = Path.Combine(h.dir, "typed")
            Using xterm = Process.Start("xterm", "-geometry 30x4+1000+100 -e sh -c 'cat > " & typed & "'")
                h.Start(Sub()
                            ' Gives the terminal window time to appear before the click.
                            Harness.Pump(1500)
                            h.RunTitle("t")
                            Harness.Pump(500)
                            Assert.Equal("abC" & vbLf, File.ReadAllText(typed))
                        End Sub)
                ' cat reads forever, so the process is killed once the test body is done.
                xterm.Kill()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TheStopButtonEndsTheMouseWaits()
        ' Both commands block until a mouse event. A stop press at 300 ms must end each of them,
        ' so each run takes between 250 ms and 3 s.
        Using h As New Harness(Harness.Program("[t]", "wait_click", "[u]", "マウスイベント待機"))
            h.Start(Sub()
                        For Each title In {"t", "u"}
                            ' The stop timer is set before each RunTitle, because RunTitle does
                            ' not return until the wait ends.
                            h.PressStopAfter(300)
                            Dim sw = Diagnostics.Stopwatch.StartNew()
                            h.RunTitle(title)
                            Assert.InRange(sw.ElapsedMilliseconds, 250, 3000)
                        Next
                    End Sub)
        End Using
    End Sub

End Class
