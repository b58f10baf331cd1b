''' <summary>
''' Runs the string commands of a script. Each command arrives as an array whose first element picks
''' the case in run and whose second names the target variable. Most commands first filter
''' bndTblMaster3 to that variable, read its current text from txtDetail3, transform it, and write
''' the result back through the parent's setValue. The combine, connect and separate commands build
''' their result from the literal arguments instead. The two input commands show a dialog and raise
''' the parent's stopFlag when the user cancels.
''' </summary>
Public Class clsString
    Implements IDisposable
    ''' <summary>
    ''' Supplies the form whose filter and text box hold variable values, the setValue store, and
    ''' the stopFlag that a cancelled input raises.
    ''' </summary>
    Private clsParent As clsTBasic

    ''' <summary>
    ''' The parent is kept for the object's life, and every command in run reaches the form and the
    ''' variable store through it.
    ''' </summary>
    Public Sub New(ByVal clsParent As clsTBasic)
        Me.clsParent = clsParent
    End Sub

    ''' <summary>
    ''' cmds(0) is the command name, in Japanese or English, and cmds(1) is the target variable's
    ''' title. Only the two input commands set a message. The other commands return "" on success,
    ''' and every command returns a × line when an exception is caught below, such as a missing
    ''' argument or an out-of-range index.
    ''' </summary>
    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String
        Dim msg As String = ""
        Try
            Select Case cmds(0)
                Case "入力", "input"
                    ' Brackets around the title are dropped, so "(name)" and "name" target the
                    ' same variable.
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    ' Doubling each single quote keeps a title such as "it's" inside the filter's
                    ' quoted literal. The filter must be in place before txtDetail3 is read for
                    ' the dialog's default text.
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim result As String
                    ' When the main form is topmost, it and frmChild lose that flag while the
                    ' dialog is open, so the dialog is not hidden behind them. Both regain the
                    ' flag afterwards.
                    If Me.clsParent.frmParent.TopMost Then
                        Me.clsParent.frmParent.TopMost = False
                        Me.clsParent.frmParent.frmChild.TopMost = False
                        result = InputBox(title & "を入力して下さい", "入力ダイアログ", Me.clsParent.frmParent.txtDetail3.Text)
                        Me.clsParent.frmParent.TopMost = True
                        Me.clsParent.frmParent.frmChild.TopMost = True
                    Else
                        result = InputBox(title & "を入力して下さい", "入力ダイアログ", Me.clsParent.frmParent.txtDetail3.Text)
                    End If

                    ' InputBox returns "" both on Cancel and on OK with no text, so an empty entry
                    ' is treated as a cancel.
                    If result <> "" Then
                        Me.clsParent.setValue(title, result)
                        msg = "○ - 成功 " & cmds(0) & " " & title & " = " & result

                    Else
                        msg = "× - キャンセル"
                        ' The stored value is left unchanged and the parent's stopFlag is raised.
                        Me.clsParent.stopFlag = True

                    End If

                Case "テキスト入力", "input_text"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim result As String
                    Dim dlgResult As DialogResult
                    If Me.clsParent.frmParent.TopMost Then
                        Me.clsParent.frmParent.TopMost = False
                        Me.clsParent.frmParent.frmChild.TopMost = False

                        ' The topmost handling is the same as in the input case. Using disposes
                        ' the dialog only after its result and text have been copied out.
                        Using f As New frmDialogInputText(Me.clsParent.frmParent.txtDetail3.Text, False, True, False)
                            f.Size = New Point(800, 400)
                            f.moveFormAtCursorPosition()
                            f.ShowDialog()
                            dlgResult = f.DialogResult
                            result = f.txtContents.Text
                        End Using

                        Me.clsParent.frmParent.TopMost = True
                        Me.clsParent.frmParent.frmChild.TopMost = True
                    Else
                        Using f As New frmDialogInputText(Me.clsParent.frmParent.txtDetail3.Text, False, True, False)
                            f.Size = New Point(800, 400)
                            f.moveFormAtCursorPosition()
                            f.ShowDialog()
                            dlgResult = f.DialogResult
                            result = f.txtContents.Text
                        End Using
                    End If

                    ' Unlike input, only the dialog result decides here, so OK with an empty box
                    ' stores an empty value.
                    If dlgResult = Windows.Forms.DialogResult.OK Then
                        Me.clsParent.setValue(title, result)
                        msg = "○ - 成功 " & cmds(0) & " " & title & " = " & result

                    Else
                        msg = "× - キャンセル"
                        Me.clsParent.stopFlag = True

                    End If


                Case "結合", "設定", "Set", "combine"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Dim result As String = ""
                    ' Every argument from the third on is joined with no separator. For example,
                    ' {"Set","(x)","a","(TAB)","b"} stores "a", a tab, then "b" under x.
                    For i As Integer = 2 To cmds.Length - 1
                        Dim line As String = cmds(i)
                        line = line.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                        result = result & line
                    Next
                    Me.clsParent.setValue(title, result)


                Case "連結", "connect"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Dim result As String = ""
                    ' Arguments three to six are two texts, each followed by its separator. Fewer
                    ' than six elements raise an index error, which the catch below turns into a
                    ' message.
                    Dim str1 As String = cmds(2)
                    Dim sep1 As String = cmds(3)
                    Dim str2 As String = cmds(4)
                    Dim sep2 As String = cmds(5)
                    sep1 = sep1.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    sep2 = sep2.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim line1() As String = str1.Split(sep1)
                    Dim line2() As String = str2.Split(sep2)

                    ' Pieces are paired by position and joined by a space, one pair per CRLF-ended
                    ' line, and the longer list's leftovers stand alone. For example, "a,b,c"
                    ' split on "," with "1/2" split on "/" gives "a 1", "b 2" and "c", each
                    ' followed by CRLF.
                    If line1.Length > line2.Length Then
                        'line1 is Long
                        For i As Integer = 1 To line1.Length
                            If i > line2.Length Then
                                result = result & line1(i - 1) & vbCrLf
                            Else
                                result = result & line1(i - 1) & " " & line2(i - 1) & vbCrLf
                            End If
                        Next
                    Else
                        ' With equal lengths this branch pairs every piece. Extra pieces of the
                        ' second list keep their leading space, as in " z".
                        For i As Integer = 1 To line2.Length
                            If i > line1.Length Then
                                result = result & " " & line2(i - 1) & vbCrLf
                            Else
                                result = result & line1(i - 1) & " " & line2(i - 1) & vbCrLf
                            End If
                        Next
                    End If


                    Me.clsParent.setValue(title, result)

                Case "置換", "replace"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim val As String = Me.clsParent.frmParent.txtDetail3.Text
                    ' Double quotes are stripped from both the search text and the replacement
                    ' text, so quoting an argument does not make the quotes part of the match.
                    Dim strFrom As String = cmds(2).Replace("""", "")
                    strFrom = strFrom.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim strTo As String = cmds(3).Replace("""", "")
                    strTo = strTo.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    ' Every occurrence is replaced, and the result overwrites the same variable it
                    ' was read from.
                    val = Replace(val, strFrom, strTo)
                    Me.clsParent.setValue(title, val)


                Case "抽出", "extract"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim val As String = Me.clsParent.frmParent.txtDetail3.Text
                    Dim str1 As String = cmds(2)
                    str1 = str1.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim str2 As String = cmds(3)
                    str2 = str2.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    ' Pieces that contain str1 are kept in their original order and rejoined with
                    ' str2. With no match the variable becomes empty. For example, "ab", "c",
                    ' "abd" split on a line feed with str1 "ab" gives "ab" and "abd" joined by a
                    ' line feed.
                    Dim lineArr() As String = val.Split(str2)
                    val = ""
                    For Each line As String In lineArr
                        If line.Contains(str1) Then

                            If val = "" Then
                                val = line
                            Else
                                val = val & str2 & line
                            End If
                        End If
                    Next
                    Me.clsParent.setValue(title, val)

                Case "並べ替え昇順", "sort_up"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim val As String = Me.clsParent.frmParent.txtDetail3.Text
                    Dim sep As String = cmds(2)
                    sep = sep.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim line() As String = val.Split(sep)
                    ' Array.Sort uses the default string comparer. Each piece then loses any CR or
                    ' LF and gains a CRLF, so the result always ends in a line break.
                    Array.Sort(line)
                    val = ""
                    For i As Integer = 1 To line.Length
                        val = val & line(i - 1).Replace(vbCr, "").Replace(vbLf, "") & vbCr & vbLf
                    Next
                    Me.clsParent.setValue(title, val)

                Case "並べ替え降順", "sort_down"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim val As String = Me.clsParent.frmParent.txtDetail3.Text
                    Dim sep As String = cmds(2)
                    sep = sep.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim line() As String = val.Split(sep)
                    Array.Sort(line)
                    val = ""
                    ' The pieces are sorted as in sort_up and read back from the last to the
                    ' first, which gives descending order.
                    For i As Integer = line.Length To 1 Step -1
                        val = val & line(i - 1).Replace(vbCr, "").Replace(vbLf, "") & vbCr & vbLf
                    Next
                    Me.clsParent.setValue(title, val)

                Case "行取得", "get_line"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim val As String = Me.clsParent.frmParent.txtDetail3.Text
                    Dim sep As String = cmds(2)
                    sep = sep.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim line() As String = val.Split(sep)

                    ' The index in cmds(3) counts from 1, so 1 returns the first piece. An index
                    ' of 0, or one past the end, raises an error that becomes a × message.
                    val = line(CInt(cmds(3) - 1))
                    Me.clsParent.setValue(title, val)

                Case "分割", "separate"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    ' Unlike get_line, the text is the literal argument rather than the stored
                    ' variable, and the index in cmds(4) counts from 0.
                    Dim val As String = cmds(2)
                    Dim sep As String = cmds(3)
                    sep = sep.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim line() As String = val.Split(sep)
                    val = line(CInt(cmds(4)))
                    Me.clsParent.setValue(title, val)

                Case "重複行の削除", "detele_overlap_line"
                    Dim title As String = cmds(1).Replace("(", "").Replace(")", "")
                    Me.clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & title.Replace("'", "''") & "'"
                    Dim val As String = Me.clsParent.frmParent.txtDetail3.Text
                    Dim sep As String = cmds(2)
                    sep = sep.Replace("(TAB)", vbTab).Replace("(CR)", vbCr).Replace("(LF)", vbLf).Replace("(CRLF)", vbCrLf)
                    Dim line() As String = val.Split(sep)
                    ' cmds(3) is the number of leading characters compared. Only neighbouring
                    ' lines are compared, so duplicates that are not adjacent survive.
                    Dim strCmp As String = cmds(3)
                    Dim prevLine As String = ""
                    val = ""
                    For i As Integer = 1 To line.Length
                        ' A separator such as (CRLF) splits at its first character only, so the
                        ' line breaks left in a piece are removed before it is compared.
                        line(i - 1) = line(i - 1).Replace(vbCr, "").Replace(vbLf, "")
                        ' Traced with a count of 3, "abc1", "abc2", "abd" keeps "abc1" and "abd".
                        ' prevLine starts empty, so an empty first line is dropped, and so is any
                        ' empty line that follows it.
                        If Mid(prevLine, 1, strCmp) <> Mid(line(i - 1), 1, strCmp) Then
                            val = val & line(i - 1) & vbCr & vbLf
                        End If
                        prevLine = line(i - 1)
                    Next
                    Me.clsParent.setValue(title, val)




            End Select
        Catch ex As Exception
            ' The caller receives this text in place of the exception, and stopFlag is not raised
            ' on this path.
            msg = "× - 失敗 " & ex.Message
        End Try
        Return msg
    End Function

    Private disposedValue As Boolean    ' 重複する呼び出しを検出するには

    ' このコードは、破棄可能なパターンを正しく実装するために Visual Basic によって追加されました。
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing branch is empty because the class holds nothing to release, so the flag
        ' only records that Dispose has run.
        If Not Me.disposedValue Then
            If disposing Then
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic によって追加されたコードは、
    ' 破棄可能なパターンを正しく実装するために使用されます。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
    End Sub
#End Region

End Class
