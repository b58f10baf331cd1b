''' <summary>
''' Replaces the ActiveCompass executable in the parent's compassDir with a newer copy, taken either
''' over HTTP or from a local file path, and then offers to restart it. Both handlers run the same
''' steps in the same order: ask for confirmation, get the new file, rename the current executable
''' to the _prev backup, and put the new file in its place. If the final placement fails, the
''' handler moves the backup back. On any caught failure, the handler shows the exception message
''' and resets the title text.
''' </summary>
Public Class frmDialogUpgrade
    ''' <summary>
    ''' Set once in the constructor; its own frmParent supplies compassDir for every path built
    ''' here.
    ''' </summary>
    Dim frmParent As frmMenu

    Sub New(ByVal frm As frmMenu)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frmParent = frm
        Me.TopMost = True
    End Sub

    Private Sub btnHTTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHTTP.Click
        ' The MsgBox result is cast to DialogResult; the OK, Cancel and Yes values are the same in
        ' both enums, so the comparisons below hold.
        Dim ret As DialogResult = CType(MsgBox("下記のアドレスから最新版を取得します。よろしいですか？" + vbCrLf + vbCrLf + txtHTTP.Text, MsgBoxStyle.OkCancel), DialogResult)
        If ret = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Me.Text = "最新版プログラムに更新中 ..."

        ' HTTPでダウンロード開始
        Dim compassDownload As String = System.IO.Path.Combine(frmParent.frmParent.compassDir, "ActiveCompass_download.exe")
        Try
            ' The download goes to a separate file, so a failed download leaves ActiveCompass.exe
            ' untouched.
            getFileHTTP(txtHTTP.Text, compassDownload)
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Text = "ActiveCompassを最新版に更新する"
            Return
        End Try

        ' HTTPでのダウンロードが完了した場合の処理
        Dim strPrev As String = System.IO.Path.Combine(frmParent.frmParent.compassDir, "ActiveCompass_prev.exe")
        Dim strExe As String = System.IO.Path.Combine(frmParent.frmParent.compassDir, "ActiveCompass.exe")
        Try
            ' File.Delete does not throw when the backup is absent, so a first update still
            ' proceeds; if ActiveCompass.exe itself is missing, Move throws and nothing is
            ' replaced.
            System.IO.File.Delete(strPrev)
            System.IO.File.Move(strExe, strPrev)
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Text = "ActiveCompassを最新版に更新する"
            Return
        End Try

        Try
            System.IO.File.Move(compassDownload, strExe)
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Puts the backup back so the executable path is not left empty; an exception from
            ' this Move is not caught here.
            System.IO.File.Move(strPrev, strExe)
            Me.Text = "ActiveCompassを最新版に更新する"
            Return
        End Try

        ret = CType(MsgBox("更新を完了しました。Active Compassを再起動しますか", MsgBoxStyle.YesNo), DialogResult)
        If ret = Windows.Forms.DialogResult.Yes Then
            ' Launches the newly placed executable, then exits this instance.
            System.Diagnostics.Process.Start(strExe)
            Application.Exit()
        End If
    End Sub

    Private Sub btnLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocal.Click
        Dim ret As DialogResult = CType(MsgBox("下記のアドレスから最新版を取得します。よろしいですか？" + vbCrLf + vbCrLf + txtLocal.Text, MsgBoxStyle.OkCancel), DialogResult)
        If ret = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Me.Text = "最新版プログラムに更新中 ..."

        ' Checked before the current executable is renamed, so a wrong path aborts with nothing
        ' changed.
        If System.IO.File.Exists(txtLocal.Text) = False Then
            MsgBox("指定されたアドレスの最新版プログラムが見つかりません", MsgBoxStyle.OkOnly)
            Me.Text = "ActiveCompassを最新版に更新する"
            Return
        End If

        Dim strPrev As String = System.IO.Path.Combine(frmParent.frmParent.compassDir, "ActiveCompass_prev.exe")
        Dim strExe As String = System.IO.Path.Combine(frmParent.frmParent.compassDir, "ActiveCompass.exe")
        Try
            System.IO.File.Delete(strPrev)
            System.IO.File.Move(strExe, strPrev)
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Text = "ActiveCompassを最新版に更新する"
            Return
        End Try

        Try
            ' Copy rather than Move keeps the source file; the target name is free because the old
            ' executable was just moved to the backup.
            System.IO.File.Copy(txtLocal.Text, strExe)
        Catch ex As Exception
            MsgBox(ex.Message)
            System.IO.File.Move(strPrev, strExe)
            Me.Text = "ActiveCompassを最新版に更新する"
            Return
        End Try

        ret = CType(MsgBox("更新を完了しました。Active Compassを再起動しますか", MsgBoxStyle.YesNo), DialogResult)
        If ret = Windows.Forms.DialogResult.Yes Then
            System.Diagnostics.Process.Start(strExe)
            Application.Exit()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
