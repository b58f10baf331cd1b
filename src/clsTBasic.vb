' Interprets a small script language whose statements are rows of the binding source bndTblMaster2
' on the owning form. run filters the code rows of one title and joins continuation rows. It
' splits each statement into a keyword and parameters, replaces $-prefixed variable names with
' values read from the variable rows of bndTblMaster3, and dispatches on the keyword. Calculation,
' conditional call, waits, process starts, subroutine calls and repeats are handled here; most
' other keywords go to helper objects held in fields, with clsVBA1 receiving anything unmatched.
' Subroutine calls recurse into run and use two parallel stacks to restore the caller's filter and
' row, while stopFlag is the shared signal that ends rows and wait loops early.
Imports System.IO
Imports System
Imports System.Diagnostics
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Owns one instance of each command helper and the script engine for one form. It must be disposed
''' so that the 1 ms timer resolution raised in the constructor is lowered again.
''' </summary>
Public Class clsTBasic
    Implements IDisposable

    ''' <summary>
    ''' The form whose binding sources and bound text boxes hold both the script rows and the
    ''' variables. run reads the current statement through txtDetail2 and the current variable value
    ''' through txtDetail3, so every lookup depends on where these binding sources point.
    ''' </summary>
    Public frmParent As frmMenu
    ''' <summary>
    ''' Receives every keyword that no Case matches. It also receives the RS232C and GPIB keywords
    ''' when the matching flag below is True.
    ''' </summary>
    Public clsVBA1 As New clsVBA(Me)
    Private clsRS232C1 As New clsRS232C(Me)
    Private clsRS232C2 As New clsRS232Cv2(Me)
    ''' <summary>
    ''' The seven lettered Serial helpers are separate instances, so each keyword prefix from
    ''' SerialA to SerialG is dispatched to its own object, distinct from clsRS232C2, which serves
    ''' the plain Serial prefix.
    ''' </summary>
    Private clsRS232C2_A As New clsRS232Cv2(Me)
    Private clsRS232C2_B As New clsRS232Cv2(Me)
    Private clsRS232C2_C As New clsRS232Cv2(Me)
    Private clsRS232C2_D As New clsRS232Cv2(Me)
    Private clsRS232C2_E As New clsRS232Cv2(Me)
    Private clsRS232C2_F As New clsRS232Cv2(Me)
    Private clsRS232C2_G As New clsRS232Cv2(Me)
    Private clsGPIB As New clsGPIB(Me)
    Private clsAPI1 As New clsAPI(Me)
    Private clsFILEandIO1 As New clsFILEandIO(Me)
    Private clsCygwin1 As New clsCygwin(Me)
    Private clsTCPIP1 As New clsTCPIP(Me)
    Private clsString1 As New clsString(Me)
    Private clsMouseEvent1 As New clsMouseEvent(Me)
    Private clsRecordForm1 As New clsRecordForm(Me)
    Private clsOthers1 As New clsOthers(Me)
    ''' <summary>
    ''' When True, the RS232C keywords are passed to clsVBA1.run with the raw parameter text instead
    ''' of to clsRS232C1.
    ''' </summary>
    Public RS232CvbaFlag As Boolean = False
    ''' <summary>
    ''' Same switch for the GPIB keywords: True sends them to clsVBA1.run instead of clsGPIB.
    ''' </summary>
    Public GPIBvbaFlag As Boolean = False

    ''' <summary>
    ''' Parallel stacks kept by callSub. Each call pushes one entry onto both and pops both after
    ''' the subroutine returns, so the last entries always belong to the innermost active call.
    ''' </summary>
    Private arrayTitle As New ArrayList 'サブルーチン呼出元のtitle
    Private arrayPosition As New ArrayList 'サブルーチン呼出元のPosition

    ''' <summary>
    ''' Once True, run skips executing every remaining row (it still steps through them), and the
    ''' wait and repeat loops exit. Break-cancel and the Stop keyword set it, and nothing in this
    ''' class sets it back to False.
    ''' </summary>
    Public stopFlag As Boolean = False

    Public prevEventTime As Long
    Public scriptControlType As System.Type
    ''' <summary>
    ''' Late-bound COM object. Every call to it goes through InvokeMember on scriptControlType
    ''' rather than through a typed interface.
    ''' </summary>
    Public scriptControl As Object
    ''' <summary>
    ''' Holds the last process started by the execute keywords. The waiting variants assign it
    ''' inside Using, so after them it refers to a disposed process.
    ''' </summary>
    Private prev_process As System.Diagnostics.Process

    ''' <summary>
    ''' Returns milliseconds as a UInteger. The wait loops store it in Long and subtract two
    ''' readings to get elapsed time.
    ''' </summary>
    Private Declare Function timeGetTime Lib "winmm.dll" () As UInteger
    Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
    Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer

    ''' <summary>
    ''' Order matters here: the script control and its language must be ready, and the timer
    ''' resolution raised, before the startup rows run, because those rows may contain calculations
    ''' or waits.
    ''' </summary>
    Public Sub New(ByVal frmParent As frmMenu)

        Me.frmParent = frmParent
        '計算式を評価するためのスクリプトコントロールの準備
        ' If no class answers the ProgID, CreateObject throws, so construction fails.
        scriptControl = CreateObject("MSScriptControl.ScriptControl")
        scriptControlType = scriptControl.GetType()
        ' Setting the language to VBScript makes later Eval calls parse expressions with VBScript
        ' rules. For example, "5=3" evaluates to False rather than being an assignment.
        scriptControlType.InvokeMember("Language", BindingFlags.SetProperty, Nothing, scriptControl, New Object() {"vbscript"})

        'マルチスレッドタイマーの計測分解能の変更
        timeBeginPeriod(1)   '//  分解能を１ｍｓにする

        '"initialize"の処理を実行 
        If Me.frmParent.language = "jpn" Then
            ' The startup script is the set of code rows titled 初期設定 for the Japanese UI, and
            ' initialize otherwise. If no rows have that title, the filter leaves zero rows and
            ' run does nothing.
            run("初期設定")
        Else
            run("initialize")
        End If

    End Sub

    ''' <summary>
    ''' Executes every non-empty code row of one title in order, and is re-entered for subroutines.
    ''' For each row it builds strHairetu (keyword at index 0, parameters after it) and strCode (the
    ''' rebuilt statement with variables substituted), then chooses a handler by keyword. The
    ''' handler's result text is appended to frmChild.lstMessage.
    ''' </summary>
    Public Sub run(ByVal title As String)
        '処理開始　

        Dim strHairetu() As String      '分割用配列
        Dim strCode As String           '文字列の処理
        Dim strResult As String         '実行結果
        Dim strCode_para As String      '文字列の処理（パラメータ値など）
        Dim i As Integer                '作業用
        Dim j As Integer                '作業用
        ' Holds the keyword plus target so they can be stripped before spacing and substitution,
        ' then put back unchanged.
        Dim calcString As String = ""   '計算のみの文字列(先頭に「計算」をつけている)

        ' Only code rows of this title with non-empty detail are run, in masterID order. The first
        ' row is made current before filtering: Mono keeps a position past the end of fewer rows.
        Me.frmParent.bndTblMaster2.MoveFirst()
        Me.frmParent.bndTblMaster2.Filter = "bunrui = 'code' AND title = '" & title & "' AND detail <> ''"
        ' The filter and sort together fix the execution order. Sorting by masterID means rows run
        ' in stored ID order, not display order.
        Me.frmParent.bndTblMaster2.Sort = "masterID"
        Me.frmParent.bndTblMaster2.MoveFirst()
        ' The count is taken once. Nested calls refilter the same binding source, but callSub and
        ' the repeat case restore the caller's filter and position before control returns here, so
        ' this count and the row pointer stay valid.
        Dim iMAX = Me.frmParent.bndTblMaster2.Count
        For i = 1 To iMAX

            '実行される内容を取得
            strResult = ""
            strCode_para = ""
            ' A stopped run still reaches MoveNext below for each row, so the loop ends quickly
            ' without executing anything.
            If stopFlag = False Then
                ' The statement is read from the bound text box, which always shows the current
                ' row of bndTblMaster2. This is why every position change must come before reading
                ' it.
                strCode = Me.frmParent.txtDetail2.Text

                ' A row ending in "_" continues on the next row. The "_" is dropped, the next
                ' row's text is appended with no space, and i is advanced so the loop still counts
                ' every row consumed. The last row has no next row, so its "_" stays.
                While Mid(strCode, strCode.Length, 1) = "_" And i < iMAX
                    i += 1
                    Me.frmParent.bndTblMaster2.MoveNext()
                    strCode = Mid(strCode, 1, strCode.Length - 1) + Me.frmParent.txtDetail2.Text
                End While

                'パラメータ間のタブコードをスペースに変更する
                strHairetu = strCode.Split(vbTab)
                strCode = ""
                For j = 0 To strHairetu.Length - 1
                    If j Mod 2 = 0 Then
                        ' CR is used as a placeholder for the separator. Any CR already in the
                        ' text also becomes a separator at the step below.
                        strHairetu(j) = strHairetu(j).Replace(" ", vbCr)
                    Else
                        strHairetu(j) = strHairetu(j).Replace("$", vbLf + vbLf + vbLf + vbLf)
                    End If
                    strHairetu(j) = strHairetu(j).Replace(vbTab, "")
                    ' The placeholder becomes the real tab separator only after stray tabs are
                    ' removed, so the only tabs left are the intended ones.
                    strHairetu(j) = strHairetu(j).Replace(vbCr, vbTab)
                    strCode += strHairetu(j)
                Next

                ' A trailing space or a closing quote tab leaves one tab at the end, which would
                ' otherwise split into an empty last parameter. Only one trailing tab is removed.
                If Mid(strCode, strCode.Length, 1) = vbTab Then
                    strCode = Mid(strCode, 1, strCode.Length - 1)
                End If

                '戻り値を呼び出すためのテキスト(タグからパラメータ値を取得)
                strCode_para = Me.frmParent.txtExternal2.Text

                '分割する
                strHairetu = strCode.Split(vbTab)

                '分割した文字列の先頭の要素を書く（処理を書き込む）
                If strHairetu(0) = "計算" Or strHairetu(0) = "calculation" Or strHairetu(0) = "■条件付き呼び出し" Or strHairetu(0) = "call_if" Then
                    '計算の場合は、空白が複数含まれている場合を考慮し、文字のみを抽出する
                    strCode = strCode.Replace(vbTab, " ") '既存のタブコードもスペースとする
                    ' The keyword and the target are set aside, so a target such as "($x)" gets no spaces.
                    calcString = strHairetu(0) + " " + strHairetu(1)
                    ' Tabs have already become spaces, so character positions match calcString.
                    ' Example: "calculation ($y) $x*2" with calcString "calculation ($y)" (16
                    ' characters) leaves " $x*2".
                    strCode = Mid(strCode, calcString.Length + 1)
                    ' A space is put before each operator and "$" so every variable name ends at a
                    ' space. Continuing the example, " $x*2" becomes "  $x *2" and then, after
                    ' collapsing, " $x *2".
                    Dim strCharacter() As String = "$ + - / * ( ) ^".Split(" ")
                    For j = 0 To strCharacter.Length - 1
                        strCode = strCode.Replace(strCharacter(j), " " + strCharacter(j))
                    Next
                    ' Each pass halves every run of spaces (rounded up), so after ten passes any
                    ' run of up to 1024 spaces is a single space.
                    For j = 1 To 10
                        strCode = strCode.Replace("  ", " ")
                    Next
                    strCode = calcString + strCode
                    ' Splitting the re-joined text keeps the keyword and target at indices 0 and
                    ' 1, so the variable loop below starts at index 2.
                    strHairetu = strCode.Split(" ")
                    strCode = Trim(strCode.Replace(calcString, ""))
                    ' The text from txtExternal2 gets the same treatment: keyword and target are
                    ' removed here and put back after substitution.
                    strCode_para = Trim(strCode_para.Replace(calcString, ""))

                    ' The trailing space lets every token be matched as name plus space, including
                    ' the last one.
                    strCode += " "
                    For j = 2 To strHairetu.Length - 1
                        If Mid(strHairetu(j), 1, 1) = "$" Then
                            ' The filter leaves the variable row with exactly this title, and
                            ' txtDetail3 then shows its value.
                            Me.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & strHairetu(j) & "'"
                            ' Matching the name with its following space keeps "$x" from replacing
                            ' the start of a longer name such as "$xy". In the example, with $x =
                            ' 3, "$x *2 " becomes "3 *2 ".
                            strCode = strCode.Replace(strHairetu(j) + " ", Me.frmParent.txtDetail3.Text + " ")
                            strCode_para = strCode_para.Replace(strHairetu(j), Me.frmParent.txtDetail3.Text)
                            strHairetu(j) = Me.frmParent.txtDetail3.Text
                        End If
                    Next
                    ' The final statement is "calculation ($y) 3 *2 ". The calculation case strips
                    ' calcString and evaluates only " 3 *2 ".
                    strCode = calcString + " " + strCode
                    strCode_para = calcString + " " + strCode_para
                Else
                    ' For all other keywords the statement is rebuilt token by token, with
                    ' substitution and "&" joining.
                    strCode = strHairetu(0)
                    Dim connectedFlag As Integer = 0 '＆で値を連結する
                    For j = 1 To strHairetu.Length - 1
                        If Mid(strHairetu(j), 1, 1) = "$" Then
                            'タグ名が残っている場合、再度連結
                            If strHairetu(j).Split("$").Count > 2 Then
                                Dim tagName As String = "$" & strHairetu(j).Split("$")(2).Replace(")", "")
                                Me.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & tagName & "'"
                                strHairetu(j) = strHairetu(j).Replace(tagName, Me.frmParent.txtDetail3.Text)
                            End If

                            Me.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & strHairetu(j) & "'"
                            strCode_para = strCode_para.Replace(strHairetu(j), Me.frmParent.txtDetail3.Text)
                            strHairetu(j) = Me.frmParent.txtDetail3.Text
                        End If

                        ' "&" joins the values on both sides with no space. For "message $x & kg"
                        ' with $x = 5, strCode becomes "message 5kg", and the array holds "5kg" at
                        ' index 1 with emptied entries after it. The array keeps its length, so
                        ' handlers that test strHairetu.Length still count the emptied entries.
                        If strHairetu(j - 1) = "&" Then
                            strHairetu(j - 1) = ""
                            strHairetu(j - 2) += strHairetu(j)
                            strCode += strHairetu(j)
                            strHairetu(j) = ""
                            connectedFlag += 1
                        Else
                            ' A bare "&" is left out of strCode. It is consumed when the following
                            ' token is processed.
                            If strHairetu(j) <> "&" Then
                                strCode += " " + strHairetu(j)
                            End If
                        End If
                    Next

                End If

                ' Masked dollar signs from quoted text are restored only after substitution, so
                ' literal "$" in quoted parameters reaches the handlers unchanged. Index 0, the
                ' keyword, is not restored.
                For j = 1 To strHairetu.Length - 1
                    strHairetu(j) = strHairetu(j).Replace(vbLf + vbLf + vbLf + vbLf, "$")
                Next
                strCode = strCode.Replace(vbLf + vbLf + vbLf + vbLf, "$")

                ' Japanese and English keywords are alternatives in the same Case. An unrecognized
                ' keyword, including a misspelled one, falls through to clsVBA1.
                Select Case strHairetu(0)
                    Case "計算", "calculation"
                        '計算文字列に変換($****を数字に変換する)
                        Dim strCode_calc = strCode.Replace(calcString, "")
                        Dim calcDouble As Double
                        Try

                            ' Eval's result is converted to Double on assignment. A script error,
                            ' or a result that cannot become a number, lands in Catch, and the
                            ' target variable is not written.
                            calcDouble = scriptControlType.InvokeMember("Eval", BindingFlags.InvokeMethod, Nothing, scriptControl, New Object() {strCode_calc})
                            ' The target is written in parentheses, so "($y)" stores into the
                            ' variable row titled "$y".
                            setValue(strHairetu(1).Replace("(", "").Replace(")", ""), calcDouble)
                            strResult = "○ - 成功 " & strHairetu(0) & " " & strCode_calc & " = " & calcDouble

                        Catch e As Exception
                            strResult = "× - 失敗 " & strHairetu(0) & " " & strCode_calc

                        End Try
                    Case "一時停止", "break"
                        'パラメータmessage
                        Dim buttonMessage As String
                        ' The single parameter is the button text. With no parameter, or more than
                        ' one, the default text is used.
                        If strHairetu.Length = 2 Then
                            buttonMessage = strHairetu(1)
                        Else
                            buttonMessage = "右下"
                        End If
                        '最小化されていない場合
                        If Me.frmParent.WindowState <> FormWindowState.Minimized Then
                            '最小化して再度アクティベート
                            Me.frmParent.Activate()
                            ' The form is activated and then minimized while the modal stop dialog
                            ' is shown.
                            Me.frmParent.WindowState = FormWindowState.Minimized
                        End If
                        Dim myFrmDialogStop As frmDialogStop
                        Dim dr As DialogResult
                        myFrmDialogStop = New frmDialogStop(buttonMessage)
                        Using myFrmDialogStop
                            dr = myFrmDialogStop.ShowDialog()
                        End Using

                        ' OK lets the script continue. Any other result sets stopFlag, which ends
                        ' this title, every calling title and any running loop, and restores the
                        ' form if it is minimized.
                        If dr = DialogResult.OK Then
                            strResult = "○ - 成功 " & strHairetu(0)
                        Else
                            strResult = "× - キャンセル " & strHairetu(0)
                            stopFlag = True
                            If Me.frmParent.WindowState = FormWindowState.Minimized Then
                                Me.frmParent.WindowState = FormWindowState.Normal
                            End If
                        End If

                    Case "■呼び出し", "呼び出し", "call"
                        'サブルーチンに移る
                        callSub(strHairetu(1), title)
                        strCode_para = "#↑"

                        strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)
                    Case "■繰り返し", "繰り返し", "repeat"
                        ' Parameters are the subroutine title, the interval in milliseconds and
                        ' the total count. The row position is saved because each iteration
                        ' refilters the binding source.
                        Dim temporaryPosition As Integer = Me.frmParent.bndTblMaster2.Position
                        '繰り返し処理が終了後、以前の行に戻った時に現在行が見つかるようにフィルタをかけなおす
                        loopSubRoutine(strHairetu(1), CInt(strHairetu(2)), CInt(strHairetu(3)), title)
                        ' The first row is made current before refiltering, as at the start of
                        ' run, and then the saved position is restored so the following MoveNext
                        ' continues after this statement.
                        Me.frmParent.bndTblMaster2.MoveFirst()
                        Me.frmParent.bndTblMaster2.Filter = "bunrui = 'code' AND title = '" & title & "' AND detail <> ''"
                        Me.frmParent.bndTblMaster2.Position = temporaryPosition

                        '結果メッセージを作成する
                        strCode_para = "#↑"

                        strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                    Case "■条件付き呼び出し", "条件付き呼び出し", "call_if"

                        'パラメータ
                        '第1パラメータ:サブルーチン名
                        '第2パラメータ:条件を満たすかどうか
                        '第3パラメータ:サブルーチン名
                        '例)条件付き呼び出し,zzz.aaa=bbb,じゃがいも

                        Dim flagParameter As Integer
                        ' This text comes from the calculation branch above, so its variables are
                        ' already substituted. Index 1 holds the condition and index 2 the
                        ' optional else-subroutine, while the then-subroutine comes from
                        ' strHairetu(1).
                        Dim strCodeSplit() As String = strCode_para.Split(",")
                        Dim strBool() As String = strCodeSplit(1).Split("=")
                        Dim strBoolA As String
                        Dim strBoolB As String

                        ' A condition with exactly one "=" is first compared as plain text, after
                        ' trimming and removing double quotes. Equal text gives -1, the value
                        ' VBScript uses for True. For example, "abc=abc" is true without calling
                        ' Eval.
                        If strBool.Length = 2 Then
                            strBoolA = strBool(0).Trim.Replace(Chr(34), "")
                            strBoolB = strBool(1).Trim.Replace(Chr(34), "")
                            flagParameter = If(strBoolA = strBoolB, -1, 0)
                        Else
                            flagParameter = 0
                        End If

                        ' Text that was unequal, or has no single "=", is evaluated by VBScript.
                        ' "5=3" yields False, which becomes 0, and an Eval error leaves 0, so it
                        ' counts as not met.
                        If flagParameter = 0 Then
                            Try
                                Dim calcParameter As String = strCodeSplit(1)
                                flagParameter = scriptControlType.InvokeMember("Eval", BindingFlags.InvokeMethod, Nothing, scriptControl, New Object() {calcParameter})

                            Catch e As Exception

                            End Try
                        End If

                        If flagParameter = -1 Then
                            '条件を満たす場合はサブルーチンに移る
                            callSub(strHairetu(1), title)
                            strCode_para = "#↑"

                            strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                        Else
                            ' Without a third part, an unmet condition runs nothing and leaves
                            ' strResult empty, so no message is logged.
                            If strCodeSplit.Length >= 3 Then
                                '条件を満たさない場合は第3パラメータのサブルーチンに移る
                                callSub(strCodeSplit(2).Trim, title)
                                strCode_para = "#↑"

                                strResult = "○ - 成功 " & strHairetu(0) & " " & strCodeSplit(2).Trim
                            End If

                        End If

                    Case "実行", "execute"
                        ' A single parameter is started through the shell, so it can also be a
                        ' document to open. Extra parameters are joined with spaces into one
                        ' argument string; for example, "execute notepad.exe a.txt" starts
                        ' notepad.exe with "a.txt".
                        If strHairetu.Length = 2 Then
                            '実行の場合、パラメータが1個しかない場合は、Windows標準起動を行う
                            Try
                                prev_process = Process.Start(strHairetu(1))
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                            Catch exp As Exception
                                strResult = "× - 失敗 " & exp.Message
                            End Try
                        Else
                            '実行の場合、パラメータが複数個ある場合は、2番目以降のパラメータを引数としてプログラムに渡す
                            Dim strOptions As String = ""
                            For j = 2 To strHairetu.Length - 1
                                strOptions += strHairetu(j) + " "
                            Next
                            Try
                                prev_process = Process.Start(strHairetu(1), Trim(strOptions))
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                            Catch exp As Exception
                                strResult = "× - 失敗 " & exp.Message
                            End Try
                        End If

                    Case "最小化で実行", "execute_with_minimized_style"
                        ' The start info is built before the branch so that both paths share the
                        ' minimized window style.
                        Dim pi As New ProcessStartInfo(strHairetu(1))
                        pi.WindowStyle = ProcessWindowStyle.Minimized
                        If strHairetu.Length = 2 Then
                            '実行の場合、パラメータが1個しかない場合は、Windows標準起動を行う
                            Try
                                prev_process = Process.Start(pi)
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                            Catch exp As Exception
                                strResult = "× - 失敗 " & exp.Message
                            End Try
                        Else
                            '実行の場合、パラメータが複数個ある場合は、2番目以降のパラメータを引数としてプログラムに渡す
                            Dim strOptions As String = ""
                            For j = 2 To strHairetu.Length - 1
                                strOptions += strHairetu(j) + " "
                            Next
                            Try
                                pi.Arguments = Trim(strOptions)
                                prev_process = Process.Start(pi)
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                            Catch exp As Exception
                                strResult = "× - 失敗 " & exp.Message
                            End Try
                        End If

                    Case "実行待機", "execute_and_wait"

                        ' Output is read to the end before WaitForExit, so the child cannot block
                        ' on a full output pipe. The captured output itself becomes strResult and
                        ' is logged as the message.
                        If strHairetu.Length = 2 Then
                            Try
                                Dim psi As New ProcessStartInfo()
                                psi.UseShellExecute = False
                                psi.RedirectStandardOutput = True
                                psi.FileName = strHairetu(1)
                                ' Using disposes the process when the block ends, even though the
                                ' field keeps the reference.
                                Using prev_process = Process.Start(psi)
                                    strResult = prev_process.StandardOutput.ReadToEnd()
                                    prev_process.WaitForExit()
                                End Using

                            Catch exp As Exception
                                strResult = "× - 失敗 " & exp.Message
                            End Try
                        Else
                            Dim strOptions As String = ""
                            For j = 2 To strHairetu.Length - 1
                                strOptions += strHairetu(j) + " "
                            Next
                            Try
                                Dim psi As New ProcessStartInfo()
                                psi.UseShellExecute = False
                                psi.RedirectStandardOutput = True
                                psi.FileName = strHairetu(1)
                                psi.Arguments = Trim(strOptions)
                                Using prev_process = Process.Start(psi)
                                    strResult = prev_process.StandardOutput.ReadToEnd()
                                    prev_process.WaitForExit()
                                End Using

                            Catch exp As Exception
                                strResult = "× - 失敗 " & strHairetu(0) & " " & exp.Message
                            End Try
                        End If

                    Case "実行待機して結果を取得", "execute_and_get_result"

                        ' Parameter 1 is the target variable and parameter 2 the program. A length
                        ' of 3 means the program has no arguments, and any further parameters are
                        ' joined as arguments.
                        If strHairetu.Length = 3 Then
                            Try
                                Dim retStr As String
                                Dim psi As New ProcessStartInfo()
                                psi.UseShellExecute = False
                                psi.RedirectStandardOutput = True
                                psi.FileName = strHairetu(2)
                                psi.CreateNoWindow = True
                                psi.UseShellExecute = False
                                Using prev_process = Process.Start(psi)
                                    retStr = prev_process.StandardOutput.ReadToEnd()
                                    prev_process.WaitForExit()
                                End Using
                                ' The program's whole standard output is stored as the value of
                                ' the variable, with the parentheses stripped from its name as in
                                ' the calculation case.
                                setValue(strHairetu(1).Replace("(", "").Replace(")", ""), retStr)
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                            Catch exp As Exception
                                strResult = "× - 失敗 " & strHairetu(0) & " " & exp.Message
                            End Try
                        Else
                            Dim strOptions As String = ""
                            For j = 3 To strHairetu.Length - 1
                                strOptions += strHairetu(j) + " "
                            Next
                            Try
                                Dim retStr As String
                                Dim psi As New ProcessStartInfo()
                                psi.UseShellExecute = False
                                psi.RedirectStandardOutput = True
                                psi.FileName = strHairetu(2)
                                psi.Arguments = Trim(strOptions)
                                psi.CreateNoWindow = True
                                psi.UseShellExecute = False
                                Using prev_process = Process.Start(psi)
                                    retStr = prev_process.StandardOutput.ReadToEnd()
                                    prev_process.WaitForExit()
                                End Using
                                setValue(strHairetu(1).Replace("(", "").Replace(")", ""), retStr)
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strOptions

                            Catch exp As Exception
                                strResult = "× - 失敗 " & strHairetu(0) & " " & exp.Message
                            End Try
                        End If

                    Case "待機", "wait"

                        Dim waitTime As Long
                        Dim quitFlag As Boolean
                        Dim nowTime As Long
                        Dim startTime As Long
                        Dim ret As String

                        ' Val reads a leading number, so "500" or "500ms" both wait 500 ms. Text
                        ' with no leading number gives 0, which skips the wait but still reports
                        ' success.
                        waitTime = CLng(Val(strHairetu(1)))

                        If waitTime > 0 Then
                            quitFlag = True
                            startTime = timeGetTime    '調査開始時刻

                            ' The status text is saved so it can be put back when the wait ends or
                            ' is stopped.
                            ret = Me.frmParent.statuslabel1.Text

                            While quitFlag = True
                                nowTime = timeGetTime   '現在時刻

                                If (nowTime - startTime) >= waitTime Then
                                    quitFlag = False
                                    Me.frmParent.statuslabel1.Text = "待機中：残り 0秒"
                                Else
                                    ' The remaining time is rounded up to whole seconds: 1500 ms
                                    ' left shows Int(2.5) = 2, and 200 ms left shows 1.
                                    Me.frmParent.statuslabel1.Text = "待機中：残り " & Int(1.0 + (waitTime - (nowTime - startTime)) * 0.001) & "秒"
                                End If

                                ' This is a busy loop. DoEvents keeps the form responsive, and it
                                ' is the only point where a stop request from the UI can set
                                ' stopFlag and end the wait.
                                Application.DoEvents()  'フォームのイベントを処理する
                                If stopFlag = True Then
                                    quitFlag = False
                                End If
                            End While
                            Me.frmParent.statuslabel1.Text = ret

                        End If
                        strResult = "○ - 成功 " & strHairetu(0)

                    Case "停止", "Stop"
                        ' Rows after this one are skipped, and so are the remaining rows of every
                        ' calling title.
                        stopFlag = True

                        strResult = "○ - 成功 " & strHairetu(0)

                    Case "閉じる", "close"
                        '現在のフォームを閉じる
                        Me.frmParent.Close()
                    Case "再読み込み", "reload"
                        ' restartFlag is True only while Close runs. disposeTBasic shows its
                        ' prompt about open files only when this flag is True. After that,
                        ' ReadCompass and runCompass are called on frmParent.frmParent before this
                        ' form is disposed.
                        restartFlag = True
                        Me.frmParent.Close()
                        Me.frmParent.Visible = False
                        Me.frmParent.Refresh()
                        restartFlag = False
                        Me.frmParent.frmParent.ReadCompass()
                        Me.frmParent.frmParent.runCompass()
                        Me.frmParent.Dispose()
                    Case "前面へ", "bring_to_front"
                        Me.frmParent.Activate()
                        strResult = "○ - 成功 " & strHairetu(0)

                    Case "メッセージ", "message"
                        ' The dialog shows the statement without the keyword, which means
                        ' substituted values, with "&" joins already applied.
                        Using frm = New frmDialogInputText(strCode.Replace(strHairetu(0) + " ", ""), True, True, False)
                            frm.StartPosition = FormStartPosition.CenterScreen
                            frm.Size = New Size(800, 600)
                            frm.txtContents.WordWrap = True
                            frm.ShowDialog()
                        End Using

                        strResult = "○ - 成功 " & strHairetu(0)
                    Case "ステータスバーに表示", "show_to_statusbar"

                        Dim ret As String = ""
                        ' Parameters are concatenated with no separator, and the placeholders
                        ' (TAB), (CR), (LF) and (CRLF) become control characters. None of the four
                        ' placeholders contains another, so the replacement order does not matter.
                        ' No strResult is set, so nothing is logged.
                        For j = 1 To strHairetu.Length - 1
                            Dim buf As String = strHairetu(j)
                            buf = Replace(buf, "(TAB)", vbTab)
                            buf = Replace(buf, "(CR)", vbCr)
                            buf = Replace(buf, "(LF)", vbLf)
                            buf = Replace(buf, "(CRLF)", vbCrLf)
                            ret += buf
                        Next

                        Me.frmParent.statuslabel1.Text = ret

                    Case "右クリック", "左クリック", "マウス移動", "マウス移動スピード設定", "right_click", "left_click", "move_mouse", "set_mouse_move_speed"
                        Try
                            'カンマ区切りのパラメータを編集
                            clsAPI1.run(strHairetu, strCode)
                            If strHairetu.Length = 3 Then
                                strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1) & ", " & strHairetu(2)
                            Else
                                strResult = "○ - 成功 " & strHairetu(0)
                            End If

                        Catch ex As Exception
                            If strHairetu.Length = 3 Then
                                strResult = "× - 失敗 " & strHairetu(0) & " " & strHairetu(1) & ", " & strHairetu(2)
                            Else
                                strResult = "× - 失敗 " & strHairetu(0)
                            End If
                        End Try

                    Case "ドラッグ", "drag"

                        Try
                            'カンマ区切りのパラメータを編集
                            clsAPI1.run(strHairetu, strCode)
                            strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)
                        Catch ex As Exception
                            strResult = "× - 失敗 " & strHairetu(0) & " " & strHairetu(1)
                        End Try
                    Case "クリック後にキー送信", "ダブルクリック後にキー送信", "ドラッグ後にキー送信", "sendkeys_after_click", "sendkeys_after_doubleclick", "sendkeys_after_drag"
                        Try
                            'カンマ区切りのパラメータを編集
                            clsAPI1.run(strHairetu, strCode)
                            strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)
                        Catch ex As Exception
                            strResult = "× - 失敗 " & strHairetu(0) & " " & strHairetu(1)
                        End Try
                    Case "縦軸セット", "横軸セット", "プロットモード設定", "プロットサイズ設定", "プロット", "記録", "記録データ取得", "記録フォーム表示", "記録フォームクリア", "全変数記録", _
                        "set_y_axis", "set_x_axis", "set_plot_mode", "set_plot_size", "plot", "record", "get_record_data", "showrecordform", "record_form_clear", "record_variables"
                        ' From here on, each helper returns its own result text, which is logged
                        ' by the common code after the Select.
                        strResult = clsRecordForm1.run(strHairetu, strCode)

                    Case "入力", "input", "テキスト入力", "input_text", _
                        "結合", "設定", "combine", "Set", _
                        "連結", "connect", _
                        "置換", "replace", _
                        "抽出", "extract", _
                        "並べ替え昇順", "sort_up", _
                        "並べ替え降順", "sort_down", _
                        "行取得", "get_line", _
                        "分割", "separate", _
                        "重複行の削除", "detele_overlap_line"
                        strResult = clsString1.run(strHairetu, strCode)
                    Case "cygwin.パス設定", "cygwin.実行", "cygwin.実行待機", "cygwin.Enter待ちで実行", "cygwin.Enter待ちで実行待機", _
                        "cygwin.set_path", "cygwin.execute", "cygwin.execute_and_wait", "cygwin.execute_with_enter_waiting", "cygwin.execute_and_wait_enter"
                        strResult = clsCygwin1.run(strHairetu, strCode)
                    Case "RS232C.開始", "RS232C.終了", "RS232C.送信", "RS232C.受信", _
                        "RS232C.open", "RS232C.close", "RS232C.write", "RS232C.read"
                        If RS232CvbaFlag Then
                            strResult = clsVBA1.run(strCode_para, strCode, strHairetu)
                        Else
                            strResult = clsRS232C1.run(strHairetu, strCode)
                        End If

                    Case "Serial.開始", "Serial.終了", "Serial.送信", "Serial.受信", _
                        "Serial.open", "Serial.close", "Serial.write", "Serial.read"
                        ' Each Serial prefix maps to its own instance, so commands for different
                        ' prefixes are handled by different objects.
                        strResult = clsRS232C2.run(strHairetu, strCode)
                    Case "SerialA.開始", "SerialA.終了", "SerialA.送信", "SerialA.受信", _
                       "SerialA.open", "SerialA.close", "SerialA.write", "SerialA.read"
                        strResult = clsRS232C2_A.run(strHairetu, strCode)
                    Case "SerialB.開始", "SerialB.終了", "SerialB.送信", "SerialB.受信", _
                      "SerialB.open", "SerialB.close", "SerialB.write", "SerialB.read"
                        strResult = clsRS232C2_B.run(strHairetu, strCode)
                    Case "SerialC.開始", "SerialC.終了", "SerialC.送信", "SerialC.受信", _
                      "SerialC.open", "SerialC.close", "SerialC.write", "SerialC.read"
                        strResult = clsRS232C2_C.run(strHairetu, strCode)
                    Case "SerialD.開始", "SerialD.終了", "SerialD.送信", "SerialD.受信", _
                     "SerialD.open", "SerialD.close", "SerialD.write", "SerialD.read"
                        strResult = clsRS232C2_D.run(strHairetu, strCode)
                    Case "SerialE.開始", "SerialE.終了", "SerialE.送信", "SerialE.受信", _
                    "SerialE.open", "SerialE.close", "SerialE.write", "SerialE.read"
                        strResult = clsRS232C2_E.run(strHairetu, strCode)

                    Case "SerialF.開始", "SerialF.終了", "SerialF.送信", "SerialF.受信", _
                    "SerialF.open", "SerialF.close", "SerialF.write", "SerialF.read"
                        strResult = clsRS232C2_F.run(strHairetu, strCode)

                    Case "SerialG.開始", "SerialG.終了", "SerialG.送信", "SerialG.受信", _
                    "SerialG.open", "SerialG.close", "SerialG.write", "SerialG.read"
                        strResult = clsRS232C2_G.run(strHairetu, strCode)

                    Case "GPIB.開始", "GPIB.終了", "GPIB.送信", "GPIB.受信", _
                        "GPIB.open", "GPIB.close", "GPIB.write", "GPIB.read"
                        If GPIBvbaFlag Then
                            strResult = clsVBA1.run(strCode_para, strCode, strHairetu)
                        Else
                            strResult = clsGPIB.run(strHairetu, strCode)
                        End If
                    Case "file.コピー", _
                         "file.消去", _
                         "file.移動", _
                         "file.copy", _
                         "file.delete", _
                         "file.move", _
                         "ファイル書き出し", _
                         "write_to_file", _
                         "ファイル追加書き出し", _
                         "write_append_to_file", _
                         "ファイル読み込み", _
                         "read_from_file", _
                         "ファイル一部読み込み", _
                         "read_from_part_of_file", _
                         "一覧取得", _
                         "get_list", _
                         "ファイル一覧取得", _
                         "get_filelist"
                        strResult = clsFILEandIO1.run(strHairetu, strCode)
                    Case "マウス座標取得", "get_mouse_position", _
                         "マウスボタン状態取得", _
                         "get_mouse_button_state", _
                         "マウスボタン状態取得番号", _
                         "get_mouse_button_number", _
                         "クリック待機", _
                         "wait_click", _
                         "マウスイベント待機", _
                         "wait_mouse_event"
                        strResult = clsMouseEvent1.run(strHairetu, strCode)

                    Case "マクロ起動", "Excel起動", "Word起動", "excel起動", "word起動", "vba起動", "open_macro", "open_excel", "open_word", "open_vba"
                        Try
                            ' Failure shows a message box in addition to the logged failure line,
                            ' so the script pauses until the box is closed.
                            clsVBA1.openVBA(strHairetu(1))
                            strResult = "○ - 成功 " & strHairetu(0) & " " & strHairetu(1)

                        Catch ex As Exception
                            MsgBox("Excel/Wordの起動に失敗しました。ファイル名を確認して下さい。")
                            strResult = "× - 失敗 " & strHairetu(0) & " " & strHairetu(1)
                        End Try

                    Case "端末間の通信をしない", "set_loopback", _
                        "端末間の通信をする", "set_anyIP", _
                        "ファイル受信待機", "wait_read_file", _
                        "ファイル送信", "send_file", _
                         "コマンド送信", "send_command", _
                         "日本語送信", "send_japanese", _
                         "トリガ送信", "send_trigger", _
                         "トリガ待機", "wait_trigger", _
                        "コマンド長さ設定", "set_command_length", _
                        "コマンド待機", "wait_command", _
                        "コマンド受信", "read_command", _
                        "データ受信", "read_data", _
                        "Serialコマンド待機", "wait_serial_command", _
                        "Serialコマンド用ポートを開く", _
                        "Serialコマンド用ポートを閉じる"
                        strResult = clsTCPIP1.run(strHairetu, strCode)
                    Case "取得", "get", _
                        "時刻保存", "savetime", _
                        "時刻取得", "gettime", _
                        "ランダム値取得", "get_random_value", _
                        "クリップボードに保存", "save_to_clipboard", _
                        "クリップボードから取得", "get_from_clipboard", _
                        "クリップボードの画像を保存", "save_image_from_clipboard", _
                        "デスクトップの一部をクリップボードに保存", "printscreenregion_to_clipboard", _
                        "ブラウザを開く", "open_browser", _
                        "ウェブページを開く", "open_webpage", _
                        "ブラウザを閉じる", "close_browser", _
                        "ソースを取得", "get_source", _
                        "ダウンロード", "download"
                        strResult = clsOthers1.run(strHairetu, strCode)
                    Case Else
                        'パラメータExcelVBA
                        strResult = clsVBA1.run(strCode_para, strCode, strHairetu)

                End Select

                ' Results are logged only when the current row has text and the child form exists.
                ' A bare success (the success mark plus the keyword alone) is suppressed, so the
                ' list shows failures and results that name their parameters. After a continued
                ' statement, the current row is the last row consumed.
                If Trim(Me.frmParent.txtDetail2.Text) <> "" Then
                    If Not Me.frmParent.frmChild Is Nothing Then
                        If strResult <> "" And strResult.Equals("○ - 成功 " & strHairetu(0)) = False Then
                            Me.frmParent.frmChild.lstMessage.Items.Add(strResult)
                            Me.frmParent.frmChild.lstMessage.SelectedIndex = (Me.frmParent.frmChild.lstMessage.Items.Count - 1)
                        End If
                    End If
                End If
            End If

            ' The row advances even when stopped or when the statement failed, so i and the
            ' binding position stay in step.
            Me.frmParent.bndTblMaster2.MoveNext()
        Next

    End Sub

    ''' <summary>
    ''' Filters the variable rows to the given title and writes both the title and the value through
    ''' the bound text boxes. WriteValue pushes each one into the current row of bndTblMaster3, and
    ''' EndEdit commits the row. The value is whatever row the filter leaves current.
    ''' </summary>
    Public Sub setValue(ByVal title As String, ByVal value As String)
        Me.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title & "'"
        Me.frmParent.txtTitle3.Text = title
        Me.frmParent.txtDetail3.Text = value
        Me.frmParent.txtDetail3.DataBindings("Text").WriteValue()
        Me.frmParent.txtTitle3.DataBindings("Text").WriteValue()
        Me.frmParent.bndTblMaster3.EndEdit()
    End Sub


    ''' <summary>
    ''' Pushes the caller's row and title, runs the subroutine (which replaces the filter), then
    ''' restores the caller's filter and row from the top of the stacks and pops them. Nested calls
    ''' pop their own entries before returning, so the top entry is always this call's.
    ''' </summary>
    Private Sub callSub(ByVal subTitle As String, ByVal currentTitle As String)
        Me.arrayPosition.Add(Me.frmParent.bndTblMaster2.Position)
        Me.arrayTitle.Add(currentTitle)

        run(subTitle)

        Me.frmParent.bndTblMaster2.MoveFirst()
        Me.frmParent.bndTblMaster2.Filter = "bunrui = 'code' AND title = '" & Me.arrayTitle.Item(Me.arrayTitle.Count - 1) & "' AND detail <> ''"
        Me.frmParent.bndTblMaster2.Position = CInt(Me.arrayPosition.Item(Me.arrayPosition.Count - 1))

        Me.arrayPosition.RemoveAt(Me.arrayPosition.Count - 1)
        Me.arrayTitle.RemoveAt(Me.arrayTitle.Count - 1)

    End Sub

    ''' <summary>
    ''' Calls the subroutine once right away when timerNtotal is positive, then again each time
    ''' timerWait ms have passed since the previous call started. For example, a total of 3 and a
    ''' wait of 1000 give calls at about 0, 1000 and 2000 ms. A total of 0 or less skips the
    ''' immediate call, and the first timed call then ends the loop, giving one call after the wait.
    ''' </summary>
    Private Sub loopSubRoutine(ByVal subTitle As String, ByVal timerWait As Integer, ByVal timerNtotal As Integer, ByVal currentTitle As String)
        Dim renewCount As Integer = 0
        Dim quitFlag As Boolean = True
        Dim nowTime As Long
        Dim startTime As Long

        startTime = timeGetTime    '開始時刻

        If timerNtotal > 0 Then
            Me.frmParent.frmChild.lstMessage.Items.Add("■ 1 回目  (待機時間 0 ms)")

            callSub(subTitle, currentTitle)
            renewCount += 1
            If renewCount >= timerNtotal Then
                quitFlag = False
            End If

        End If

        While quitFlag = True
            nowTime = timeGetTime

            If (nowTime - startTime) >= timerWait Then
                Me.frmParent.frmChild.lstMessage.Items.Add("■ " & renewCount + 1 & " 回目  (待機時間 " & nowTime - startTime & " ms)")
                ' The timer restarts before the call, so the interval is measured between call
                ' starts and includes the subroutine's own run time.
                startTime = nowTime
                callSub(subTitle, currentTitle)
                renewCount += 1
                If renewCount >= timerNtotal Then
                    quitFlag = False
                End If

                ' With licenceLevel 0, the loop stops after the tenth call whatever total was
                ' asked for, and says so in the message list and the status bar.
                If renewCount >= 10 And Me.frmParent.frmParent.licenceLevel = 0 Then
                    Me.frmParent.frmChild.lstMessage.Items.Add("■ " & CStr(renewCount) & " 回目までで停止しました  (機能制限)")
                    Me.frmParent.statuslabel1.Text = "■ " & CStr(renewCount) & " 回目までで停止しました  (機能制限)"
                    quitFlag = False
                End If

            End If
            ' DoEvents lets the UI act between checks. A stop during a subroutine also ends the
            ' loop here, because stopFlag stays set.
            Application.DoEvents()  'フォームのイベントを処理する
            If stopFlag = True Then
                quitFlag = False
            End If
        End While

    End Sub

    ''' <summary>
    ''' Disposes each helper and sets its field to Nothing, so a second call skips them. It drops
    ''' the script control references and lowers the timer resolution raised in the constructor.
    ''' </summary>
    Public Sub disposeTBasic()
        If Not (clsVBA1 Is Nothing) Then
            ' The prompt appears only when workbooks or documents were opened and a reload is in
            ' progress. It is shown before clsVBA1 is disposed.
            If clsVBA1.vbaBookNumber > 0 And restartFlag = True Then
                MsgBox("使用したWord・Excelファイルを閉じた状態にして、OKボタンを押して下さい。")
            End If
            clsVBA1.Dispose()
            clsVBA1 = Nothing
        End If

        If Not (clsRS232C1 Is Nothing) Then
            clsRS232C1.Dispose()
            clsRS232C1 = Nothing
        End If
        If Not (clsRS232C2 Is Nothing) Then
            clsRS232C2.Dispose()
            clsRS232C2 = Nothing
        End If
        If Not (clsRS232C2_A Is Nothing) Then
            clsRS232C2_A.Dispose()
            clsRS232C2_A = Nothing
        End If
        If Not (clsRS232C2_B Is Nothing) Then
            clsRS232C2_B.Dispose()
            clsRS232C2_B = Nothing
        End If
        If Not (clsRS232C2_C Is Nothing) Then
            clsRS232C2_C.Dispose()
            clsRS232C2_C = Nothing
        End If
        If Not (clsRS232C2_D Is Nothing) Then
            clsRS232C2_D.Dispose()
            clsRS232C2_D = Nothing
        End If
        If Not (clsRS232C2_E Is Nothing) Then
            clsRS232C2_E.Dispose()
            clsRS232C2_E = Nothing
        End If
        If Not (clsRS232C2_F Is Nothing) Then
            clsRS232C2_F.Dispose()
            clsRS232C2_F = Nothing
        End If
        If Not (clsRS232C2_G Is Nothing) Then
            clsRS232C2_G.Dispose()
            clsRS232C2_G = Nothing
        End If
        If Not (clsGPIB Is Nothing) Then
            clsGPIB.Dispose()
            clsGPIB = Nothing
        End If
        If Not (clsAPI1 Is Nothing) Then
            clsAPI1.Dispose()
            clsAPI1 = Nothing
        End If
        If Not (clsFILEandIO1 Is Nothing) Then
            clsFILEandIO1.Dispose()
            clsFILEandIO1 = Nothing
        End If
        If Not (clsCygwin1 Is Nothing) Then
            clsCygwin1.Dispose()
            clsCygwin1 = Nothing
        End If
        If Not (clsTCPIP1 Is Nothing) Then
            clsTCPIP1.Dispose()
            clsTCPIP1 = Nothing
        End If
        If Not (clsString1 Is Nothing) Then
            clsString1.Dispose()
            clsString1 = Nothing
        End If
        If Not (clsMouseEvent1 Is Nothing) Then
            clsMouseEvent1.Dispose()
            clsMouseEvent1 = Nothing
        End If
        If Not (clsRecordForm1 Is Nothing) Then
            clsRecordForm1.Dispose()
            clsRecordForm1 = Nothing
        End If
        If Not (clsOthers1 Is Nothing) Then
            clsOthers1.Dispose()
            clsOthers1 = Nothing
        End If
        If Not (scriptControlType Is Nothing) Then
            scriptControlType = Nothing
        End If

        If Not (scriptControl Is Nothing) Then
            scriptControl = Nothing
        End If
        timeEndPeriod(1)

    End Sub

#Region " IDisposable Support "
    ' このコードは、Visual Basic が追加した、破棄可能なパターンの正しい実装を提供するために用意されています。
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes disposeTBasic run at most once through Dispose. Only the disposing
        ' path does any work.
        If Not Me.disposedValue Then
            If disposing Then
                disposeTBasic()

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
