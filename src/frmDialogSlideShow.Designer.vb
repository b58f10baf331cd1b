<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogSlideShow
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnMaximize = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnShowLine = New System.Windows.Forms.Button
        Me.pnlLineY = New System.Windows.Forms.Panel
        Me.pnlLineX = New System.Windows.Forms.Panel
        Me.txtJogPosition = New System.Windows.Forms.TextBox
        Me.lblJogPosition = New System.Windows.Forms.Label
        Me.lblJogPage = New System.Windows.Forms.Label
        Me.txtJogPage = New System.Windows.Forms.TextBox
        Me.chkLock = New System.Windows.Forms.CheckBox
        Me.ctlPicInPanel = New ActiveCompass.ctlPicInPanel
        Me.chkFixXYratio = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(630, 611)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(57, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnMaximize
        '
        Me.btnMaximize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMaximize.Location = New System.Drawing.Point(138, 611)
        Me.btnMaximize.Name = "btnMaximize"
        Me.btnMaximize.Size = New System.Drawing.Size(57, 23)
        Me.btnMaximize.TabIndex = 5
        Me.btnMaximize.Text = "最大化"
        Me.btnMaximize.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Location = New System.Drawing.Point(567, 611)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(57, 23)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Text = "次へ"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Location = New System.Drawing.Point(504, 611)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(57, 23)
        Me.btnBack.TabIndex = 6
        Me.btnBack.Text = "戻る"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnShowLine
        '
        Me.btnShowLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowLine.Location = New System.Drawing.Point(75, 611)
        Me.btnShowLine.Name = "btnShowLine"
        Me.btnShowLine.Size = New System.Drawing.Size(57, 23)
        Me.btnShowLine.TabIndex = 4
        Me.btnShowLine.Text = "十字線"
        Me.btnShowLine.UseVisualStyleBackColor = True
        '
        'pnlLineY
        '
        Me.pnlLineY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLineY.Location = New System.Drawing.Point(595, 499)
        Me.pnlLineY.Name = "pnlLineY"
        Me.pnlLineY.Size = New System.Drawing.Size(28, 69)
        Me.pnlLineY.TabIndex = 9
        Me.pnlLineY.Visible = False
        '
        'pnlLineX
        '
        Me.pnlLineX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLineX.Location = New System.Drawing.Point(595, 424)
        Me.pnlLineX.Name = "pnlLineX"
        Me.pnlLineX.Size = New System.Drawing.Size(28, 69)
        Me.pnlLineX.TabIndex = 10
        Me.pnlLineX.Visible = False
        '
        'txtJogPosition
        '
        Me.txtJogPosition.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJogPosition.Location = New System.Drawing.Point(14, 613)
        Me.txtJogPosition.Name = "txtJogPosition"
        Me.txtJogPosition.Size = New System.Drawing.Size(55, 19)
        Me.txtJogPosition.TabIndex = 3
        '
        'lblJogPosition
        '
        Me.lblJogPosition.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJogPosition.AutoSize = True
        Me.lblJogPosition.Location = New System.Drawing.Point(-18, 616)
        Me.lblJogPosition.Name = "lblJogPosition"
        Me.lblJogPosition.Size = New System.Drawing.Size(29, 12)
        Me.lblJogPosition.TabIndex = 2
        Me.lblJogPosition.Text = "位置"
        '
        'lblJogPage
        '
        Me.lblJogPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJogPage.AutoSize = True
        Me.lblJogPage.Location = New System.Drawing.Point(423, 616)
        Me.lblJogPage.Name = "lblJogPage"
        Me.lblJogPage.Size = New System.Drawing.Size(17, 12)
        Me.lblJogPage.TabIndex = 0
        Me.lblJogPage.Text = "頁"
        '
        'txtJogPage
        '
        Me.txtJogPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJogPage.Location = New System.Drawing.Point(443, 613)
        Me.txtJogPage.Name = "txtJogPage"
        Me.txtJogPage.Size = New System.Drawing.Size(55, 19)
        Me.txtJogPage.TabIndex = 1
        '
        'chkLock
        '
        Me.chkLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLock.AutoSize = True
        Me.chkLock.Location = New System.Drawing.Point(201, 615)
        Me.chkLock.Name = "chkLock"
        Me.chkLock.Size = New System.Drawing.Size(77, 16)
        Me.chkLock.TabIndex = 12
        Me.chkLock.Text = "大きさ固定"
        Me.chkLock.UseVisualStyleBackColor = True
        '
        'ctlPicInPanel
        '
        Me.ctlPicInPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlPicInPanel.Location = New System.Drawing.Point(0, 0)
        Me.ctlPicInPanel.Name = "ctlPicInPanel"
        Me.ctlPicInPanel.Size = New System.Drawing.Size(687, 634)
        Me.ctlPicInPanel.TabIndex = 11
        '
        'chkFixXYratio
        '
        Me.chkFixXYratio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFixXYratio.AutoSize = True
        Me.chkFixXYratio.Location = New System.Drawing.Point(295, 615)
        Me.chkFixXYratio.Name = "chkFixXYratio"
        Me.chkFixXYratio.Size = New System.Drawing.Size(84, 16)
        Me.chkFixXYratio.TabIndex = 13
        Me.chkFixXYratio.Text = "縦横比固定"
        Me.chkFixXYratio.UseVisualStyleBackColor = True
        '
        'frmDialogSlideShow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 634)
        Me.Controls.Add(Me.chkFixXYratio)
        Me.Controls.Add(Me.chkLock)
        Me.Controls.Add(Me.lblJogPage)
        Me.Controls.Add(Me.txtJogPage)
        Me.Controls.Add(Me.lblJogPosition)
        Me.Controls.Add(Me.txtJogPosition)
        Me.Controls.Add(Me.btnShowLine)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnMaximize)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pnlLineX)
        Me.Controls.Add(Me.pnlLineY)
        Me.Controls.Add(Me.ctlPicInPanel)
        Me.Name = "frmDialogSlideShow"
        Me.Text = "frmDialogSlideShow"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ctlPicInPanel As ActiveCompass.ctlPicInPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnMaximize As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnShowLine As System.Windows.Forms.Button
    Friend WithEvents pnlLineY As System.Windows.Forms.Panel
    Friend WithEvents pnlLineX As System.Windows.Forms.Panel
    Friend WithEvents txtJogPosition As System.Windows.Forms.TextBox
    Friend WithEvents lblJogPosition As System.Windows.Forms.Label
    Friend WithEvents lblJogPage As System.Windows.Forms.Label
    Friend WithEvents txtJogPage As System.Windows.Forms.TextBox
    Friend WithEvents chkLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkFixXYratio As System.Windows.Forms.CheckBox
End Class
