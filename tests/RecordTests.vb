Imports System.Drawing

''' <summary>clsRecordForm and frmDialogResultList: the record lists and the plot.</summary>
Public Class RecordTests

    <Fact>
    Public Sub RecordGetShowRecordVariablesAndClear()
        ' (TAB) becomes a tab character, and each record adds a line ending in CRLF. 右上 places the
        ' record form at the top right of the primary working area. 全変数記録 lists variables in
        ' lstResults as "name = value".
        Using h As New Harness(Harness.Program("[rec]", "記録 a (TAB) b", "record c", "get_record_data ($rec)", "showrecordform 右上", "全変数記録",
                                               "[clear]", "record_form_clear", "[second]", "showrecordform モニタ２左下"))
            h.Start(Sub()
                        Dim child = h.menu.frmChild
                        h.RunTitle("rec")
                        Assert.Equal("a" & vbTab & "b" & vbCrLf & "c" & vbCrLf, h.Value("$rec"))
                        Assert.True(child.Visible)
                        ' Top right means X = working width − form width and Y = 0. For example, a
                        ' 1920-wide area and a 400-wide form give (1520, 0).
                        Assert.Equal(New Point(Screen.PrimaryScreen.WorkingArea.Width - child.Width, 0), child.Location)
                        Assert.Contains("$rec = " & h.Value("$rec"), child.lstResults.Items.Cast(Of String))
                        h.RunTitle("clear")
                        ' record_form_clear empties both the results and the messages, so their
                        ' count sum is zero.
                        Assert.Equal(0, child.lstResults.Items.Count + child.lstMessage.Items.Count)
                        ' The second monitor, first asked for on a machine with one screen, is the primary screen.
                        modPublic.scr = Nothing
                        h.RunTitle("second")
                        ' Bottom left means X = 0 and Y = working height − form height.
                        Assert.Equal(New Point(0, Screen.PrimaryScreen.WorkingArea.Height - child.Height), child.Location)
                        child.lstResults.Items.Add("x")
                        child.btnClear.PerformClick()
                        Assert.Equal(0, child.lstResults.Items.Count)
                        ' Closing hides the form without disposing it, so later runs can show it
                        ' again.
                        child.btnClose.PerformClick()
                        Assert.False(child.Visible)
                        Assert.False(child.IsDisposed)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PlotDrawsInEveryMode()
        ' Each title sets its plot mode and axis ranges before plotting. logzero plots a 0, which
        ' has no logarithm.
        Using h As New Harness(Harness.Program("[y]", "set_plot_mode y", "set_y_axis 0 4", "plot 1,2,3",
                                               "[logy]", "set_plot_mode log(y)", "set_y_axis 0 2", "plot 1,10,100",
                                               "[logzero]", "set_plot_mode log(y)", "set_y_axis 0 2", "plot 0,10,100",
                                               "[zoom]", "set_plot_mode x/y", "set_x_axis 0 10", "set_y_axis 10 20", "plot 5/15",
                                               "[xy]", "プロットモード設定 x/y", "横軸セット 0 10", "縦軸セット 0 10", "プロットサイズ設定 2", "プロット 2,5/8,5",
                                               "[xlogy]", "set_plot_mode x/log(y)", "set_x_axis 0 10", "set_y_axis 1 100", "plot 2/10"))
            h.Start(Sub()
                        ' Counts pixels darker than half brightness inside the area, clipped to
                        ' the bitmap. A 1000×1000 rectangle therefore covers the whole plot on any
                        ' smaller image.
                        Dim dark = Function(area As Rectangle) As Integer
                                       Dim bmp = DirectCast(h.menu.frmChild.picPlot.Image, Bitmap)
                                       Dim n As Integer = 0
                                       For x As Integer = Math.Max(0, area.Left) To Math.Min(bmp.Width, area.Right) - 1
                                           For y As Integer = Math.Max(0, area.Top) To Math.Min(bmp.Height, area.Bottom) - 1
                                               If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then n += 1
                                           Next
                                       Next
                                       Return n
                                   End Function
                        Dim all As New Rectangle(0, 0, 1000, 1000)
                        For Each mode In {"y", "logy", "xy", "xlogy"}
                            h.RunTitle(mode)
                            Assert.True(dark(all) > 0, mode)
                        Next
                        ' In x/y mode the values before the slash are x and those after are y,
                        ' giving points (2,8) and (5,5). On 0–10 axes, (2,8) maps to 20% across
                        ' and 20% down, because y grows upward. The 24-pixel box allows for the
                        ' plot size of 2. The 80%/80% spot, (8,2), has no data and must stay
                        ' blank.
                        h.RunTitle("xy")
                        Dim bmp0 = h.menu.frmChild.picPlot.Image
                        Dim p As New Point(CInt(bmp0.Width * 0.2), CInt(bmp0.Height * 0.2))
                        Assert.True(dark(New Rectangle(p.X - 12, p.Y - 12, 24, 24)) > 0)
                        Assert.Equal(0, dark(New Rectangle(CInt(bmp0.Width * 0.8) - 5, CInt(bmp0.Height * 0.8) - 5, 10, 10)))
                        ' A zero has no log10: its segment is left out and the rest, from (1/2, 1/2) to (5/6, 1), is drawn.
                        h.RunTitle("logzero")
                        Dim size = h.menu.frmChild.picPlot.Image.Size
                        ' On a 0–2 log axis, 10 and 100 map to heights 1/2 and 1. The segment from
                        ' (1/2, 1/2) to (5/6, 1) passes through its midpoint (2/3, 3/4), which is
                        ' 1/4 of the height from the top.
                        Assert.True(dark(New Rectangle(size.Width * 2 \ 3 - 5, size.Height \ 4 - 5, 10, 10)) > 0)
                        ' No "×" message means the zero was left out without a failure being
                        ' logged.
                        Assert.DoesNotContain(h.Messages, Function(m) m.StartsWith("×"))
                        ' Zoomed by a right drag upward, the labels show the range on the canvas: from 10 up to
                        ' 10 + 10 / scale, not 20 / scale.
                        h.RunTitle("zoom")
                        ' The private mouse handlers are invoked through reflection with event
                        ' args whose coordinates are zero. So the drag of 140 pixels upward can
                        ' only come from Cursor.Position, which is set before each call.
                        Dim handler = Function(name As String) GetType(frmDialogResultList).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Dim start As New Point(300, 500)
                        Cursor.Position = start
                        handler("picPlot_MouseDown").Invoke(h.menu.frmChild, New Object() {Nothing, New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
                        Threading.Thread.Sleep(50)
                        Cursor.Position = start - New Size(0, 140)
                        handler("picPlot_MouseMove").Invoke(h.menu.frmChild, New Object() {Nothing, New MouseEventArgs(MouseButtons.Right, 0, 0, 0, 0)})
                        ' With a 10–20 range, a top near 15 matches 10 + 10 / scale with a scale
                        ' of 2. The bottom stays at 10.
                        Assert.InRange(CDbl(h.menu.frmChild.txtYtop.Text), 14.9, 15)
                        Assert.Equal("10", h.menu.frmChild.txtYbottom.Text)
                    End Sub)
        End Using
    End Sub

End Class
