Imports System.Diagnostics

''' <summary>Expressions, calls and timing: 計算, call_if, 呼び出し, 繰り返し, 待機, 時刻保存.</summary>
Public Class ScriptTests

    <Fact>
    Public Sub CalculationStoresTheValueAndLeavesItOnAnExpressionEvalCannotRead()
        ' $a is 4 from 初期設定, so $x = 4 + 2 × 3 = 10 and $y = (10 − 4)² / 2 = 18. "1 +" cannot be
        ' evaluated, so a failure is logged and $z keeps its 5.
        Using h As New Harness(Harness.Program("[初期設定]", "計算 ($a) 4", "[t]", "計算 ($x) $a + 2 * 3", "計算 ($y) ($x - 4) ^ 2 / 2",
                                               "calculation ($z) 5", "calculation ($z) 1 +", "設定 ($last) 7_"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("10", h.Value("$x"))
                        Assert.Equal("18", h.Value("$y"))
                        Assert.Equal("5", h.Value("$z"))
                        Assert.Contains(h.Messages, Function(m) m.StartsWith("× - 失敗 calculation"))
                        ' The last row has no row to continue on: it runs as it stands.
                        Assert.Equal("7_", h.Value("$last"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CallAndCallIfCallTheTitleThatTheConditionChooses()
        ' $yes and $no start at 0. 1 + 1 = 2 holds, so yes runs and $yes becomes 1. $yes > 1 is
        ' then false, so no runs and $no becomes 1. 2 < 1 is false and has no else title, so
        ' nothing runs. 呼び出し yes brings $yes to 2.
        Using h As New Harness(Harness.Program("[初期設定]", "計算 ($yes) 0", "計算 ($no) 0",
                                               "[t]", "call_if yes , 1 + 1 = 2 , no", "call_if yes , $yes > 1 , no", "call_if yes , 2 < 1", "呼び出し yes",
                                               "[yes]", "計算 ($yes) $yes + 1", "[no]", "計算 ($no) $no + 1"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.Equal("2", h.Value("$yes"))
                        Assert.Equal("1", h.Value("$no"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RepeatCallsTheTitleApartAndStopsAfterTenCallsAtLicenceLevelZero()
        ' count runs three times 100 ms apart, so at least 200 ms pass and $n reaches 3. The
        ' twelve requested runs stop after ten at licence level zero, so $n ends at 3 + 10 = 13.
        Using h As New Harness(Harness.Program("[初期設定]", "計算 ($n) 0", "[three]", "繰り返し count 100 3", "[many]", "repeat count 0 12",
                                               "[count]", "計算 ($n) $n + 1"))
            h.Start(Sub()
                        Dim sw = Stopwatch.StartNew()
                        h.RunTitle("three")
                        Assert.InRange(sw.ElapsedMilliseconds, 200, 2000)
                        Assert.Equal("3", h.Value("$n"))
                        h.RunTitle("many")
                        Assert.Equal("13", h.Value("$n"))
                        Assert.Contains(h.Messages, Function(m) m.Contains("10 回目までで停止しました  (機能制限)"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub WaitWaitsAndTheStopButtonEndsItEarly()
        ' The stop press at 300 ms cuts the 5000 ms wait short. The following 計算 never runs, so
        ' $after stays empty, and the [停止時] title sets $stopped to 1.
        Using h As New Harness(Harness.Program("[short]", "待機 300", "[long]", "wait 5000", "計算 ($after) 1", "[停止時]", "計算 ($stopped) 1"))
            h.Start(Sub()
                        Dim sw = Stopwatch.StartNew()
                        h.RunTitle("short")
                        Assert.InRange(sw.ElapsedMilliseconds, 300, 2000)
                        h.PressStopAfter(300)
                        sw.Restart()
                        h.RunTitle("long")
                        Assert.InRange(sw.ElapsedMilliseconds, 200, 3000)
                        Assert.Equal("", h.Value("$after"))
                        Assert.Equal("1", h.Value("$stopped"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SavetimeStoresMillisecondsThatSubtractToTheTimeBetween()
        ' savetime values are in milliseconds, so after a 250 ms wait their difference falls
        ' between 250 and 1500.
        Using h As New Harness(Harness.Program("[t]", "時刻保存 ($t1)", "待機 250", "savetime ($t2)", "計算 ($d) $t2 - $t1"))
            h.Start(Sub()
                        h.RunTitle("t")
                        Assert.InRange(CInt(h.Value("$d")), 250, 1500)
                    End Sub)
        End Using
    End Sub

End Class
