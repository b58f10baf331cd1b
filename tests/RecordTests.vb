Imports System.Drawing

''' <summary>clsRecordForm and frmDialogResultList: the record lists and the plot.</summary>
Public Class RecordTests

    <Fact>
    Public Sub RecordGetShowRecordVariablesAndClear()
        Using h As New Harness(Harness.Program("[rec]", "記録 a (TAB) b", "record c", "get_record_data ($rec)", "showrecordform 右上", "全変数記録",
                                               "[clear]", "record_form_clear"))
            h.Start(Sub()
                        Dim child = h.menu.frmChild
                        h.RunTitle("rec")
                        Assert.Equal("a" & vbTab & "b" & vbCrLf & "c" & vbCrLf, h.Value("$rec"))
                        Assert.True(child.Visible)
                        Assert.Equal(New Point(Screen.PrimaryScreen.WorkingArea.Width - child.Width, 0), child.Location)
                        Assert.Contains("$rec = " & h.Value("$rec"), child.lstResults.Items.Cast(Of String))
                        h.RunTitle("clear")
                        Assert.Equal(0, child.lstResults.Items.Count + child.lstMessage.Items.Count)
                        child.lstResults.Items.Add("x")
                        child.btnClear.PerformClick()
                        Assert.Equal(0, child.lstResults.Items.Count)
                        child.btnClose.PerformClick()
                        Assert.False(child.Visible)
                        Assert.False(child.IsDisposed)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub PlotDrawsInEveryMode()
        Using h As New Harness(Harness.Program("[y]", "set_plot_mode y", "set_y_axis 0 4", "plot 1,2,3",
                                               "[logy]", "set_plot_mode log(y)", "set_y_axis 0 2", "plot 1,10,100",
                                               "[xy]", "プロットモード設定 x/y", "横軸セット 0 10", "縦軸セット 0 10", "プロットサイズ設定 2", "プロット 2,5/8,5",
                                               "[xlogy]", "set_plot_mode x/log(y)", "set_x_axis 0 10", "set_y_axis 1 100", "plot 2/10"))
            h.Start(Sub()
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
                        h.RunTitle("xy")
                        Dim bmp0 = h.menu.frmChild.picPlot.Image
                        Dim p As New Point(CInt(bmp0.Width * 0.2), CInt(bmp0.Height * 0.2))
                        Assert.True(dark(New Rectangle(p.X - 12, p.Y - 12, 24, 24)) > 0)
                        Assert.Equal(0, dark(New Rectangle(CInt(bmp0.Width * 0.8) - 5, CInt(bmp0.Height * 0.8) - 5, 10, 10)))
                    End Sub)
        End Using
    End Sub

End Class
