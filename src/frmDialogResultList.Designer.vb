<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogResultList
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
        Me.btnClear = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lstMessage = New System.Windows.Forms.ListBox
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.txtYbottom = New System.Windows.Forms.TextBox
        Me.txtYtop = New System.Windows.Forms.TextBox
        Me.picPlot = New System.Windows.Forms.PictureBox
        Me.txtXright = New System.Windows.Forms.TextBox
        Me.txtXleft = New System.Windows.Forms.TextBox
        Me.lstResults = New System.Windows.Forms.ListBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.chkTopMost = New System.Windows.Forms.CheckBox
        Me.rdbtn_x = New System.Windows.Forms.RadioButton
        Me.rdbtn_y = New System.Windows.Forms.RadioButton
        Me.rdbtn_xy = New System.Windows.Forms.RadioButton
        Me.chkPlotOnly = New System.Windows.Forms.CheckBox
        Me.chkResultsOnly = New System.Windows.Forms.CheckBox
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.picPlot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(12, 15)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 35)
        Me.btnClose.TabIndex = 34
        Me.btnClose.Text = "非表示"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.Location = New System.Drawing.Point(444, 18)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(117, 30)
        Me.btnClear.TabIndex = 36
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 67)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstMessage)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(559, 242)
        Me.SplitContainer1.SplitterDistance = 144
        Me.SplitContainer1.TabIndex = 37
        '
        'lstMessage
        '
        Me.lstMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMessage.FormattingEnabled = True
        Me.lstMessage.ItemHeight = 12
        Me.lstMessage.Location = New System.Drawing.Point(0, 0)
        Me.lstMessage.Name = "lstMessage"
        Me.lstMessage.Size = New System.Drawing.Size(144, 242)
        Me.lstMessage.TabIndex = 36
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.lstResults)
        Me.SplitContainer2.Size = New System.Drawing.Size(411, 242)
        Me.SplitContainer2.SplitterDistance = 262
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.txtXright)
        Me.SplitContainer3.Panel2.Controls.Add(Me.txtXleft)
        Me.SplitContainer3.Size = New System.Drawing.Size(260, 240)
        Me.SplitContainer3.SplitterDistance = 206
        Me.SplitContainer3.TabIndex = 1
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.txtYbottom)
        Me.SplitContainer4.Panel1.Controls.Add(Me.txtYtop)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.picPlot)
        Me.SplitContainer4.Size = New System.Drawing.Size(260, 206)
        Me.SplitContainer4.SplitterDistance = 51
        Me.SplitContainer4.TabIndex = 1
        '
        'txtYbottom
        '
        Me.txtYbottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtYbottom.Location = New System.Drawing.Point(4, 185)
        Me.txtYbottom.Name = "txtYbottom"
        Me.txtYbottom.ReadOnly = True
        Me.txtYbottom.Size = New System.Drawing.Size(43, 19)
        Me.txtYbottom.TabIndex = 47
        Me.txtYbottom.Text = "bottom"
        Me.txtYbottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtYtop
        '
        Me.txtYtop.Location = New System.Drawing.Point(4, 1)
        Me.txtYtop.Name = "txtYtop"
        Me.txtYtop.ReadOnly = True
        Me.txtYtop.Size = New System.Drawing.Size(43, 19)
        Me.txtYtop.TabIndex = 46
        Me.txtYtop.Text = "top"
        Me.txtYtop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'picPlot
        '
        Me.picPlot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPlot.Image = My.Resources.Resources.graph_background
        Me.picPlot.Location = New System.Drawing.Point(0, 0)
        Me.picPlot.Name = "picPlot"
        Me.picPlot.Size = New System.Drawing.Size(205, 206)
        Me.picPlot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPlot.TabIndex = 0
        Me.picPlot.TabStop = False
        '
        'txtXright
        '
        Me.txtXright.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtXright.Location = New System.Drawing.Point(216, 5)
        Me.txtXright.Name = "txtXright"
        Me.txtXright.ReadOnly = True
        Me.txtXright.Size = New System.Drawing.Size(43, 19)
        Me.txtXright.TabIndex = 46
        Me.txtXright.Text = "right"
        Me.txtXright.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtXleft
        '
        Me.txtXleft.Location = New System.Drawing.Point(56, 5)
        Me.txtXleft.Name = "txtXleft"
        Me.txtXleft.ReadOnly = True
        Me.txtXleft.Size = New System.Drawing.Size(43, 19)
        Me.txtXleft.TabIndex = 45
        Me.txtXleft.Text = "left"
        Me.txtXleft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lstResults
        '
        Me.lstResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstResults.FormattingEnabled = True
        Me.lstResults.ItemHeight = 12
        Me.lstResults.Location = New System.Drawing.Point(0, 0)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(143, 240)
        Me.lstResults.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 314)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(582, 23)
        Me.StatusStrip1.TabIndex = 38
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus1
        '
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(66, 18)
        Me.lblStatus1.Text = "lblStatus1"
        '
        'chkTopMost
        '
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.Location = New System.Drawing.Point(147, 9)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(102, 16)
        Me.chkTopMost.TabIndex = 39
        Me.chkTopMost.Text = "常に手前に表示"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'rdbtn_x
        '
        Me.rdbtn_x.AutoSize = True
        Me.rdbtn_x.Location = New System.Drawing.Point(267, 27)
        Me.rdbtn_x.Name = "rdbtn_x"
        Me.rdbtn_x.Size = New System.Drawing.Size(87, 16)
        Me.rdbtn_x.TabIndex = 40
        Me.rdbtn_x.Text = "X軸のみ調整"
        Me.rdbtn_x.UseVisualStyleBackColor = True
        '
        'rdbtn_y
        '
        Me.rdbtn_y.AutoSize = True
        Me.rdbtn_y.Location = New System.Drawing.Point(267, 45)
        Me.rdbtn_y.Name = "rdbtn_y"
        Me.rdbtn_y.Size = New System.Drawing.Size(87, 16)
        Me.rdbtn_y.TabIndex = 41
        Me.rdbtn_y.Text = "Y軸のみ調整"
        Me.rdbtn_y.UseVisualStyleBackColor = True
        '
        'rdbtn_xy
        '
        Me.rdbtn_xy.AutoSize = True
        Me.rdbtn_xy.Checked = True
        Me.rdbtn_xy.Location = New System.Drawing.Point(267, 9)
        Me.rdbtn_xy.Name = "rdbtn_xy"
        Me.rdbtn_xy.Size = New System.Drawing.Size(80, 16)
        Me.rdbtn_xy.TabIndex = 42
        Me.rdbtn_xy.TabStop = True
        Me.rdbtn_xy.Text = "両軸を調整"
        Me.rdbtn_xy.UseVisualStyleBackColor = True
        '
        'chkPlotOnly
        '
        Me.chkPlotOnly.AutoSize = True
        Me.chkPlotOnly.Location = New System.Drawing.Point(147, 27)
        Me.chkPlotOnly.Name = "chkPlotOnly"
        Me.chkPlotOnly.Size = New System.Drawing.Size(94, 16)
        Me.chkPlotOnly.TabIndex = 43
        Me.chkPlotOnly.Text = "グラフのみ表示"
        Me.chkPlotOnly.UseVisualStyleBackColor = True
        '
        'chkResultsOnly
        '
        Me.chkResultsOnly.AutoSize = True
        Me.chkResultsOnly.Location = New System.Drawing.Point(147, 45)
        Me.chkResultsOnly.Name = "chkResultsOnly"
        Me.chkResultsOnly.Size = New System.Drawing.Size(105, 16)
        Me.chkResultsOnly.TabIndex = 44
        Me.chkResultsOnly.Text = "テキストのみ表示"
        Me.chkResultsOnly.UseVisualStyleBackColor = True
        '
        'frmDialogResultList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 337)
        Me.Controls.Add(Me.chkResultsOnly)
        Me.Controls.Add(Me.chkPlotOnly)
        Me.Controls.Add(Me.rdbtn_xy)
        Me.Controls.Add(Me.rdbtn_y)
        Me.Controls.Add(Me.rdbtn_x)
        Me.Controls.Add(Me.chkTopMost)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmDialogResultList"
        Me.ShowInTaskbar = False
        Me.Text = "記録"
        Me.TopMost = True
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.picPlot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstMessage As System.Windows.Forms.ListBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents picPlot As System.Windows.Forms.PictureBox
    Friend WithEvents lstResults As System.Windows.Forms.ListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
    Friend WithEvents rdbtn_x As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtn_y As System.Windows.Forms.RadioButton
    Friend WithEvents rdbtn_xy As System.Windows.Forms.RadioButton
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtYbottom As System.Windows.Forms.TextBox
    Friend WithEvents txtYtop As System.Windows.Forms.TextBox
    Friend WithEvents txtXright As System.Windows.Forms.TextBox
    Friend WithEvents txtXleft As System.Windows.Forms.TextBox
    Friend WithEvents chkPlotOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkResultsOnly As System.Windows.Forms.CheckBox
End Class
