Imports System.IO
Imports System.Data.OleDb
Imports System.Text

''' <summary>
''' Serves as a menu window for a frmCompass parent, listing either compass entries to open (target
''' "menu") or runnable entries executed through clsTBasic (target "TBasic"). Load fills tblMaster
''' over the parent's connection and picks a language from the parent's mode setting. It then
''' applies position, size, record-window and top-most settings read through getCompassValue, using
''' keys in that language. btnOpen either opens a nested frmCompass modally or runs the selected
''' entry, locking and unlocking controls around the run, while btnStop raises clsTB.stopFlag. The
''' record window frmChild is created on load and disposed with clsTB on closing.
''' ApplicationExitFlag and restartFlag, which live outside this class, decide whether the form
''' reappears, closes or is rebuilt.
''' </summary>
Public Class frmMenu

#Region "定数・変数"
    '呼び出し元フォーム
    Public frmParent As frmCompass
    '呼び出し元 'menu' or 'TBasic'
    Public target As String
    'タイトル文字
    Public titleText As String

    '画面IO用クラス
    Public clsTB As clsTBasic

    '情報表示用フォーム
    Public frmChild As frmDialogResultList

    '翻訳・多言語対応用　参照言語名
    Public language As String
#End Region

    Sub New(ByRef frmParent As frmCompass, _
            ByVal target As String, _
            ByVal titleText As String)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.frmParent = frmParent
        Me.target = target
        Me.titleText = titleText
    End Sub

#Region "フォーム初期化"
    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'コンポーネント初期値
        adpTblMaster.Connection.ConnectionString = frmParent.cn.ConnectionString
        ' The adapter takes the parent's connection string before Fill, so the grids show the same
        ' database the parent reads its settings from.
        adpTblMaster.Fill(Me.dstCompass.tblMaster)

        'プロダクトバージョン
        Dim fv As FileVersionInfo = _
            FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)

        statuslabel1.Text = "【" & frmParent.compassTitle & "】"

        '記録フォーム
        frmChild = New frmDialogResultList

        'キーワード
        Dim keyTitle As String
        Dim keyPos As String
        Dim keySize As String
        '言語判定
        If frmParent.getCompassValue("モード") = "プログラム" Then
            ' Japanese is chosen when the Japanese mode key holds either the program or the
            ' table-of-contents value, and English only when "mode" is "program". Otherwise
            ' language stays empty. In that case the key lookups below still use English names,
            ' because they test language <> "jpn", but the English captions are skipped because
            ' they test = "eng".
            language = "jpn"
        ElseIf frmParent.getCompassValue("モード") = "目次" Then
            language = "jpn"
        ElseIf frmParent.getCompassValue("mode") = "program" Then
            language = "eng"
        End If

        ' Any target other than these two leaves clsTB Nothing and the binding filters as
        ' designed.
        Select Case target
            Case "menu"
                'メニュー画面の場合
                menuitem1.Visible = False
                menuitem3.Visible = True
                ' Above licence level zero the third menu item is relabelled as changing the key;
                ' in English mode this caption is overwritten again further down.
                If frmParent.licenceLevel > 0 Then
                    menuitem3.Text = "ライセンスキーの変更"
                End If

                btnStop.Visible = False

                ' Menu mode never runs entries, so there is no clsTBasic, and btnStop, the only
                ' other user of clsTB here, is hidden.
                clsTB = Nothing

                ' The master list shows only rows whose bunrui is 'compass' here, or 'exe' in
                ' TBasic mode; the detail bindings start unfiltered until txtTitle changes.
                bndTblMaster.Filter = "bunrui = '" & "compass" & "'"
                bndTblMaster2.Filter = ""
                bndTblMaster3.Filter = ""

            Case "TBasic"
                'TBasic画面の場合
                clsTB = New clsTBasic(Me)
                menuitem1.Visible = True
                menuitem3.Visible = True
                If frmParent.licenceLevel > 0 Then
                    menuitem3.Text = "ライセンスキーの変更"
                End If

                btnStop.Visible = True

                bndTblMaster.Filter = "bunrui = '" & "exe" & "'"
                bndTblMaster2.Filter = ""
                bndTblMaster3.Filter = ""
        End Select

        'フォームタイトル
        Select Case frmParent.licenceLevel
            Case 0
                Me.Text = "Active Compass " & Mid(fv.ProductVersion, 1, 5) & If(language = "eng", " (Invalid Licence)", " (ライセンス未入力)")
            Case 1
                Me.Text = "Active Compass " & Mid(fv.ProductVersion, 1, 5) & If(language = "eng", " (Test Licence)", " (評価用ライセンス)")
            Case 2, 3, 9
                Me.Text = "Active Compass " & Mid(fv.ProductVersion, 1, 5) & "  (S/N " & frmParent.licenceNumber & ")"
        End Select

        '英語表記
        If language = "eng" Then
            ' These captions are applied only when language is exactly "eng", including the two
            ' buttons on the record window.
            btnClose.Text = "close"
            btnStop.Text = "stop"
            btnOpen.Text = "start"
            btnEdit.Text = "edit"
            btnReload.Text = "reload"
            frmChild.btnClear.Text = "clear"
            frmChild.btnClose.Text = "close"
            menuitem1.Text = "show record form"
            menuitem2.Text = "show command list"
            menuitem3.Text = "input licencekey"
            menuitem4.Text = "reload"
            menuitem5.Text = "open directory"
            menuitem6.Text = "show sample program"
            menuitem7.Text = "update program"
            chkTopMost.Text = "Form top most"
        End If

        'メニュー画面表示位置
        keyPos = If(language <> "jpn", "display_position", "表示位置")
        ' Only the first space-separated token of the position setting is used. The screen is
        ' chosen here, before the size block below reads scr.WorkingArea.
        If frmParent.getCompassValue(keyPos) <> "" Then
            setScreen(frmParent.getCompassValue(keyPos).Split(" ")(0))
        End If

        'メニュー画面サイズ
        keySize = If(language <> "jpn", "set_size", "サイズ設定")

        keyTitle = If(language <> "jpn", "max", "最大")
        If frmParent.getCompassValue(keySize) <> "" Then
            ' The size setting is "width height", and either token may be the language's word for
            ' maximum. For example, "max 600" gives the full working-area width and a height of
            ' 600. Other tokens convert implicitly to integers, so a non-numeric token throws, as
            ' does a setting with only one token when index 1 is read.
            If frmParent.getCompassValue(keySize).Split(" ")(0) = keyTitle Then
                Me.Width = scr.WorkingArea.Width
            Else
                Me.Width = frmParent.getCompassValue(keySize).Split(" ")(0)
            End If
            If frmParent.getCompassValue(keySize).Split(" ")(1) = keyTitle Then
                Me.Height = scr.WorkingArea.Height
            Else
                Me.Height = frmParent.getCompassValue(keySize).Split(" ")(1)
            End If
        End If

        '表示位置
        keyPos = If(language <> "jpn", "display_position", "表示位置")
        If frmParent.getCompassValue(keyPos) <> "" Then
            ' The same position setting serves twice: above to choose the screen, here to place
            ' this form.
            setFormLocation(Me, frmParent.getCompassValue(keyPos).Split(" ")(0))
        End If

        '記録フォームサイズ
        keySize = If(language <> "jpn", "set_record_form_size", "記録フォームサイズ設定")
        If frmParent.getCompassValue(keySize) <> "" Then
            ' Both tokens are required and must be numeric; they convert implicitly to the Size
            ' arguments.
            frmChild.Size = New Size(frmParent.getCompassValue(keySize).Split(" ")(0), frmParent.getCompassValue(keySize).Split(" ")(1))
        End If

        '記録フォーム表示
        keyPos = If(language <> "jpn", "display_record_form", "記録フォーム表示")
        keyTitle = If(language <> "jpn", " - record", " - 記録")
        Dim keyPosCnt = If(language <> "jpn", "center", "中央")
        ' With the record-window setting present, the window is shown at the named position.
        ' Without it, the window stays hidden but is still placed at the screen centre, so
        ' menuitem1 can later show it in a defined place.
        If frmParent.getCompassValue(keyPos) <> "" Then
            frmChild.Text = frmParent.compassTitle & keyTitle
            frmChild.Visible = True
            setScreen(frmParent.getCompassValue(keyPos).Split(" ")(0))
            setFormLocation(frmChild, frmParent.getCompassValue(keyPos).Split(" ")(0))

        Else
            'デフォルトは画面中央にする
            setScreen(keyPosCnt)
            setFormLocation(frmChild, keyPosCnt)
            frmChild.Text = frmParent.compassTitle & keyTitle
        End If

        If frmParent.debug = False Then
            ' Outside debug mode pnlHide is collapsed to zero width, hiding its contents.
            pnlHide.Width = 0
        End If

        '常に手前に表示
        keyPos = If(language <> "jpn", "always_top", "常に手前に表示")
        keyTitle = If(language <> "jpn", "yes", "○")
        ' Only an exact match with the language's yes word ("yes" or "○") turns top-most on. Any
        ' other value, including empty, turns it off on both forms and both check boxes, so the
        ' two windows start alike. Setting Checked raises chkTopMost_CheckedChanged, which
        ' reassigns the same TopMost value.
        If frmParent.getCompassValue(keyPos) = keyTitle Then
            Me.TopMost = True
            frmChild.TopMost = True
            Me.chkTopMost.Checked = True
            frmChild.chkTopMost.Checked = True
        Else
            Me.TopMost = False
            frmChild.TopMost = False
            Me.chkTopMost.Checked = False
            frmChild.chkTopMost.Checked = False
        End If
    End Sub
#End Region

#Region "画面操作"
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        '空の場合
        If txtTitle.Text = "" Then
            Exit Sub
        End If

        Select Case target
            Case "menu"
                'メインフォーム(目次)
                'フォーム閉じて次を開く
                Dim st As String
                ' The nested file resolves to compassDir\<detail>\compass.txt, e.g. detail "tools"
                ' gives compassDir\tools\compass.txt.
                st = Path.Combine(frmParent.compassDir, txtDetail.Text())
                st = Path.Combine(st, "compass.txt")
                Using m As New frmCompass(st, txtTitle.Text())
                    ' The menu hides during the modal child and comes back only if the child left
                    ' ApplicationExitFlag False; otherwise it closes.
                    Me.Visible = False
                    m.ShowDialog()
                    If ApplicationExitFlag = False Then
                        Me.Visible = True
                    Else
                        Me.Close()
                    End If
                End Using

            Case "TBasic"
                'クラス実行画面
                '実行中モードへ変更
                switch_to_start_mode()

                'クラス実行
                Try
                    clsTB.run(txtTitle.Text())
                Catch ex As Exception
                    ' When the forms are top-most, they are lowered before the error box so it is
                    ' not hidden behind them, then raised again.
                    If Me.TopMost Then
                        Me.TopMost = False
                        frmChild.TopMost = False
                        MsgBox(ex.Message)
                        Me.TopMost = True
                        frmChild.TopMost = True
                    Else
                        MsgBox(ex.Message)
                    End If

                End Try

                '停止フラグがTrueの場合、when_stoppedを実行する
                If Not clsTB Is Nothing Then
                    ' The flag is cleared before the stop handler runs, so that handler sees
                    ' stopFlag False. It runs once, and any error it raises is swallowed.
                    If clsTB.stopFlag = True Then
                        clsTB.stopFlag = False
                        Try
                            If language = "jpn" Then
                                clsTB.run("停止時")
                            Else
                                clsTB.run("when_stopped")
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If

                '停止中モードへ変更
                If ApplicationExitFlag = False Then
                    ' If ApplicationExitFlag was set during the run, the form closes instead of
                    ' unlocking.
                    switch_to_stop_mode()

                    '自フォームを手前に表示する
                    Me.Activate()

                Else
                    Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Disables everything that could start another run, reload, or change the licence while one is
    ''' running, and greys both grids. Focus moves to the check box because the focused btnOpen is
    ''' about to be disabled. switch_to_stop_mode reverses exactly this control list, so the two
    ''' must change together.
    ''' </summary>
    Private Sub switch_to_start_mode()
        '実行中に利用できるコントロールを有効化する
        btnStop.Enabled = True

        '実行中に利用できないコントロールを無効化する
        btnOpen.Enabled = False
        btnClose.Enabled = False
        btnReload.Enabled = False
        grdMaster.Enabled = False
        grdContents.Enabled = False
        menuitem3.Enabled = False
        menuitem4.Enabled = False
        menuitem7.Enabled = False
        chkTopMost.Focus()

        'グリッドの背景色を変更する
        grdMaster.BackgroundColor = Color.LightGray
        grdMaster.DefaultCellStyle.BackColor = Color.LightGray
        grdContents.BackgroundColor = Color.LightGray
        grdContents.DefaultCellStyle.BackColor = Color.LightGray
    End Sub

    ''' <summary>
    ''' Called when a run ends and also directly from btnStop_Click, so controls unlock as soon as
    ''' stop is pressed.
    ''' </summary>
    Private Sub switch_to_stop_mode()
        '停止中に利用できないコントロールを無効化する
        btnStop.Enabled = False

        '停止中に利用できるコントロールを有効化する
        btnOpen.Enabled = True
        btnClose.Enabled = True
        btnReload.Enabled = True
        grdMaster.Enabled = True
        grdContents.Enabled = True
        menuitem3.Enabled = True
        menuitem4.Enabled = True
        menuitem7.Enabled = True
        btnOpen.Focus()

        'グリッドの背景色を変更する
        grdMaster.BackgroundColor = Color.White
        grdMaster.DefaultCellStyle.BackColor = Color.White
        grdContents.BackgroundColor = Color.White
        grdContents.DefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        ' clsTB is Nothing in menu mode, but btnStop is hidden there, so this handler is reached
        ' only in TBasic mode.
        clsTB.stopFlag = True
        switch_to_stop_mode()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub grdMaster_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMaster.CellContentClick

    End Sub
    Private Sub grdMaster_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMaster.CellDoubleClick
        ' Going through PerformClick applies btnOpen's empty-title check, and does nothing while
        ' btnOpen is disabled during a run.
        btnOpen.PerformClick()
    End Sub

    Private Sub grdMaster_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMaster.KeyDown
        'エンターキーもしくはスペースキー押下の場合、ダブルクリック動作と同様
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Space Then
            btnOpen.PerformClick()
            ' Handled suppresses the grid's own Enter handling, which would move the current row
            ' down before opening.
            e.Handled = True
            Me.grdMaster.Focus()
        End If
    End Sub


    Private Sub menuitem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem1.Click
        frmChild.Visible = True
        frmChild.Activate()
    End Sub

    Private Sub menuitem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem2.Click
        'コマンド一覧取得
        Dim strCmd As String
        ' The command list comes from an embedded resource. While this form is top-most, TopMost
        ' is dropped during ShowDialog so the large dialog is not covered.
        strCmd = My.Resources.txtTemplate

        Using m As New frmDialogInputText(strCmd, True, True, False)
            '大きな画面に変更する
            m.Size = New Point(800, 800)
            m.moveFormAtCursorPosition()
            m.txtContents.SelectionStart = 0

            '常に手前に表示の場合は一時的に解除して表示する
            If Me.TopMost = True Then
                Me.TopMost = False
                m.ShowDialog()
                Me.TopMost = True
            Else
                m.ShowDialog()
            End If
        End Using
    End Sub

    Private Sub menuitem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem3.Click
        ' Licence entry stops at the first failure: format and hash check, expiry check, online
        ' check, then saving to tblSetting and restarting. Cancel skips all of it.
        Using fm As New frmDialogInputText("ライセンスキーを入力して下さい", False, False, False)
            setFormLocation(fm, "中央")
            fm.ShowDialog()
            If fm.DialogResult <> DialogResult.Cancel Then

                'ライセンスバージョンの取得
                Dim licenceVer As String
                frmParent.cn.Open()
                Using dbcmd As New OleDbCommand( _
                    "SELECT content FROM tblSetting WHERE title = 'licence_ver'", frmParent.cn)
                    ' The parent's shared connection is opened only around this single query and
                    ' closed again. ExecuteScalar.ToString throws if no licence_ver row exists.
                    licenceVer = dbcmd.ExecuteScalar.ToString()
                End Using
                frmParent.cn.Close()

                '入力されたライセンスキー
                Dim t As String
                t = fm.txtContents.Text

                'ハッシュ化して照らし合わせる
                Dim keyhash As String
                ' Characters 1–6 of the key, plus "-compass" and the stored licence version, are
                ' hashed and compared with characters 8–15. Character 7 is never checked.
                keyhash = HashFromText(Mid(t, 1, 6) & "-compass" & licenceVer)

                'ライセンスが無効な場合
                Dim expFlag As Boolean = False
                If keyhash <> Mid(t, 8, 8) Then
                    MsgBox("入力されたライセンスキーは無効です。")
                    Exit Sub
                End If

                '有効期限をチェックする
                Dim dt1, dt2 As Date
                Dim expYear As Integer
                Dim term As Integer
                ' Characters 3–6 are read as a year Y, and the key is valid until 31 March of Y+1.
                ' On that day term is zero and still passes; non-numeric characters throw on
                ' conversion.
                expYear = Mid(t, 3, 4) + 1
                dt1 = New DateTime(expYear, 3, 31)
                dt2 = Today.Date
                term = dt1.Subtract(dt2).Days

                If term < 0 Then
                    MsgBox("このライセンスキーは有効期限を過ぎています。" & vbCrLf & _
                           "有効なライセンスキーを入力して下さい。")
                    Exit Sub
                End If

                'WEBのデータと比較する
                Dim strCheckPCName As String
                ' The computer name goes online only as its HashFromText value, together with key
                ' characters 1–6.
                strCheckPCName = HashFromText(My.Computer.Name)

                Dim strTxt As String
                ' checkFlag starts True and nothing changes it, so the online check always runs.
                Dim checkFlag As Boolean = True

                If checkFlag = True Then

                    ' The check page is opened in the browser dialog, then any old licence.txt in
                    ' the current directory is removed. After a fixed five-second wait, the
                    ' per-key text file is downloaded into licence.txt. A download error is
                    ' ignored, and the missing file then counts as failure.
                    Using fb = New frmDialogWebBrowser()

                        fb.OpenURL("http://licence.example/licence/check.cgi?number=" & _
                                   Mid(t, 1, 6) & "&pcname=" & strCheckPCName)

                        deleteFile("licence.txt")
                        VBIB32.Sleep(5000)

                        Try
                            getFileHTTP("http://licence.example/licence/" & Mid(t, 1, 6) & ".txt", _
                                        "licence.txt")

                        Catch ex As Exception
                            'タイムアウトの場合、通信環境が悪いと判断する

                        End Try

                        '読込結果
                        If File.Exists("licence.txt") = False Then

                            expFlag = True 'ファイルが存在しない場合

                        Else

                            '存在する場合
                            Dim srCheck As New StreamReader( _
                               "licence.txt", Encoding.GetEncoding("shift_jis"))
                            strTxt = srCheck.ReadToEnd()
                            srCheck.Close()

                            ' The download passes only if its text, with CR and LF removed and
                            ' trimmed, equals the hashed computer name. The temporary file is
                            ' deleted only on success.
                            If strCheckPCName <> Trim(strTxt.Replace(vbCr, "").Replace(vbLf, "")) Then
                                '値がPC名と異なる場合

                                expFlag = True

                            Else
                                'PC名と一致する場合、一時ファイルを削除する
                                deleteFile("licence.txt")

                            End If

                        End If

                    End Using

                End If

                If expFlag = True Then
                    MsgBox("ライセンスキーの認証に失敗しました。")
                    Exit Sub
                End If

                ' The settings are written over a separate connection built from the adapter's
                ' connection string. The old key is read into oldkey before being overwritten. t
                ' is then reused for the computer name and for Today, which converts implicitly to
                ' a string.
                Using cn2 As New OleDbConnection(adpTblMaster.Connection.ConnectionString)

                    cn2.Open()

                    'DBへ保存する
                    Dim oldkey As String = ""
                    Using dbcmd As New OleDbCommand("SELECT content FROM tblSetting WHERE title = 'licence_key'", cn2)
                        oldkey = dbcmd.ExecuteScalar.ToString()
                    End Using
                    Using dbcmd As New OleDbCommand("UPDATE tblSetting SET content = ? WHERE title = 'licence_key'", cn2)
                        dbcmd.Parameters.AddWithValue("@content", t)
                        dbcmd.ExecuteNonQuery()
                    End Using

                    t = My.Computer.Name
                    Using dbcmd As New OleDbCommand("UPDATE tblSetting SET content = ? WHERE title = 'pcname'", cn2)
                        dbcmd.Parameters.AddWithValue("@content", t)
                        dbcmd.ExecuteNonQuery()
                    End Using

                    t = Today
                    Using dbcmd As New OleDbCommand("UPDATE tblSetting SET content = ? WHERE title = 'date_activated'", cn2)
                        dbcmd.Parameters.AddWithValue("@content", t)
                        dbcmd.ExecuteNonQuery()
                    End Using

                    cn2.Close()

                    MsgBox("ライセンスキーの認証に成功しました。Active Compassを再起動します。")

                    'アプリケーションを再起動する
                    System.Diagnostics.Process.Start(Application.ExecutablePath, """" & frmParent.compassPath & """ " & frmParent.compassTitle)

                    'アプリケーション終了フラグをON
                    ApplicationExitFlag = True

                    Me.Close()
                End Using

            End If
        End Using
    End Sub

    Private Sub menuitem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem4.Click
        ' Shares btnReload's handler via PerformClick, so it is inert while reload is disabled.
        btnReload.PerformClick()
    End Sub

    Private Sub menuitem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem5.Click
        openDocument(frmParent.compassDir)
    End Sub

    Private Sub menuitem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem6.Click
        'サンプル一覧
        Dim strCmd As String
        strCmd = My.Resources.txtSample

        Using m As New frmDialogInputText(strCmd, True, True, False)
            '大きな画面に変更する
            m.Size = New Point(800, 800)
            m.moveFormAtCursorPosition()
            m.txtContents.SelectionStart = 0

            '常に手前に表示の場合は一時的に解除して表示する
            If Me.TopMost = True Then
                Me.TopMost = False
                m.ShowDialog()
                Me.TopMost = True
            Else
                m.ShowDialog()
            End If
        End Using
    End Sub

    Private Sub statuslabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles statuslabel1.Click

    End Sub
    Private Sub statuslabel1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles statuslabel1.MouseUp
        '右クリック
        If e.Button = MouseButtons.Right Then
            Using m As New frmDialogInputText(statuslabel1.Text, True, False, False)
                m.Width = 500
                m.moveFormAtCursorPosition()
                m.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        bndTblMaster2.MoveFirst()
        ' Shows detail rows for the selected title, excluding comment rows. Single quotes are
        ' doubled so a title such as O'Neil stays valid filter syntax. MoveFirst on both sides
        ' leaves the first matching row current.
        bndTblMaster2.Filter = "title = '" & txtTitle.Text().Replace("'", "''") & "' AND bunrui <> 'comment'"
        bndTblMaster2.MoveFirst()
    End Sub
    Private Sub grdContents_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdContents.CellContentClick

    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        'ソーステキストを編集する
        editSourceFile()
    End Sub
    Private Sub grdContents_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdContents.DoubleClick
        'ソーステキストを編集する
        editSourceFile()
    End Sub
    ''' <summary>
    ''' Menu mode opens the selected entry's compass.txt, the same path btnOpen_Click builds. TBasic
    ''' mode opens the parent's own compass file.
    ''' </summary>
    Private Sub editSourceFile()
        Select Case target
            Case "menu"
                Dim st As String
                st = Path.Combine(frmParent.compassDir, Path.Combine(txtDetail.Text(), "compass.txt"))
                openDocument(st)
            Case "TBasic"
                'TBasicのソースファイルを開いて編集する
                openDocument(frmParent.compassPath)
        End Select
    End Sub

    ''' <summary>
    ''' Copies bndTblMaster2's filter and sort into bndTblMaster3 and walks it row by row, reading
    ''' txtExternal3 at each step. The joined text is shown with the current row's line selected.
    ''' For example, rows "a", "bb" and "c" with the second current give "a\r\nbb\r\nc\r\n",
    ''' strStart 3 and strLength 2.
    ''' </summary>
    Private Sub grdContents_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdContents.MouseUp
        '右クリック
        If e.Button = MouseButtons.Right Then
            Dim txt As String
            txt = ""
            Dim strStart As Long, strLength As Long
            bndTblMaster3.Filter = bndTblMaster2.Filter
            bndTblMaster3.Sort = bndTblMaster2.Sort
            bndTblMaster3.MoveFirst()
            For i As Integer = 0 To bndTblMaster3.Count - 1
                ' The position of bndTblMaster2's current row marks which line to select; if no
                ' index matches, both selection values stay zero.
                If i = bndTblMaster2.IndexOf(bndTblMaster2.Current) Then
                    strStart = txt.Length
                    strLength = txtExternal3.Text.Length
                End If
                txt &= txtExternal3.Text & vbCrLf
                bndTblMaster3.MoveNext()
            Next
            ' Returns bndTblMaster3 to its first row after the walk.
            bndTblMaster3.MoveFirst()

            Using m As New frmDialogInputText(txt, True, True, False)
                m.Size = New Point(800, 400)
                m.moveFormAtCursorPosition()
                m.txtContents.SelectionStart = strStart
                m.txtContents.SelectionLength = strLength

                If Me.TopMost = True Then
                    Me.TopMost = False
                    m.ShowDialog()
                    Me.TopMost = True
                Else
                    m.ShowDialog()
                End If
            End Using
        End If
    End Sub
#End Region

#Region "フォーム終了処理"
    Private Sub frmMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' These disposals also run when btnReload_Click closes the form for a reload.
        If clsTB IsNot Nothing Then
            clsTB.Dispose()
            clsTB = Nothing
        End If

        If frmChild IsNot Nothing Then
            frmChild.Dispose()
            frmChild = Nothing
        End If
    End Sub
#End Region

#Region "その他"
    Private Sub frmMenu_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        '情報表示フォームを親フォームと連動しやすくする
        If frmChild IsNot Nothing Then
            ' Minimising the menu minimises a visible record window, and restoring to normal
            ' restores it. Maximising leaves it alone, and a hidden record window is never
            ' touched.
            If Me.WindowState = FormWindowState.Minimized And frmChild.Visible = True Then
                frmChild.WindowState = FormWindowState.Minimized
            End If
            If Me.WindowState = FormWindowState.Normal And frmChild.Visible = True Then
                frmChild.WindowState = FormWindowState.Normal
            End If

        End If
    End Sub

    'クラス実行中のフォーム再起動
    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click

        '再起動フラグを手動設定
        restartFlag = True

        'フォーム終了 -> FormClosingへ
        Me.Close()
        ' restartFlag is True only while Close raises FormClosing, which has already disposed
        ' clsTB and frmChild by this point.
        Me.Visible = False
        Me.Refresh()

        '再起動フラグを手動解除
        restartFlag = False

        ' The parent re-reads and re-runs its compass file in that order, and only afterwards is
        ' this instance disposed.
        frmParent.ReadCompass()
        frmParent.runCompass()
        Me.Dispose()
    End Sub

    'メニュー画面常に手前に表示
    Private Sub chkTopMost_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged
        ' Only this form's TopMost follows the box; frmChild is not changed here.
        If chkTopMost.Checked Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If
    End Sub

    Private Sub menuitem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuitem7.Click

        '最新版への更新画面を表示する
        Using m As New frmDialogUpgrade(Me)
            ' The upgrade dialog receives this form as its constructor argument.
            m.ShowDialog()
        End Using

    End Sub

#End Region


End Class
