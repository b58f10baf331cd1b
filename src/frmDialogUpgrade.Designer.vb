<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogUpgrade
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtHTTP = New System.Windows.Forms.TextBox()
        Me.lblHTTP = New System.Windows.Forms.Label()
        Me.lblLocal = New System.Windows.Forms.Label()
        Me.txtLocal = New System.Windows.Forms.TextBox()
        Me.btnHTTP = New System.Windows.Forms.Button()
        Me.btnLocal = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtHTTP
        '
        Me.txtHTTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHTTP.Location = New System.Drawing.Point(122, 59)
        Me.txtHTTP.Name = "txtHTTP"
        Me.txtHTTP.Size = New System.Drawing.Size(527, 19)
        Me.txtHTTP.TabIndex = 0
        Me.txtHTTP.Text = "http://www.updates.example/release/sample/app/app.exe"
        '
        'lblHTTP
        '
        Me.lblHTTP.AutoSize = True
        Me.lblHTTP.Location = New System.Drawing.Point(10, 62)
        Me.lblHTTP.Name = "lblHTTP"
        Me.lblHTTP.Size = New System.Drawing.Size(94, 12)
        Me.lblHTTP.TabIndex = 1
        Me.lblHTTP.Text = "webサイトから取得"
        '
        'lblLocal
        '
        Me.lblLocal.AutoSize = True
        Me.lblLocal.Location = New System.Drawing.Point(10, 104)
        Me.lblLocal.Name = "lblLocal"
        Me.lblLocal.Size = New System.Drawing.Size(106, 12)
        Me.lblLocal.TabIndex = 3
        Me.lblLocal.Text = "共有フォルダから取得"
        '
        'txtLocal
        '
        Me.txtLocal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocal.Location = New System.Drawing.Point(122, 101)
        Me.txtLocal.Name = "txtLocal"
        Me.txtLocal.Size = New System.Drawing.Size(527, 19)
        Me.txtLocal.TabIndex = 2
        Me.txtLocal.Text = "\\192.168.0.1\activecompass\activecompass.exe"
        '
        'btnHTTP
        '
        Me.btnHTTP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHTTP.Location = New System.Drawing.Point(668, 57)
        Me.btnHTTP.Name = "btnHTTP"
        Me.btnHTTP.Size = New System.Drawing.Size(106, 23)
        Me.btnHTTP.TabIndex = 4
        Me.btnHTTP.Text = "更新を実行"
        Me.btnHTTP.UseVisualStyleBackColor = True
        '
        'btnLocal
        '
        Me.btnLocal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLocal.Location = New System.Drawing.Point(668, 99)
        Me.btnLocal.Name = "btnLocal"
        Me.btnLocal.Size = New System.Drawing.Size(106, 23)
        Me.btnLocal.TabIndex = 5
        Me.btnLocal.Text = "更新を実行"
        Me.btnLocal.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(349, 135)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(115, 28)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 8)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(763, 38)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = "更新を実行すると、現在起動しているActiveCompass.exeファイルはActiveCompass_prev" & _
            ".exeとなり、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しく取得したファイルがActiveC" & _
            "ompass.exeに置き換わります。"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmDialogUpgrade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 168)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnLocal)
        Me.Controls.Add(Me.btnHTTP)
        Me.Controls.Add(Me.lblLocal)
        Me.Controls.Add(Me.txtLocal)
        Me.Controls.Add(Me.lblHTTP)
        Me.Controls.Add(Me.txtHTTP)
        Me.Name = "frmDialogUpgrade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ActiveCompassを最新版に更新する"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents txtHTTP As System.Windows.Forms.TextBox
    Friend WithEvents lblHTTP As System.Windows.Forms.Label
    Friend WithEvents lblLocal As System.Windows.Forms.Label
    Friend WithEvents txtLocal As System.Windows.Forms.TextBox
    Friend WithEvents btnHTTP As System.Windows.Forms.Button
    Friend WithEvents btnLocal As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
