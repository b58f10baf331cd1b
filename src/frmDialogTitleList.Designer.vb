<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDialogTitleList
    Inherits System.Windows.Forms.Form

    'Form は破棄処理(Dispose)をオーバーライトしてコンポーネントの一覧をクリーンアップします。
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grdTarget = New System.Windows.Forms.DataGridView()
        Me.pnlHide = New System.Windows.Forms.Panel()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.chkIncludeSubDir = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.grdTarget, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHide.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdTarget
        '
        Me.grdTarget.AllowUserToAddRows = False
        Me.grdTarget.AllowUserToDeleteRows = False
        Me.grdTarget.AllowUserToResizeRows = False
        Me.grdTarget.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdTarget.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.grdTarget.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTarget.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdTarget.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTarget.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTarget.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdTarget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTarget.Location = New System.Drawing.Point(0, 0)
        Me.grdTarget.MultiSelect = False
        Me.grdTarget.Name = "grdTarget"
        Me.grdTarget.ReadOnly = True
        Me.grdTarget.RowHeadersVisible = False
        Me.grdTarget.RowTemplate.Height = 21
        Me.grdTarget.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTarget.Size = New System.Drawing.Size(511, 358)
        Me.grdTarget.TabIndex = 31
        '
        'pnlHide
        '
        Me.pnlHide.Controls.Add(Me.txtTarget)
        Me.pnlHide.Location = New System.Drawing.Point(270, 366)
        Me.pnlHide.Name = "pnlHide"
        Me.pnlHide.Size = New System.Drawing.Size(191, 65)
        Me.pnlHide.TabIndex = 32
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(50, 18)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(100, 19)
        Me.txtTarget.TabIndex = 1
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(25, 358)
        Me.TreeView1.TabIndex = 49
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.Location = New System.Drawing.Point(12, 392)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(114, 24)
        Me.btnClear.TabIndex = 51
        Me.btnClear.Text = "全て表示"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'chkIncludeSubDir
        '
        Me.chkIncludeSubDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeSubDir.AutoSize = True
        Me.chkIncludeSubDir.Location = New System.Drawing.Point(12, 370)
        Me.chkIncludeSubDir.Name = "chkIncludeSubDir"
        Me.chkIncludeSubDir.Size = New System.Drawing.Size(114, 16)
        Me.chkIncludeSubDir.TabIndex = 52
        Me.chkIncludeSubDir.Text = "下層フォルダを含む"
        Me.chkIncludeSubDir.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 2)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdTarget)
        Me.SplitContainer1.Size = New System.Drawing.Size(540, 358)
        Me.SplitContainer1.SplitterDistance = 25
        Me.SplitContainer1.TabIndex = 53
        '
        'frmDialogTitleList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(547, 428)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.chkIncludeSubDir)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.pnlHide)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDialogTitleList"
        Me.ShowInTaskbar = False
        Me.Text = "一覧"
        CType(Me.grdTarget, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHide.ResumeLayout(False)
        Me.pnlHide.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTarget As System.Windows.Forms.DataGridView
    Friend WithEvents pnlHide As System.Windows.Forms.Panel
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents chkIncludeSubDir As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
