<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuMenteEnt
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tabKengen = New System.Windows.Forms.TabControl()
        Me.tabBukken = New System.Windows.Forms.TabPage()
        Me.dgvBukken = New System.Windows.Forms.DataGridView()
        Me.colCheck_Bukken = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Bukken = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Bukken = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabKeiyaku = New System.Windows.Forms.TabPage()
        Me.dgvKeiyaku = New System.Windows.Forms.DataGridView()
        Me.colCheck_Keiyaku = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabSeikyu = New System.Windows.Forms.TabPage()
        Me.dgvSeikyu = New System.Windows.Forms.DataGridView()
        Me.colCheck_Seikyu = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabNyukin = New System.Windows.Forms.TabPage()
        Me.dgvNyukin = New System.Windows.Forms.DataGridView()
        Me.colCheck_Nyukin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Nyukin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Nyukin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabSokin = New System.Windows.Forms.TabPage()
        Me.dgvSokin = New System.Windows.Forms.DataGridView()
        Me.colCheck_Sokin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabToiawase = New System.Windows.Forms.TabPage()
        Me.dgvToiawase = New System.Windows.Forms.DataGridView()
        Me.colCheck_Toiawase = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Toiawase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Toiawase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabShushi = New System.Windows.Forms.TabPage()
        Me.dgvShushi = New System.Windows.Forms.DataGridView()
        Me.colCheck_Shushi = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Shushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Shushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabYanushi = New System.Windows.Forms.TabPage()
        Me.dgvYanushi = New System.Windows.Forms.DataGridView()
        Me.colCheck_Yanushi = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Yanushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Yanushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMente = New System.Windows.Forms.TabPage()
        Me.dgvMente = New System.Windows.Forms.DataGridView()
        Me.colCheck_Mente = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKENGEM_MEI_Mente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKENGEN_ID_Mente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtROLE_ID = New System.Windows.Forms.TextBox()
        Me.txtROLE_MEI = New System.Windows.Forms.TextBox()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.tabKengen.SuspendLayout()
        Me.tabBukken.SuspendLayout()
        CType(Me.dgvBukken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKeiyaku.SuspendLayout()
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSeikyu.SuspendLayout()
        CType(Me.dgvSeikyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNyukin.SuspendLayout()
        CType(Me.dgvNyukin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSokin.SuspendLayout()
        CType(Me.dgvSokin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabToiawase.SuspendLayout()
        CType(Me.dgvToiawase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabShushi.SuspendLayout()
        CType(Me.dgvShushi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabYanushi.SuspendLayout()
        CType(Me.dgvYanushi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMente.SuspendLayout()
        CType(Me.dgvMente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabKengen
        '
        Me.tabKengen.Controls.Add(Me.tabBukken)
        Me.tabKengen.Controls.Add(Me.tabKeiyaku)
        Me.tabKengen.Controls.Add(Me.tabSeikyu)
        Me.tabKengen.Controls.Add(Me.tabNyukin)
        Me.tabKengen.Controls.Add(Me.tabSokin)
        Me.tabKengen.Controls.Add(Me.tabToiawase)
        Me.tabKengen.Controls.Add(Me.tabShushi)
        Me.tabKengen.Controls.Add(Me.tabYanushi)
        Me.tabKengen.Controls.Add(Me.tabMente)
        Me.tabKengen.ItemSize = New System.Drawing.Size(60, 20)
        Me.tabKengen.Location = New System.Drawing.Point(25, 141)
        Me.tabKengen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabKengen.Name = "tabKengen"
        Me.tabKengen.SelectedIndex = 0
        Me.tabKengen.Size = New System.Drawing.Size(947, 477)
        Me.tabKengen.TabIndex = 2
        Me.tabKengen.TabStop = False
        '
        'tabBukken
        '
        Me.tabBukken.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabBukken.Controls.Add(Me.dgvBukken)
        Me.tabBukken.Location = New System.Drawing.Point(4, 24)
        Me.tabBukken.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabBukken.Name = "tabBukken"
        Me.tabBukken.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabBukken.Size = New System.Drawing.Size(939, 449)
        Me.tabBukken.TabIndex = 0
        Me.tabBukken.Text = "物件管理　　  "
        Me.tabBukken.UseVisualStyleBackColor = True
        '
        'dgvBukken
        '
        Me.dgvBukken.AllowUserToAddRows = False
        Me.dgvBukken.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBukken.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBukken.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBukken.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Bukken, Me.colKENGEM_MEI_Bukken, Me.colKENGEN_ID_Bukken})
        Me.dgvBukken.EnableHeadersVisualStyles = False
        Me.dgvBukken.Location = New System.Drawing.Point(-1, -1)
        Me.dgvBukken.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvBukken.Name = "dgvBukken"
        Me.dgvBukken.RowHeadersVisible = False
        Me.dgvBukken.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvBukken.RowTemplate.Height = 25
        Me.dgvBukken.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBukken.ShowCellToolTips = False
        Me.dgvBukken.Size = New System.Drawing.Size(350, 449)
        Me.dgvBukken.TabIndex = 100
        Me.dgvBukken.TabStop = False
        '
        'colCheck_Bukken
        '
        Me.colCheck_Bukken.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Bukken.FalseValue = "0"
        Me.colCheck_Bukken.HeaderText = "＃"
        Me.colCheck_Bukken.Name = "colCheck_Bukken"
        Me.colCheck_Bukken.TrueValue = "1"
        Me.colCheck_Bukken.Width = 40
        '
        'colKENGEM_MEI_Bukken
        '
        Me.colKENGEM_MEI_Bukken.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Bukken.HeaderText = "権限名"
        Me.colKENGEM_MEI_Bukken.Name = "colKENGEM_MEI_Bukken"
        Me.colKENGEM_MEI_Bukken.ReadOnly = True
        Me.colKENGEM_MEI_Bukken.Width = 290
        '
        'colKENGEN_ID_Bukken
        '
        Me.colKENGEN_ID_Bukken.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Bukken.HeaderText = "権限ID"
        Me.colKENGEN_ID_Bukken.Name = "colKENGEN_ID_Bukken"
        Me.colKENGEN_ID_Bukken.ReadOnly = True
        Me.colKENGEN_ID_Bukken.Visible = False
        '
        'tabKeiyaku
        '
        Me.tabKeiyaku.Controls.Add(Me.dgvKeiyaku)
        Me.tabKeiyaku.Location = New System.Drawing.Point(4, 24)
        Me.tabKeiyaku.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabKeiyaku.Name = "tabKeiyaku"
        Me.tabKeiyaku.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabKeiyaku.Size = New System.Drawing.Size(939, 449)
        Me.tabKeiyaku.TabIndex = 1
        Me.tabKeiyaku.Text = "契約管理　　  "
        Me.tabKeiyaku.UseVisualStyleBackColor = True
        '
        'dgvKeiyaku
        '
        Me.dgvKeiyaku.AllowUserToAddRows = False
        Me.dgvKeiyaku.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvKeiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKeiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Keiyaku, Me.colKENGEM_MEI_Keiyaku, Me.colKENGEN_ID_Keiyaku})
        Me.dgvKeiyaku.EnableHeadersVisualStyles = False
        Me.dgvKeiyaku.Location = New System.Drawing.Point(0, 0)
        Me.dgvKeiyaku.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvKeiyaku.Name = "dgvKeiyaku"
        Me.dgvKeiyaku.RowHeadersVisible = False
        Me.dgvKeiyaku.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvKeiyaku.RowTemplate.Height = 25
        Me.dgvKeiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyaku.ShowCellToolTips = False
        Me.dgvKeiyaku.Size = New System.Drawing.Size(350, 449)
        Me.dgvKeiyaku.TabIndex = 100
        Me.dgvKeiyaku.TabStop = False
        '
        'colCheck_Keiyaku
        '
        Me.colCheck_Keiyaku.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Keiyaku.FalseValue = "0"
        Me.colCheck_Keiyaku.HeaderText = "＃"
        Me.colCheck_Keiyaku.Name = "colCheck_Keiyaku"
        Me.colCheck_Keiyaku.TrueValue = "1"
        Me.colCheck_Keiyaku.Width = 40
        '
        'colKENGEM_MEI_Keiyaku
        '
        Me.colKENGEM_MEI_Keiyaku.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Keiyaku.HeaderText = "権限名"
        Me.colKENGEM_MEI_Keiyaku.Name = "colKENGEM_MEI_Keiyaku"
        Me.colKENGEM_MEI_Keiyaku.ReadOnly = True
        Me.colKENGEM_MEI_Keiyaku.Width = 290
        '
        'colKENGEN_ID_Keiyaku
        '
        Me.colKENGEN_ID_Keiyaku.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Keiyaku.HeaderText = "権限ID"
        Me.colKENGEN_ID_Keiyaku.Name = "colKENGEN_ID_Keiyaku"
        Me.colKENGEN_ID_Keiyaku.ReadOnly = True
        Me.colKENGEN_ID_Keiyaku.Visible = False
        '
        'tabSeikyu
        '
        Me.tabSeikyu.Controls.Add(Me.dgvSeikyu)
        Me.tabSeikyu.Location = New System.Drawing.Point(4, 24)
        Me.tabSeikyu.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabSeikyu.Name = "tabSeikyu"
        Me.tabSeikyu.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabSeikyu.Size = New System.Drawing.Size(939, 449)
        Me.tabSeikyu.TabIndex = 2
        Me.tabSeikyu.Text = "請求管理　　  "
        Me.tabSeikyu.UseVisualStyleBackColor = True
        '
        'dgvSeikyu
        '
        Me.dgvSeikyu.AllowUserToAddRows = False
        Me.dgvSeikyu.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyu.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSeikyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Seikyu, Me.colKENGEM_MEI_Seikyu, Me.colKENGEN_ID_Seikyu})
        Me.dgvSeikyu.EnableHeadersVisualStyles = False
        Me.dgvSeikyu.Location = New System.Drawing.Point(0, 0)
        Me.dgvSeikyu.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvSeikyu.Name = "dgvSeikyu"
        Me.dgvSeikyu.RowHeadersVisible = False
        Me.dgvSeikyu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvSeikyu.RowTemplate.Height = 25
        Me.dgvSeikyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyu.ShowCellToolTips = False
        Me.dgvSeikyu.Size = New System.Drawing.Size(350, 449)
        Me.dgvSeikyu.TabIndex = 100
        Me.dgvSeikyu.TabStop = False
        '
        'colCheck_Seikyu
        '
        Me.colCheck_Seikyu.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Seikyu.FalseValue = "0"
        Me.colCheck_Seikyu.HeaderText = "＃"
        Me.colCheck_Seikyu.Name = "colCheck_Seikyu"
        Me.colCheck_Seikyu.TrueValue = "1"
        Me.colCheck_Seikyu.Width = 40
        '
        'colKENGEM_MEI_Seikyu
        '
        Me.colKENGEM_MEI_Seikyu.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Seikyu.HeaderText = "権限名"
        Me.colKENGEM_MEI_Seikyu.Name = "colKENGEM_MEI_Seikyu"
        Me.colKENGEM_MEI_Seikyu.ReadOnly = True
        Me.colKENGEM_MEI_Seikyu.Width = 290
        '
        'colKENGEN_ID_Seikyu
        '
        Me.colKENGEN_ID_Seikyu.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Seikyu.HeaderText = "権限ID"
        Me.colKENGEN_ID_Seikyu.Name = "colKENGEN_ID_Seikyu"
        Me.colKENGEN_ID_Seikyu.ReadOnly = True
        Me.colKENGEN_ID_Seikyu.Visible = False
        '
        'tabNyukin
        '
        Me.tabNyukin.Controls.Add(Me.dgvNyukin)
        Me.tabNyukin.Location = New System.Drawing.Point(4, 24)
        Me.tabNyukin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabNyukin.Name = "tabNyukin"
        Me.tabNyukin.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabNyukin.Size = New System.Drawing.Size(939, 449)
        Me.tabNyukin.TabIndex = 3
        Me.tabNyukin.Text = "入金管理　　 "
        Me.tabNyukin.UseVisualStyleBackColor = True
        '
        'dgvNyukin
        '
        Me.dgvNyukin.AllowUserToAddRows = False
        Me.dgvNyukin.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNyukin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvNyukin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNyukin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Nyukin, Me.colKENGEM_MEI_Nyukin, Me.colKENGEN_ID_Nyukin})
        Me.dgvNyukin.EnableHeadersVisualStyles = False
        Me.dgvNyukin.Location = New System.Drawing.Point(0, 0)
        Me.dgvNyukin.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvNyukin.Name = "dgvNyukin"
        Me.dgvNyukin.RowHeadersVisible = False
        Me.dgvNyukin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvNyukin.RowTemplate.Height = 25
        Me.dgvNyukin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNyukin.ShowCellToolTips = False
        Me.dgvNyukin.Size = New System.Drawing.Size(350, 449)
        Me.dgvNyukin.TabIndex = 100
        Me.dgvNyukin.TabStop = False
        '
        'colCheck_Nyukin
        '
        Me.colCheck_Nyukin.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Nyukin.FalseValue = "0"
        Me.colCheck_Nyukin.HeaderText = "＃"
        Me.colCheck_Nyukin.Name = "colCheck_Nyukin"
        Me.colCheck_Nyukin.TrueValue = "1"
        Me.colCheck_Nyukin.Width = 40
        '
        'colKENGEM_MEI_Nyukin
        '
        Me.colKENGEM_MEI_Nyukin.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Nyukin.HeaderText = "権限名"
        Me.colKENGEM_MEI_Nyukin.Name = "colKENGEM_MEI_Nyukin"
        Me.colKENGEM_MEI_Nyukin.ReadOnly = True
        Me.colKENGEM_MEI_Nyukin.Width = 290
        '
        'colKENGEN_ID_Nyukin
        '
        Me.colKENGEN_ID_Nyukin.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Nyukin.HeaderText = "権限ID"
        Me.colKENGEN_ID_Nyukin.Name = "colKENGEN_ID_Nyukin"
        Me.colKENGEN_ID_Nyukin.ReadOnly = True
        Me.colKENGEN_ID_Nyukin.Visible = False
        '
        'tabSokin
        '
        Me.tabSokin.Controls.Add(Me.dgvSokin)
        Me.tabSokin.Location = New System.Drawing.Point(4, 24)
        Me.tabSokin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabSokin.Name = "tabSokin"
        Me.tabSokin.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabSokin.Size = New System.Drawing.Size(939, 449)
        Me.tabSokin.TabIndex = 4
        Me.tabSokin.Text = "送金管理　　  "
        Me.tabSokin.UseVisualStyleBackColor = True
        '
        'dgvSokin
        '
        Me.dgvSokin.AllowUserToAddRows = False
        Me.dgvSokin.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvSokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Sokin, Me.colKENGEM_MEI_Sokin, Me.colKENGEN_ID_Sokin})
        Me.dgvSokin.EnableHeadersVisualStyles = False
        Me.dgvSokin.Location = New System.Drawing.Point(0, 0)
        Me.dgvSokin.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvSokin.Name = "dgvSokin"
        Me.dgvSokin.RowHeadersVisible = False
        Me.dgvSokin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvSokin.RowTemplate.Height = 25
        Me.dgvSokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokin.ShowCellToolTips = False
        Me.dgvSokin.Size = New System.Drawing.Size(350, 449)
        Me.dgvSokin.TabIndex = 100
        Me.dgvSokin.TabStop = False
        '
        'colCheck_Sokin
        '
        Me.colCheck_Sokin.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Sokin.FalseValue = "0"
        Me.colCheck_Sokin.HeaderText = "＃"
        Me.colCheck_Sokin.Name = "colCheck_Sokin"
        Me.colCheck_Sokin.TrueValue = "1"
        Me.colCheck_Sokin.Width = 40
        '
        'colKENGEM_MEI_Sokin
        '
        Me.colKENGEM_MEI_Sokin.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Sokin.HeaderText = "権限名"
        Me.colKENGEM_MEI_Sokin.Name = "colKENGEM_MEI_Sokin"
        Me.colKENGEM_MEI_Sokin.ReadOnly = True
        Me.colKENGEM_MEI_Sokin.Width = 290
        '
        'colKENGEN_ID_Sokin
        '
        Me.colKENGEN_ID_Sokin.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Sokin.HeaderText = "権限ID"
        Me.colKENGEN_ID_Sokin.Name = "colKENGEN_ID_Sokin"
        Me.colKENGEN_ID_Sokin.ReadOnly = True
        Me.colKENGEN_ID_Sokin.Visible = False
        '
        'tabToiawase
        '
        Me.tabToiawase.Controls.Add(Me.dgvToiawase)
        Me.tabToiawase.Location = New System.Drawing.Point(4, 24)
        Me.tabToiawase.Name = "tabToiawase"
        Me.tabToiawase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabToiawase.Size = New System.Drawing.Size(939, 449)
        Me.tabToiawase.TabIndex = 5
        Me.tabToiawase.Text = "問合管理    "
        Me.tabToiawase.UseVisualStyleBackColor = True
        '
        'dgvToiawase
        '
        Me.dgvToiawase.AllowUserToAddRows = False
        Me.dgvToiawase.AllowUserToDeleteRows = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvToiawase.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvToiawase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvToiawase.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Toiawase, Me.colKENGEM_MEI_Toiawase, Me.colKENGEN_ID_Toiawase})
        Me.dgvToiawase.EnableHeadersVisualStyles = False
        Me.dgvToiawase.Location = New System.Drawing.Point(0, 0)
        Me.dgvToiawase.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvToiawase.Name = "dgvToiawase"
        Me.dgvToiawase.RowHeadersVisible = False
        Me.dgvToiawase.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvToiawase.RowTemplate.Height = 25
        Me.dgvToiawase.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvToiawase.ShowCellToolTips = False
        Me.dgvToiawase.Size = New System.Drawing.Size(350, 449)
        Me.dgvToiawase.TabIndex = 100
        Me.dgvToiawase.TabStop = False
        '
        'colCheck_Toiawase
        '
        Me.colCheck_Toiawase.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Toiawase.FalseValue = "0"
        Me.colCheck_Toiawase.HeaderText = "＃"
        Me.colCheck_Toiawase.Name = "colCheck_Toiawase"
        Me.colCheck_Toiawase.TrueValue = "1"
        Me.colCheck_Toiawase.Width = 40
        '
        'colKENGEM_MEI_Toiawase
        '
        Me.colKENGEM_MEI_Toiawase.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Toiawase.HeaderText = "権限名"
        Me.colKENGEM_MEI_Toiawase.Name = "colKENGEM_MEI_Toiawase"
        Me.colKENGEM_MEI_Toiawase.ReadOnly = True
        Me.colKENGEM_MEI_Toiawase.Width = 290
        '
        'colKENGEN_ID_Toiawase
        '
        Me.colKENGEN_ID_Toiawase.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Toiawase.HeaderText = "権限ID"
        Me.colKENGEN_ID_Toiawase.Name = "colKENGEN_ID_Toiawase"
        Me.colKENGEN_ID_Toiawase.ReadOnly = True
        Me.colKENGEN_ID_Toiawase.Visible = False
        '
        'tabShushi
        '
        Me.tabShushi.Controls.Add(Me.dgvShushi)
        Me.tabShushi.Location = New System.Drawing.Point(4, 24)
        Me.tabShushi.Name = "tabShushi"
        Me.tabShushi.Padding = New System.Windows.Forms.Padding(3)
        Me.tabShushi.Size = New System.Drawing.Size(939, 449)
        Me.tabShushi.TabIndex = 6
        Me.tabShushi.Text = "収支管理"
        Me.tabShushi.UseVisualStyleBackColor = True
        '
        'dgvShushi
        '
        Me.dgvShushi.AllowUserToAddRows = False
        Me.dgvShushi.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShushi.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvShushi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShushi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Shushi, Me.colKENGEM_MEI_Shushi, Me.colKENGEN_ID_Shushi})
        Me.dgvShushi.EnableHeadersVisualStyles = False
        Me.dgvShushi.Location = New System.Drawing.Point(0, 0)
        Me.dgvShushi.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvShushi.Name = "dgvShushi"
        Me.dgvShushi.RowHeadersVisible = False
        Me.dgvShushi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvShushi.RowTemplate.Height = 25
        Me.dgvShushi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvShushi.ShowCellToolTips = False
        Me.dgvShushi.Size = New System.Drawing.Size(350, 449)
        Me.dgvShushi.TabIndex = 100
        Me.dgvShushi.TabStop = False
        '
        'colCheck_Shushi
        '
        Me.colCheck_Shushi.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Shushi.FalseValue = "0"
        Me.colCheck_Shushi.HeaderText = "＃"
        Me.colCheck_Shushi.Name = "colCheck_Shushi"
        Me.colCheck_Shushi.TrueValue = "1"
        Me.colCheck_Shushi.Width = 40
        '
        'colKENGEM_MEI_Shushi
        '
        Me.colKENGEM_MEI_Shushi.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Shushi.HeaderText = "権限名"
        Me.colKENGEM_MEI_Shushi.Name = "colKENGEM_MEI_Shushi"
        Me.colKENGEM_MEI_Shushi.ReadOnly = True
        Me.colKENGEM_MEI_Shushi.Width = 290
        '
        'colKENGEN_ID_Shushi
        '
        Me.colKENGEN_ID_Shushi.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Shushi.HeaderText = "権限ID"
        Me.colKENGEN_ID_Shushi.Name = "colKENGEN_ID_Shushi"
        Me.colKENGEN_ID_Shushi.ReadOnly = True
        Me.colKENGEN_ID_Shushi.Visible = False
        '
        'tabYanushi
        '
        Me.tabYanushi.Controls.Add(Me.dgvYanushi)
        Me.tabYanushi.Location = New System.Drawing.Point(4, 24)
        Me.tabYanushi.Name = "tabYanushi"
        Me.tabYanushi.Padding = New System.Windows.Forms.Padding(3)
        Me.tabYanushi.Size = New System.Drawing.Size(939, 449)
        Me.tabYanushi.TabIndex = 7
        Me.tabYanushi.Text = "家主・契約者管理 "
        Me.tabYanushi.UseVisualStyleBackColor = True
        '
        'dgvYanushi
        '
        Me.dgvYanushi.AllowUserToAddRows = False
        Me.dgvYanushi.AllowUserToDeleteRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvYanushi.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvYanushi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvYanushi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Yanushi, Me.colKENGEM_MEI_Yanushi, Me.colKENGEN_ID_Yanushi})
        Me.dgvYanushi.EnableHeadersVisualStyles = False
        Me.dgvYanushi.Location = New System.Drawing.Point(0, 0)
        Me.dgvYanushi.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvYanushi.Name = "dgvYanushi"
        Me.dgvYanushi.RowHeadersVisible = False
        Me.dgvYanushi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvYanushi.RowTemplate.Height = 25
        Me.dgvYanushi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvYanushi.ShowCellToolTips = False
        Me.dgvYanushi.Size = New System.Drawing.Size(350, 449)
        Me.dgvYanushi.TabIndex = 100
        Me.dgvYanushi.TabStop = False
        '
        'colCheck_Yanushi
        '
        Me.colCheck_Yanushi.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Yanushi.FalseValue = "0"
        Me.colCheck_Yanushi.HeaderText = "＃"
        Me.colCheck_Yanushi.Name = "colCheck_Yanushi"
        Me.colCheck_Yanushi.TrueValue = "1"
        Me.colCheck_Yanushi.Width = 40
        '
        'colKENGEM_MEI_Yanushi
        '
        Me.colKENGEM_MEI_Yanushi.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Yanushi.HeaderText = "権限名"
        Me.colKENGEM_MEI_Yanushi.Name = "colKENGEM_MEI_Yanushi"
        Me.colKENGEM_MEI_Yanushi.ReadOnly = True
        Me.colKENGEM_MEI_Yanushi.Width = 290
        '
        'colKENGEN_ID_Yanushi
        '
        Me.colKENGEN_ID_Yanushi.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Yanushi.HeaderText = "権限ID"
        Me.colKENGEN_ID_Yanushi.Name = "colKENGEN_ID_Yanushi"
        Me.colKENGEN_ID_Yanushi.ReadOnly = True
        Me.colKENGEN_ID_Yanushi.Visible = False
        '
        'tabMente
        '
        Me.tabMente.Controls.Add(Me.dgvMente)
        Me.tabMente.Location = New System.Drawing.Point(4, 24)
        Me.tabMente.Name = "tabMente"
        Me.tabMente.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMente.Size = New System.Drawing.Size(939, 449)
        Me.tabMente.TabIndex = 8
        Me.tabMente.Text = "マスタメンテ・連携機能 "
        Me.tabMente.UseVisualStyleBackColor = True
        '
        'dgvMente
        '
        Me.dgvMente.AllowUserToAddRows = False
        Me.dgvMente.AllowUserToDeleteRows = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMente.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvMente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMente.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck_Mente, Me.colKENGEM_MEI_Mente, Me.colKENGEN_ID_Mente})
        Me.dgvMente.EnableHeadersVisualStyles = False
        Me.dgvMente.Location = New System.Drawing.Point(0, 0)
        Me.dgvMente.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvMente.Name = "dgvMente"
        Me.dgvMente.RowHeadersVisible = False
        Me.dgvMente.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvMente.RowTemplate.Height = 25
        Me.dgvMente.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMente.ShowCellToolTips = False
        Me.dgvMente.Size = New System.Drawing.Size(350, 449)
        Me.dgvMente.TabIndex = 100
        Me.dgvMente.TabStop = False
        '
        'colCheck_Mente
        '
        Me.colCheck_Mente.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colCheck_Mente.FalseValue = "0"
        Me.colCheck_Mente.HeaderText = "＃"
        Me.colCheck_Mente.Name = "colCheck_Mente"
        Me.colCheck_Mente.TrueValue = "1"
        Me.colCheck_Mente.Width = 40
        '
        'colKENGEM_MEI_Mente
        '
        Me.colKENGEM_MEI_Mente.DataPropertyName = "KENGEM_MEI"
        Me.colKENGEM_MEI_Mente.HeaderText = "権限名"
        Me.colKENGEM_MEI_Mente.Name = "colKENGEM_MEI_Mente"
        Me.colKENGEM_MEI_Mente.ReadOnly = True
        Me.colKENGEM_MEI_Mente.Width = 290
        '
        'colKENGEN_ID_Mente
        '
        Me.colKENGEN_ID_Mente.DataPropertyName = "KENGEN_ID"
        Me.colKENGEN_ID_Mente.HeaderText = "権限ID"
        Me.colKENGEN_ID_Mente.Name = "colKENGEN_ID_Mente"
        Me.colKENGEN_ID_Mente.ReadOnly = True
        Me.colKENGEN_ID_Mente.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "操作権限ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(25, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "操作権限"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROLE_ID
        '
        Me.txtROLE_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtROLE_ID.Location = New System.Drawing.Point(175, 64)
        Me.txtROLE_ID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtROLE_ID.MaxLength = 20
        Me.txtROLE_ID.Name = "txtROLE_ID"
        Me.txtROLE_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtROLE_ID.Size = New System.Drawing.Size(133, 27)
        Me.txtROLE_ID.TabIndex = 0
        '
        'txtROLE_MEI
        '
        Me.txtROLE_MEI.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtROLE_MEI.Location = New System.Drawing.Point(175, 99)
        Me.txtROLE_MEI.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtROLE_MEI.MaxLength = 20
        Me.txtROLE_MEI.Name = "txtROLE_MEI"
        Me.txtROLE_MEI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtROLE_MEI.Size = New System.Drawing.Size(133, 27)
        Me.txtROLE_MEI.TabIndex = 1
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(746, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 3
        Me.btnExc.Text = "登録"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(867, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'frmMenuMenteEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(994, 636)
        Me.Controls.Add(Me.txtROLE_ID)
        Me.Controls.Add(Me.txtROLE_MEI)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.tabKengen)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMenuMenteEnt"
        Me.Text = "操作権限入力(登録)"
        Me.tabKengen.ResumeLayout(False)
        Me.tabBukken.ResumeLayout(False)
        CType(Me.dgvBukken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKeiyaku.ResumeLayout(False)
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSeikyu.ResumeLayout(False)
        CType(Me.dgvSeikyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNyukin.ResumeLayout(False)
        CType(Me.dgvNyukin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSokin.ResumeLayout(False)
        CType(Me.dgvSokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabToiawase.ResumeLayout(False)
        CType(Me.dgvToiawase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabShushi.ResumeLayout(False)
        CType(Me.dgvShushi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabYanushi.ResumeLayout(False)
        CType(Me.dgvYanushi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMente.ResumeLayout(False)
        CType(Me.dgvMente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tabKengen As TabControl
    Friend WithEvents tabBukken As TabPage
    Friend WithEvents dgvBukken As DataGridView
    Friend WithEvents tabKeiyaku As TabPage
    Friend WithEvents dgvKeiyaku As DataGridView
    Friend WithEvents tabSeikyu As TabPage
    Friend WithEvents dgvSeikyu As DataGridView
    Friend WithEvents tabNyukin As TabPage
    Friend WithEvents dgvNyukin As DataGridView
    Friend WithEvents tabSokin As TabPage
    Friend WithEvents dgvSokin As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtROLE_ID As TextBox
    Friend WithEvents txtROLE_MEI As TextBox
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents tabToiawase As TabPage
    Friend WithEvents tabShushi As TabPage
    Friend WithEvents tabYanushi As TabPage
    Friend WithEvents tabMente As TabPage
    Friend WithEvents dgvToiawase As DataGridView
    Friend WithEvents dgvShushi As DataGridView
    Friend WithEvents dgvYanushi As DataGridView
    Friend WithEvents dgvMente As DataGridView
    Friend WithEvents colKENGEN_ID＿Keiyaku As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn4 As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Sokin As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Sokin As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Bukken As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Bukken As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Bukken As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Sokin As DataGridViewCheckBoxColumn
    Friend WithEvents colCheck_Keiyaku As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Keiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Keiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Seikyu As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Seikyu As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Seikyu As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Nyukin As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Nyukin As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Nyukin As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Toiawase As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Toiawase As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Toiawase As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Shushi As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Shushi As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Shushi As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Yanushi As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Yanushi As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Yanushi As DataGridViewTextBoxColumn
    Friend WithEvents colCheck_Mente As DataGridViewCheckBoxColumn
    Friend WithEvents colKENGEM_MEI_Mente As DataGridViewTextBoxColumn
    Friend WithEvents colKENGEN_ID_Mente As DataGridViewTextBoxColumn
End Class
