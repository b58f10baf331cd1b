''' <summary>
''' Runs one script command against the parent interpreter's forms, choosing the action from cmds(0)
''' in either its Japanese or English spelling. It records lines into the child form's results list,
''' copies that list into a variable, shows or clears the record form, and dumps all variables. It
''' also forwards axis, plot-mode, plot-size and data calls to the child form. All UI access goes
''' through clsParent.frmParent, so that form and its child must exist before run is called. The
''' result is a status string: ○ on success, × with the exception text on failure, and empty for
''' unmatched commands and for the axis and plot cases.
''' </summary>
Public Class clsRecordForm
    Implements System.IDisposable

    Dim clsParent As clsTBasic

    Sub New(ByVal clsParent As clsTBasic)

        Me.clsParent = clsParent

    End Sub

    Public Function run(ByVal cmds() As String, ByVal cmdText As String) As String
        Dim strOutMsg As String = ""
        ' Any exception, such as a missing argument, ends the command with a × line.
        Try
            Select Case cmds(0)
                Case "記録", "record"   '記録

                    Dim strData As String = ""

                    ' Tokens after the verb are joined with no separator, and placeholders become
                    ' control characters, so the tokens "a(TAB)" and "b" record "a", a tab, then
                    ' "b".
                    For index As Integer = 1 To cmds.Length - 1
                        Dim strTemp As String = cmds(index)
                        strTemp = Replace(strTemp, "(TAB)", vbTab)
                        strTemp = Replace(strTemp, "(CR)", vbCr)
                        strTemp = Replace(strTemp, "(LF)", vbLf)
                        strTemp = Replace(strTemp, "(CRLF)", vbCrLf)
                        strData = strData & strTemp
                    Next

                    clsParent.frmParent.frmChild.lstResults.Items.Add(strData)
                    ' Selecting the last index keeps the newest record selected after each add.
                    clsParent.frmParent.frmChild.lstResults.SelectedIndex = clsParent.frmParent.frmChild.lstResults.Items.Count - 1

                    strOutMsg = "○ - 成功 " & cmds(0)

                Case "記録データ取得", "get_record_data"   '記録取得
                    ' Parentheses are stripped so "(x)" and "x" name the same variable, and single
                    ' quotes are doubled to keep the filter expression valid.
                    Dim strName As String = cmds(1).Replace("(", "").Replace(")", "")
                    clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val' AND title = '" & strName.Replace("'", "''") & "'"     '検索条件

                    Dim lst As Object = clsParent.frmParent.frmChild.lstResults.Items
                    Dim strResult As String = ""
                    ' Every item is followed by CRLF, so the items "a" and "b" store "a" CRLF "b"
                    ' CRLF.
                    For index As Integer = 0 To lst.Count - 1
                        strResult = strResult & lst(index) & vbCrLf
                    Next

                    clsParent.setValue(strName, strResult)

                    strOutMsg = "○ - 成功 " & cmds(0)

                Case "記録フォーム表示", "showrecordform"   '記録フォーム表示
                    clsParent.frmParent.frmChild.Text = clsParent.frmParent.frmParent.compassTitle & " - 記録"
                    clsParent.frmParent.frmChild.Visible = True       '結果リスト表示

                    ' The same first argument is passed to both the screen and the placement
                    ' calls.
                    setScreen(cmds(1))
                    setFormLocation(clsParent.frmParent.frmChild, cmds(1))

                    strOutMsg = "○ - 成功 " & cmds(0)

                Case "記録フォームクリア", "record_form_clear"   '記録フォームクリア
                    clsParent.frmParent.frmChild.lstResults.Items.Clear()         '記録リストクリア
                    clsParent.frmParent.frmChild.lstMessage.Items.Clear()         '記録リストクリア

                    strOutMsg = "○ - 成功 " & cmds(0)

                Case "全変数記録", "record_variables"
                    ' The loop reads txtTitle3 and txtDetail3 as the current row, so it relies on
                    ' them following the binding position as MoveNext advances; MoveFirst
                    ' afterwards rewinds it, while the 'val' filter stays set.
                    clsParent.frmParent.bndTblMaster3.Filter = "bunrui = 'val'"     '検索条件
                    clsParent.frmParent.bndTblMaster3.MoveFirst()

                    Dim tmp As String
                    For i As Integer = 0 To clsParent.frmParent.bndTblMaster3.Count - 1
                        tmp = clsParent.frmParent.txtTitle3.Text & " = " & clsParent.frmParent.txtDetail3.Text
                        clsParent.frmParent.frmChild.lstResults.Items.Add(tmp)     '記録
                        clsParent.frmParent.bndTblMaster3.MoveNext()       '次へ  
                    Next
                    clsParent.frmParent.bndTblMaster3.MoveFirst()

                    strOutMsg = "○ - 成功 " & cmds(0)

                Case "縦軸セット", "set_y_axis"

                    ' Both branches send the same "first,second" string to setAxisSizeY.
                    If cmds(1) = "log" Then
                        clsParent.frmParent.frmChild.setAxisSizeY(cmds(1) & "," & cmds(2))
                    Else
                        clsParent.frmParent.frmChild.setAxisSizeY(cmds(1) & "," & cmds(2))
                    End If

                Case "横軸セット", "set_x_axis"
                    clsParent.frmParent.frmChild.setAxisSizeX(cmds(1) & "," & cmds(2))

                Case "プロットモード設定", "set_plot_mode"
                    clsParent.frmParent.frmChild.set_plot_mode(cmds(1))

                Case "プロットサイズ設定", "set_plot_size"
                    clsParent.frmParent.frmChild.setPlotSize(cmds(1))


                Case "プロット", "plot"
                    ' A single argument is passed unchanged; otherwise the first two are joined
                    ' with a comma and any further tokens are ignored.
                    If (cmds.Length = 2) Then
                        clsParent.frmParent.frmChild.set_Data(cmds(1))
                        clsParent.frmParent.frmChild.plot_Data()
                    Else
                        clsParent.frmParent.frmChild.set_Data(cmds(1) & "," & cmds(2))
                        clsParent.frmParent.frmChild.plot_Data()
                    End If

            End Select
        Catch ex As Exception
            strOutMsg = "× - 失敗 " & ex.Message
        End Try

        Return strOutMsg

    End Function


#Region " IDisposable Support "

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue is set on the first call, and disposing has no cleanup attached here.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

End Class
