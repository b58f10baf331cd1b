<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenu))
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.BunruiLabel = New System.Windows.Forms.Label()
        Me.MasterIDLabel = New System.Windows.Forms.Label()
        Me.MasterkeyLabel = New System.Windows.Forms.Label()
        Me.XLabel = New System.Windows.Forms.Label()
        Me.YLabel = New System.Windows.Forms.Label()
        Me.ExternalLabel = New System.Windows.Forms.Label()
        Me.lblBnd1 = New System.Windows.Forms.Label()
        Me.lblBnd2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grdMaster = New System.Windows.Forms.DataGridView()
        Me.TitleDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bndTblMaster = New System.Windows.Forms.BindingSource(Me.components)
        Me.dstCompass = New ActiveCompass.dstCompass()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.pnlHide = New System.Windows.Forms.Panel()
        Me.txtExternal3 = New System.Windows.Forms.TextBox()
        Me.bndTblMaster3 = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtY3 = New System.Windows.Forms.TextBox()
        Me.txtX3 = New System.Windows.Forms.TextBox()
        Me.txtDetail3 = New System.Windows.Forms.TextBox()
        Me.txtTitle3 = New System.Windows.Forms.TextBox()
        Me.txtBunrui3 = New System.Windows.Forms.TextBox()
        Me.txtMasterID3 = New System.Windows.Forms.TextBox()
        Me.txtMasterkey3 = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.MasterIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BunruiDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TitleDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DetailDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExternalDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtExternal2 = New System.Windows.Forms.TextBox()
        Me.bndTblMaster2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtY2 = New System.Windows.Forms.TextBox()
        Me.txtX2 = New System.Windows.Forms.TextBox()
        Me.txtDetail2 = New System.Windows.Forms.TextBox()
        Me.txtTitle2 = New System.Windows.Forms.TextBox()
        Me.txtBunrui2 = New System.Windows.Forms.TextBox()
        Me.txtMasterID2 = New System.Windows.Forms.TextBox()
        Me.txtMasterkey2 = New System.Windows.Forms.TextBox()
        Me.txtExternal = New System.Windows.Forms.TextBox()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.txtMasterkey = New System.Windows.Forms.TextBox()
        Me.txtMasterID = New System.Windows.Forms.TextBox()
        Me.txtBunrui = New System.Windows.Forms.TextBox()
        Me.txtDetail = New System.Windows.Forms.TextBox()
        Me.adpTblMaster = New ActiveCompass.dstCompassTableAdapters.tblMasterTableAdapter()
        Me.grdContents = New System.Windows.Forms.DataGridView()
        Me.ExternalDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnReload = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.menuitem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuitem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuitem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuitem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuitem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuitem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuitem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.statuslabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.chkTopMost = New System.Windows.Forms.CheckBox()
        CType(Me.grdMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bndTblMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dstCompass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHide.SuspendLayout()
        CType(Me.bndTblMaster3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bndTblMaster2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdContents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(44, 106)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(27, 12)
        Me.TitleLabel.TabIndex = 30
        Me.TitleLabel.Text = "title:"
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = True
        Me.DetailLabel.Location = New System.Drawing.Point(36, 131)
        Me.DetailLabel.Name = "DetailLabel"
        Me.DetailLabel.Size = New System.Drawing.Size(35, 12)
        Me.DetailLabel.TabIndex = 31
        Me.DetailLabel.Text = "detail:"
        '
        'BunruiLabel
        '
        Me.BunruiLabel.AutoSize = True
        Me.BunruiLabel.Location = New System.Drawing.Point(33, 81)
        Me.BunruiLabel.Name = "BunruiLabel"
        Me.BunruiLabel.Size = New System.Drawing.Size(38, 12)
        Me.BunruiLabel.TabIndex = 32
        Me.BunruiLabel.Text = "bunrui:"
        '
        'MasterIDLabel
        '
        Me.MasterIDLabel.AutoSize = True
        Me.MasterIDLabel.Location = New System.Drawing.Point(14, 56)
        Me.MasterIDLabel.Name = "MasterIDLabel"
        Me.MasterIDLabel.Size = New System.Drawing.Size(57, 12)
        Me.MasterIDLabel.TabIndex = 33
        Me.MasterIDLabel.Text = "master ID:"
        '
        'MasterkeyLabel
        '
        Me.MasterkeyLabel.AutoSize = True
        Me.MasterkeyLabel.Location = New System.Drawing.Point(11, 31)
        Me.MasterkeyLabel.Name = "MasterkeyLabel"
        Me.MasterkeyLabel.Size = New System.Drawing.Size(60, 12)
        Me.MasterkeyLabel.TabIndex = 34
        Me.MasterkeyLabel.Text = "masterkey:"
        '
        'XLabel
        '
        Me.XLabel.AutoSize = True
        Me.XLabel.Location = New System.Drawing.Point(58, 156)
        Me.XLabel.Name = "XLabel"
        Me.XLabel.Size = New System.Drawing.Size(13, 12)
        Me.XLabel.TabIndex = 35
        Me.XLabel.Text = "x:"
        '
        'YLabel
        '
        Me.YLabel.AutoSize = True
        Me.YLabel.Location = New System.Drawing.Point(58, 181)
        Me.YLabel.Name = "YLabel"
        Me.YLabel.Size = New System.Drawing.Size(13, 12)
        Me.YLabel.TabIndex = 36
        Me.YLabel.Text = "y:"
        '
        'ExternalLabel
        '
        Me.ExternalLabel.AutoSize = True
        Me.ExternalLabel.Location = New System.Drawing.Point(23, 206)
        Me.ExternalLabel.Name = "ExternalLabel"
        Me.ExternalLabel.Size = New System.Drawing.Size(48, 12)
        Me.ExternalLabel.TabIndex = 37
        Me.ExternalLabel.Text = "external:"
        '
        'lblBnd1
        '
        Me.lblBnd1.AutoSize = True
        Me.lblBnd1.Location = New System.Drawing.Point(115, 13)
        Me.lblBnd1.Name = "lblBnd1"
        Me.lblBnd1.Size = New System.Drawing.Size(29, 12)
        Me.lblBnd1.TabIndex = 55
        Me.lblBnd1.Text = "bnd1"
        '
        'lblBnd2
        '
        Me.lblBnd2.AutoSize = True
        Me.lblBnd2.Location = New System.Drawing.Point(218, 13)
        Me.lblBnd2.Name = "lblBnd2"
        Me.lblBnd2.Size = New System.Drawing.Size(29, 12)
        Me.lblBnd2.TabIndex = 56
        Me.lblBnd2.Text = "bnd2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(322, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "bnd3"
        '
        'btnOpen
        '
        Me.btnOpen.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpen.Location = New System.Drawing.Point(212, 12)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(80, 43)
        Me.btnOpen.TabIndex = 0
        Me.btnOpen.Text = "実行"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(136, 27)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(12, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(81, 43)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grdMaster
        '
        Me.grdMaster.AllowUserToAddRows = False
        Me.grdMaster.AllowUserToDeleteRows = False
        Me.grdMaster.AllowUserToResizeRows = False
        Me.grdMaster.AutoGenerateColumns = False
        Me.grdMaster.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdMaster.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.grdMaster.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdMaster.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMaster.ColumnHeadersVisible = False
        Me.grdMaster.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TitleDataGridViewTextBoxColumn})
        Me.grdMaster.DataSource = Me.bndTblMaster
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdMaster.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMaster.Location = New System.Drawing.Point(0, 0)
        Me.grdMaster.MultiSelect = False
        Me.grdMaster.Name = "grdMaster"
        Me.grdMaster.ReadOnly = True
        Me.grdMaster.RowHeadersVisible = False
        Me.grdMaster.RowTemplate.Height = 34
        Me.grdMaster.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdMaster.Size = New System.Drawing.Size(317, 431)
        Me.grdMaster.TabIndex = 1
        '
        'TitleDataGridViewTextBoxColumn
        '
        Me.TitleDataGridViewTextBoxColumn.DataPropertyName = "title"
        Me.TitleDataGridViewTextBoxColumn.HeaderText = "タイトル"
        Me.TitleDataGridViewTextBoxColumn.Name = "TitleDataGridViewTextBoxColumn"
        Me.TitleDataGridViewTextBoxColumn.ReadOnly = True
        '
        'bndTblMaster
        '
        Me.bndTblMaster.DataMember = "tblMaster"
        Me.bndTblMaster.DataSource = Me.dstCompass
        Me.bndTblMaster.Filter = ""
        '
        'dstCompass
        '
        Me.dstCompass.DataSetName = "dstCompass"
        Me.dstCompass.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'txtTitle
        '
        Me.txtTitle.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "title", True))
        Me.txtTitle.Location = New System.Drawing.Point(77, 103)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(99, 19)
        Me.txtTitle.TabIndex = 31
        Me.txtTitle.TabStop = False
        '
        'pnlHide
        '
        Me.pnlHide.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlHide.Controls.Add(Me.Label1)
        Me.pnlHide.Controls.Add(Me.lblBnd2)
        Me.pnlHide.Controls.Add(Me.lblBnd1)
        Me.pnlHide.Controls.Add(Me.txtExternal3)
        Me.pnlHide.Controls.Add(Me.txtY3)
        Me.pnlHide.Controls.Add(Me.txtX3)
        Me.pnlHide.Controls.Add(Me.txtDetail3)
        Me.pnlHide.Controls.Add(Me.txtTitle3)
        Me.pnlHide.Controls.Add(Me.txtBunrui3)
        Me.pnlHide.Controls.Add(Me.txtMasterID3)
        Me.pnlHide.Controls.Add(Me.txtMasterkey3)
        Me.pnlHide.Controls.Add(Me.DataGridView1)
        Me.pnlHide.Controls.Add(Me.txtExternal2)
        Me.pnlHide.Controls.Add(Me.txtY2)
        Me.pnlHide.Controls.Add(Me.txtX2)
        Me.pnlHide.Controls.Add(Me.txtDetail2)
        Me.pnlHide.Controls.Add(Me.txtTitle2)
        Me.pnlHide.Controls.Add(Me.txtBunrui2)
        Me.pnlHide.Controls.Add(Me.txtMasterID2)
        Me.pnlHide.Controls.Add(Me.txtMasterkey2)
        Me.pnlHide.Controls.Add(Me.ExternalLabel)
        Me.pnlHide.Controls.Add(Me.txtExternal)
        Me.pnlHide.Controls.Add(Me.YLabel)
        Me.pnlHide.Controls.Add(Me.txtY)
        Me.pnlHide.Controls.Add(Me.XLabel)
        Me.pnlHide.Controls.Add(Me.txtX)
        Me.pnlHide.Controls.Add(Me.MasterkeyLabel)
        Me.pnlHide.Controls.Add(Me.txtMasterkey)
        Me.pnlHide.Controls.Add(Me.MasterIDLabel)
        Me.pnlHide.Controls.Add(Me.txtMasterID)
        Me.pnlHide.Controls.Add(Me.BunruiLabel)
        Me.pnlHide.Controls.Add(Me.txtBunrui)
        Me.pnlHide.Controls.Add(Me.DetailLabel)
        Me.pnlHide.Controls.Add(Me.txtDetail)
        Me.pnlHide.Controls.Add(Me.txtTitle)
        Me.pnlHide.Controls.Add(Me.TitleLabel)
        Me.pnlHide.Location = New System.Drawing.Point(625, 60)
        Me.pnlHide.Name = "pnlHide"
        Me.pnlHide.Size = New System.Drawing.Size(403, 434)
        Me.pnlHide.TabIndex = 10
        '
        'txtExternal3
        '
        Me.txtExternal3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "external", True))
        Me.txtExternal3.Location = New System.Drawing.Point(287, 203)
        Me.txtExternal3.Name = "txtExternal3"
        Me.txtExternal3.Size = New System.Drawing.Size(101, 19)
        Me.txtExternal3.TabIndex = 54
        Me.txtExternal3.TabStop = False
        '
        'bndTblMaster3
        '
        Me.bndTblMaster3.DataMember = "tblMaster"
        Me.bndTblMaster3.DataSource = Me.dstCompass
        Me.bndTblMaster3.Filter = ""
        '
        'txtY3
        '
        Me.txtY3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "y", True))
        Me.txtY3.Location = New System.Drawing.Point(287, 178)
        Me.txtY3.Name = "txtY3"
        Me.txtY3.Size = New System.Drawing.Size(101, 19)
        Me.txtY3.TabIndex = 53
        Me.txtY3.TabStop = False
        '
        'txtX3
        '
        Me.txtX3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "x", True))
        Me.txtX3.Location = New System.Drawing.Point(287, 153)
        Me.txtX3.Name = "txtX3"
        Me.txtX3.Size = New System.Drawing.Size(101, 19)
        Me.txtX3.TabIndex = 52
        Me.txtX3.TabStop = False
        '
        'txtDetail3
        '
        Me.txtDetail3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "detail", True))
        Me.txtDetail3.Location = New System.Drawing.Point(287, 128)
        Me.txtDetail3.Name = "txtDetail3"
        Me.txtDetail3.Size = New System.Drawing.Size(101, 19)
        Me.txtDetail3.TabIndex = 51
        Me.txtDetail3.TabStop = False
        '
        'txtTitle3
        '
        Me.txtTitle3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "title", True))
        Me.txtTitle3.Location = New System.Drawing.Point(287, 103)
        Me.txtTitle3.Name = "txtTitle3"
        Me.txtTitle3.Size = New System.Drawing.Size(101, 19)
        Me.txtTitle3.TabIndex = 50
        Me.txtTitle3.TabStop = False
        '
        'txtBunrui3
        '
        Me.txtBunrui3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "bunrui", True))
        Me.txtBunrui3.Location = New System.Drawing.Point(287, 78)
        Me.txtBunrui3.Name = "txtBunrui3"
        Me.txtBunrui3.Size = New System.Drawing.Size(101, 19)
        Me.txtBunrui3.TabIndex = 49
        Me.txtBunrui3.TabStop = False
        '
        'txtMasterID3
        '
        Me.txtMasterID3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "masterID", True))
        Me.txtMasterID3.Location = New System.Drawing.Point(287, 53)
        Me.txtMasterID3.Name = "txtMasterID3"
        Me.txtMasterID3.Size = New System.Drawing.Size(101, 19)
        Me.txtMasterID3.TabIndex = 48
        Me.txtMasterID3.TabStop = False
        '
        'txtMasterkey3
        '
        Me.txtMasterkey3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster3, "masterkey", True))
        Me.txtMasterkey3.Location = New System.Drawing.Point(287, 28)
        Me.txtMasterkey3.Name = "txtMasterkey3"
        Me.txtMasterkey3.Size = New System.Drawing.Size(101, 19)
        Me.txtMasterkey3.TabIndex = 47
        Me.txtMasterkey3.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MasterIDDataGridViewTextBoxColumn, Me.BunruiDataGridViewTextBoxColumn, Me.TitleDataGridViewTextBoxColumn1, Me.DetailDataGridViewTextBoxColumn1, Me.XDataGridViewTextBoxColumn, Me.YDataGridViewTextBoxColumn, Me.ExternalDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.bndTblMaster3
        Me.DataGridView1.Location = New System.Drawing.Point(46, 228)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(342, 194)
        Me.DataGridView1.TabIndex = 33
        Me.DataGridView1.TabStop = False
        '
        'MasterIDDataGridViewTextBoxColumn
        '
        Me.MasterIDDataGridViewTextBoxColumn.DataPropertyName = "masterID"
        Me.MasterIDDataGridViewTextBoxColumn.HeaderText = "masterID"
        Me.MasterIDDataGridViewTextBoxColumn.Name = "MasterIDDataGridViewTextBoxColumn"
        Me.MasterIDDataGridViewTextBoxColumn.ReadOnly = True
        '
        'BunruiDataGridViewTextBoxColumn
        '
        Me.BunruiDataGridViewTextBoxColumn.DataPropertyName = "bunrui"
        Me.BunruiDataGridViewTextBoxColumn.HeaderText = "bunrui"
        Me.BunruiDataGridViewTextBoxColumn.Name = "BunruiDataGridViewTextBoxColumn"
        Me.BunruiDataGridViewTextBoxColumn.ReadOnly = True
        '
        'TitleDataGridViewTextBoxColumn1
        '
        Me.TitleDataGridViewTextBoxColumn1.DataPropertyName = "title"
        Me.TitleDataGridViewTextBoxColumn1.HeaderText = "title"
        Me.TitleDataGridViewTextBoxColumn1.Name = "TitleDataGridViewTextBoxColumn1"
        Me.TitleDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DetailDataGridViewTextBoxColumn1
        '
        Me.DetailDataGridViewTextBoxColumn1.DataPropertyName = "detail"
        Me.DetailDataGridViewTextBoxColumn1.HeaderText = "detail"
        Me.DetailDataGridViewTextBoxColumn1.Name = "DetailDataGridViewTextBoxColumn1"
        Me.DetailDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'XDataGridViewTextBoxColumn
        '
        Me.XDataGridViewTextBoxColumn.DataPropertyName = "x"
        Me.XDataGridViewTextBoxColumn.HeaderText = "x"
        Me.XDataGridViewTextBoxColumn.Name = "XDataGridViewTextBoxColumn"
        Me.XDataGridViewTextBoxColumn.ReadOnly = True
        '
        'YDataGridViewTextBoxColumn
        '
        Me.YDataGridViewTextBoxColumn.DataPropertyName = "y"
        Me.YDataGridViewTextBoxColumn.HeaderText = "y"
        Me.YDataGridViewTextBoxColumn.Name = "YDataGridViewTextBoxColumn"
        Me.YDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ExternalDataGridViewTextBoxColumn
        '
        Me.ExternalDataGridViewTextBoxColumn.DataPropertyName = "external"
        Me.ExternalDataGridViewTextBoxColumn.HeaderText = "external"
        Me.ExternalDataGridViewTextBoxColumn.Name = "ExternalDataGridViewTextBoxColumn"
        Me.ExternalDataGridViewTextBoxColumn.ReadOnly = True
        '
        'txtExternal2
        '
        Me.txtExternal2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "external", True))
        Me.txtExternal2.Location = New System.Drawing.Point(182, 203)
        Me.txtExternal2.Name = "txtExternal2"
        Me.txtExternal2.Size = New System.Drawing.Size(99, 19)
        Me.txtExternal2.TabIndex = 46
        Me.txtExternal2.TabStop = False
        '
        'bndTblMaster2
        '
        Me.bndTblMaster2.DataMember = "tblMaster"
        Me.bndTblMaster2.DataSource = Me.dstCompass
        Me.bndTblMaster2.Filter = ""
        '
        'txtY2
        '
        Me.txtY2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "y", True))
        Me.txtY2.Location = New System.Drawing.Point(182, 178)
        Me.txtY2.Name = "txtY2"
        Me.txtY2.Size = New System.Drawing.Size(99, 19)
        Me.txtY2.TabIndex = 45
        Me.txtY2.TabStop = False
        '
        'txtX2
        '
        Me.txtX2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "x", True))
        Me.txtX2.Location = New System.Drawing.Point(182, 153)
        Me.txtX2.Name = "txtX2"
        Me.txtX2.Size = New System.Drawing.Size(99, 19)
        Me.txtX2.TabIndex = 44
        Me.txtX2.TabStop = False
        '
        'txtDetail2
        '
        Me.txtDetail2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "detail", True))
        Me.txtDetail2.Location = New System.Drawing.Point(182, 128)
        Me.txtDetail2.Name = "txtDetail2"
        Me.txtDetail2.Size = New System.Drawing.Size(99, 19)
        Me.txtDetail2.TabIndex = 43
        Me.txtDetail2.TabStop = False
        '
        'txtTitle2
        '
        Me.txtTitle2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "title", True))
        Me.txtTitle2.Location = New System.Drawing.Point(182, 103)
        Me.txtTitle2.Name = "txtTitle2"
        Me.txtTitle2.Size = New System.Drawing.Size(99, 19)
        Me.txtTitle2.TabIndex = 42
        Me.txtTitle2.TabStop = False
        '
        'txtBunrui2
        '
        Me.txtBunrui2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "bunrui", True))
        Me.txtBunrui2.Location = New System.Drawing.Point(182, 78)
        Me.txtBunrui2.Name = "txtBunrui2"
        Me.txtBunrui2.Size = New System.Drawing.Size(99, 19)
        Me.txtBunrui2.TabIndex = 41
        Me.txtBunrui2.TabStop = False
        '
        'txtMasterID2
        '
        Me.txtMasterID2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "masterID", True))
        Me.txtMasterID2.Location = New System.Drawing.Point(182, 53)
        Me.txtMasterID2.Name = "txtMasterID2"
        Me.txtMasterID2.Size = New System.Drawing.Size(99, 19)
        Me.txtMasterID2.TabIndex = 40
        Me.txtMasterID2.TabStop = False
        '
        'txtMasterkey2
        '
        Me.txtMasterkey2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster2, "masterkey", True))
        Me.txtMasterkey2.Location = New System.Drawing.Point(182, 28)
        Me.txtMasterkey2.Name = "txtMasterkey2"
        Me.txtMasterkey2.Size = New System.Drawing.Size(99, 19)
        Me.txtMasterkey2.TabIndex = 39
        Me.txtMasterkey2.TabStop = False
        '
        'txtExternal
        '
        Me.txtExternal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "external", True))
        Me.txtExternal.Location = New System.Drawing.Point(77, 203)
        Me.txtExternal.Name = "txtExternal"
        Me.txtExternal.Size = New System.Drawing.Size(99, 19)
        Me.txtExternal.TabIndex = 38
        Me.txtExternal.TabStop = False
        '
        'txtY
        '
        Me.txtY.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "y", True))
        Me.txtY.Location = New System.Drawing.Point(77, 178)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(99, 19)
        Me.txtY.TabIndex = 37
        Me.txtY.TabStop = False
        '
        'txtX
        '
        Me.txtX.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "x", True))
        Me.txtX.Location = New System.Drawing.Point(77, 153)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(99, 19)
        Me.txtX.TabIndex = 36
        Me.txtX.TabStop = False
        '
        'txtMasterkey
        '
        Me.txtMasterkey.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "masterkey", True))
        Me.txtMasterkey.Location = New System.Drawing.Point(77, 28)
        Me.txtMasterkey.Name = "txtMasterkey"
        Me.txtMasterkey.Size = New System.Drawing.Size(99, 19)
        Me.txtMasterkey.TabIndex = 35
        Me.txtMasterkey.TabStop = False
        '
        'txtMasterID
        '
        Me.txtMasterID.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "masterID", True))
        Me.txtMasterID.Location = New System.Drawing.Point(77, 53)
        Me.txtMasterID.Name = "txtMasterID"
        Me.txtMasterID.Size = New System.Drawing.Size(99, 19)
        Me.txtMasterID.TabIndex = 34
        Me.txtMasterID.TabStop = False
        '
        'txtBunrui
        '
        Me.txtBunrui.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "bunrui", True))
        Me.txtBunrui.Location = New System.Drawing.Point(77, 78)
        Me.txtBunrui.Name = "txtBunrui"
        Me.txtBunrui.Size = New System.Drawing.Size(99, 19)
        Me.txtBunrui.TabIndex = 33
        Me.txtBunrui.TabStop = False
        '
        'txtDetail
        '
        Me.txtDetail.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bndTblMaster, "detail", True))
        Me.txtDetail.Location = New System.Drawing.Point(77, 128)
        Me.txtDetail.Name = "txtDetail"
        Me.txtDetail.Size = New System.Drawing.Size(99, 19)
        Me.txtDetail.TabIndex = 32
        Me.txtDetail.TabStop = False
        '
        'adpTblMaster
        '
        Me.adpTblMaster.ClearBeforeFill = True
        '
        'grdContents
        '
        Me.grdContents.AllowUserToAddRows = False
        Me.grdContents.AllowUserToDeleteRows = False
        Me.grdContents.AllowUserToResizeRows = False
        Me.grdContents.AutoGenerateColumns = False
        Me.grdContents.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdContents.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdContents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdContents.ColumnHeadersVisible = False
        Me.grdContents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ExternalDataGridViewTextBoxColumn1})
        Me.grdContents.DataSource = Me.bndTblMaster2
        Me.grdContents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdContents.GridColor = System.Drawing.SystemColors.Window
        Me.grdContents.Location = New System.Drawing.Point(0, 0)
        Me.grdContents.MultiSelect = False
        Me.grdContents.Name = "grdContents"
        Me.grdContents.ReadOnly = True
        Me.grdContents.RowHeadersVisible = False
        Me.grdContents.RowTemplate.Height = 21
        Me.grdContents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdContents.Size = New System.Drawing.Size(194, 431)
        Me.grdContents.TabIndex = 9
        '
        'ExternalDataGridViewTextBoxColumn1
        '
        Me.ExternalDataGridViewTextBoxColumn1.DataPropertyName = "external"
        Me.ExternalDataGridViewTextBoxColumn1.HeaderText = "external"
        Me.ExternalDataGridViewTextBoxColumn1.Name = "ExternalDataGridViewTextBoxColumn1"
        Me.ExternalDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'btnStop
        '
        Me.btnStop.Enabled = False
        Me.btnStop.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnStop.Location = New System.Drawing.Point(127, 12)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(79, 43)
        Me.btnStop.TabIndex = 2
        Me.btnStop.Text = "停止"
        Me.btnStop.UseVisualStyleBackColor = True
        Me.btnStop.Visible = False
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(320, 31)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(112, 24)
        Me.btnEdit.TabIndex = 12
        Me.btnEdit.Text = "プログラムを編集"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(8, 66)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.grdMaster)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grdContents)
        Me.SplitContainer1.Size = New System.Drawing.Size(515, 431)
        Me.SplitContainer1.SplitterDistance = 317
        Me.SplitContainer1.TabIndex = 13
        '
        'btnReload
        '
        Me.btnReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReload.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReload.Location = New System.Drawing.Point(438, 12)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(87, 43)
        Me.btnReload.TabIndex = 14
        Me.btnReload.Text = "再読込"
        Me.btnReload.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Meiryo", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.statuslabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 505)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(535, 32)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuitem3, Me.menuitem7, Me.menuitem5, Me.menuitem6, Me.menuitem2, Me.menuitem1, Me.menuitem4})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(39, 30)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton2"
        '
        'menuitem3
        '
        Me.menuitem3.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem3.Name = "menuitem3"
        Me.menuitem3.Size = New System.Drawing.Size(258, 28)
        Me.menuitem3.Text = "ライセンスキーの変更"
        '
        'menuitem7
        '
        Me.menuitem7.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem7.Name = "menuitem7"
        Me.menuitem7.Size = New System.Drawing.Size(258, 28)
        Me.menuitem7.Text = "最新版に更新する"
        '
        'menuitem5
        '
        Me.menuitem5.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem5.Name = "menuitem5"
        Me.menuitem5.Size = New System.Drawing.Size(258, 28)
        Me.menuitem5.Text = "フォルダを開く"
        '
        'menuitem6
        '
        Me.menuitem6.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem6.Name = "menuitem6"
        Me.menuitem6.Size = New System.Drawing.Size(258, 28)
        Me.menuitem6.Text = "サンプルプログラムの表示"
        '
        'menuitem2
        '
        Me.menuitem2.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem2.Name = "menuitem2"
        Me.menuitem2.Size = New System.Drawing.Size(258, 28)
        Me.menuitem2.Text = "コマンドリストの表示"
        '
        'menuitem1
        '
        Me.menuitem1.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem1.Name = "menuitem1"
        Me.menuitem1.Size = New System.Drawing.Size(258, 28)
        Me.menuitem1.Text = "記録フォームを表示"
        '
        'menuitem4
        '
        Me.menuitem4.Font = New System.Drawing.Font("Meiryo", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.menuitem4.Name = "menuitem4"
        Me.menuitem4.Size = New System.Drawing.Size(258, 28)
        Me.menuitem4.Text = "再読み込み"
        '
        'statuslabel1
        '
        Me.statuslabel1.Font = New System.Drawing.Font("MS PGothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.statuslabel1.Name = "statuslabel1"
        Me.statuslabel1.Size = New System.Drawing.Size(154, 27)
        Me.statuslabel1.Text = "Active Compass"
        '
        'chkTopMost
        '
        Me.chkTopMost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.Location = New System.Drawing.Point(326, 12)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(102, 16)
        Me.chkTopMost.TabIndex = 15
        Me.chkTopMost.Text = "常に手前に表示"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 537)
        Me.Controls.Add(Me.chkTopMost)
        Me.Controls.Add(Me.btnReload)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.pnlHide)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "目次"
        CType(Me.grdMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bndTblMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dstCompass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHide.ResumeLayout(False)
        Me.pnlHide.PerformLayout()
        CType(Me.bndTblMaster3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bndTblMaster2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bndTblMaster2.Sort = "masterkey"
        CType(Me.grdContents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grdMaster As System.Windows.Forms.DataGridView
    Friend WithEvents dstCompass As ActiveCompass.dstCompass
    Friend WithEvents bndTblMaster As System.Windows.Forms.BindingSource
    Friend WithEvents adpTblMaster As ActiveCompass.dstCompassTableAdapters.tblMasterTableAdapter
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents pnlHide As System.Windows.Forms.Panel
    Friend WithEvents txtDetail As System.Windows.Forms.TextBox
    Friend WithEvents txtBunrui As System.Windows.Forms.TextBox
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterkey As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterID As System.Windows.Forms.TextBox
    Friend WithEvents txtExternal As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle2 As System.Windows.Forms.TextBox
    Friend WithEvents bndTblMaster2 As System.Windows.Forms.BindingSource
    Friend WithEvents txtBunrui2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterID2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterkey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtExternal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtY2 As System.Windows.Forms.TextBox
    Friend WithEvents txtX2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDetail2 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents MasterIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BunruiDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TitleDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DetailDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents XDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExternalDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtTitle3 As System.Windows.Forms.TextBox
    Friend WithEvents bndTblMaster3 As System.Windows.Forms.BindingSource
    Friend WithEvents txtBunrui3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterID3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMasterkey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtExternal3 As System.Windows.Forms.TextBox
    Friend WithEvents txtY3 As System.Windows.Forms.TextBox
    Friend WithEvents txtX3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDetail3 As System.Windows.Forms.TextBox
    Friend WithEvents grdContents As System.Windows.Forms.DataGridView
    Friend WithEvents TitleDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents ExternalDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents BunruiLabel As System.Windows.Forms.Label
    Friend WithEvents MasterIDLabel As System.Windows.Forms.Label
    Friend WithEvents MasterkeyLabel As System.Windows.Forms.Label
    Friend WithEvents XLabel As System.Windows.Forms.Label
    Friend WithEvents YLabel As System.Windows.Forms.Label
    Friend WithEvents ExternalLabel As System.Windows.Forms.Label
    Friend WithEvents lblBnd1 As System.Windows.Forms.Label
    Friend WithEvents lblBnd2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents menuitem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statuslabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents menuitem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuitem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
    Friend WithEvents menuitem7 As System.Windows.Forms.ToolStripMenuItem
End Class
