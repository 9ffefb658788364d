<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKanrizyohoFurikomiEnt
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim HeaderCell4 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell5 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell6 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtFURIKOMI_CLIENT_CD = New System.Windows.Forms.TextBox()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbTESURYO_PAY_KBN = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSEQ_NO = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFURIKOMI_CLIENT_KANA = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSEND_FILE_PATH = New System.Windows.Forms.TextBox()
        Me.lblFURIKOMISAKI_KBN = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblBANK_MEI = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvTESURYO_SETTEI = New REMS.CustomHeaderDataGridView()
        Me.colFURIKOMI_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMDG_DOKO_DOSHITEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMDG_DOKO_TASHITEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMDG_TAKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDNSN_DOKO_DOSHITEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDNSN_DOKO_TASHITEN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDNSN_TAKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkWO_CONV_FLG = New System.Windows.Forms.CheckBox()
        Me.txtBIKO = New System.Windows.Forms.TextBox()
        CType(Me.dgvTESURYO_SETTEI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFURIKOMI_CLIENT_CD
        '
        Me.txtFURIKOMI_CLIENT_CD.Location = New System.Drawing.Point(162, 355)
        Me.txtFURIKOMI_CLIENT_CD.MaxLength = 100
        Me.txtFURIKOMI_CLIENT_CD.Name = "txtFURIKOMI_CLIENT_CD"
        Me.txtFURIKOMI_CLIENT_CD.Size = New System.Drawing.Size(250, 27)
        Me.txtFURIKOMI_CLIENT_CD.TabIndex = 3
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(786, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 8
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(907, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 9
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 28)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "振込先区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTESURYO_PAY_KBN
        '
        Me.cmbTESURYO_PAY_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTESURYO_PAY_KBN.FormattingEnabled = True
        Me.cmbTESURYO_PAY_KBN.Location = New System.Drawing.Point(162, 129)
        Me.cmbTESURYO_PAY_KBN.Name = "cmbTESURYO_PAY_KBN"
        Me.cmbTESURYO_PAY_KBN.Size = New System.Drawing.Size(140, 28)
        Me.cmbTESURYO_PAY_KBN.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 28)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "手数料負担"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSEQ_NO
        '
        Me.cmbSEQ_NO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSEQ_NO.FormattingEnabled = True
        Me.cmbSEQ_NO.Location = New System.Drawing.Point(162, 95)
        Me.cmbSEQ_NO.Name = "cmbSEQ_NO"
        Me.cmbSEQ_NO.Size = New System.Drawing.Size(140, 28)
        Me.cmbSEQ_NO.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 355)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "振込依頼人コード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 388)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 27)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "振込依頼人カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFURIKOMI_CLIENT_KANA
        '
        Me.txtFURIKOMI_CLIENT_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtFURIKOMI_CLIENT_KANA.Location = New System.Drawing.Point(162, 388)
        Me.txtFURIKOMI_CLIENT_KANA.MaxLength = 100
        Me.txtFURIKOMI_CLIENT_KANA.Name = "txtFURIKOMI_CLIENT_KANA"
        Me.txtFURIKOMI_CLIENT_KANA.Size = New System.Drawing.Size(250, 27)
        Me.txtFURIKOMI_CLIENT_KANA.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 421)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 27)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "送信ファイル名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEND_FILE_PATH
        '
        Me.txtSEND_FILE_PATH.Location = New System.Drawing.Point(162, 421)
        Me.txtSEND_FILE_PATH.MaxLength = 256
        Me.txtSEND_FILE_PATH.Name = "txtSEND_FILE_PATH"
        Me.txtSEND_FILE_PATH.Size = New System.Drawing.Size(850, 27)
        Me.txtSEND_FILE_PATH.TabIndex = 5
        '
        'lblFURIKOMISAKI_KBN
        '
        Me.lblFURIKOMISAKI_KBN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFURIKOMISAKI_KBN.Location = New System.Drawing.Point(162, 61)
        Me.lblFURIKOMISAKI_KBN.Name = "lblFURIKOMISAKI_KBN"
        Me.lblFURIKOMISAKI_KBN.Size = New System.Drawing.Size(140, 28)
        Me.lblFURIKOMISAKI_KBN.TabIndex = 113
        Me.lblFURIKOMISAKI_KBN.Text = "振込先区分"
        Me.lblFURIKOMISAKI_KBN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 95)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 28)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "会社銀行番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBANK_MEI
        '
        Me.lblBANK_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBANK_MEI.Location = New System.Drawing.Point(308, 95)
        Me.lblBANK_MEI.Name = "lblBANK_MEI"
        Me.lblBANK_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBANK_MEI.Size = New System.Drawing.Size(360, 28)
        Me.lblBANK_MEI.TabIndex = 115
        Me.lblBANK_MEI.Text = "会社銀行名"
        Me.lblBANK_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 163)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 28)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "手数料設定"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvTESURYO_SETTEI
        '
        Me.dgvTESURYO_SETTEI.ColumnHeaderBorderStyle = REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.[SingleLine]
        Me.dgvTESURYO_SETTEI.ColumnHeaderRowCount = 2
        Me.dgvTESURYO_SETTEI.ColumnHeaderRowHeight = 30
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTESURYO_SETTEI.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTESURYO_SETTEI.ColumnHeadersHeight = 50
        Me.dgvTESURYO_SETTEI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTESURYO_SETTEI.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFURIKOMI_GAKU, Me.colMDG_DOKO_DOSHITEN, Me.colMDG_DOKO_TASHITEN, Me.colMDG_TAKO, Me.colDNSN_DOKO_DOSHITEN, Me.colDNSN_DOKO_TASHITEN, Me.colDNSN_TAKO})
        Me.dgvTESURYO_SETTEI.EnableHeadersVisualStyles = False
        HeaderCell4.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell4.Column = 0
        HeaderCell4.ColumnSpan = 1
        HeaderCell4.ForeColor = System.Drawing.Color.Empty
        HeaderCell4.Row = 0
        HeaderCell4.RowSpan = 2
        HeaderCell4.SortVisible = False
        HeaderCell4.Text = "金額"
        HeaderCell4.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell4.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell5.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell5.Column = 1
        HeaderCell5.ColumnSpan = 3
        HeaderCell5.ForeColor = System.Drawing.Color.Empty
        HeaderCell5.Row = 0
        HeaderCell5.RowSpan = 1
        HeaderCell5.SortVisible = False
        HeaderCell5.Text = "窓口"
        HeaderCell5.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell5.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell6.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell6.Column = 4
        HeaderCell6.ColumnSpan = 3
        HeaderCell6.ForeColor = System.Drawing.Color.Empty
        HeaderCell6.Row = 0
        HeaderCell6.RowSpan = 1
        HeaderCell6.SortVisible = False
        HeaderCell6.Text = "電信"
        HeaderCell6.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell6.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvTESURYO_SETTEI.HeaderCells.Add(HeaderCell4)
        Me.dgvTESURYO_SETTEI.HeaderCells.Add(HeaderCell5)
        Me.dgvTESURYO_SETTEI.HeaderCells.Add(HeaderCell6)
        Me.dgvTESURYO_SETTEI.Location = New System.Drawing.Point(60, 193)
        Me.dgvTESURYO_SETTEI.Name = "dgvTESURYO_SETTEI"
        Me.dgvTESURYO_SETTEI.RowTemplate.Height = 25
        Me.dgvTESURYO_SETTEI.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTESURYO_SETTEI.Size = New System.Drawing.Size(952, 156)
        Me.dgvTESURYO_SETTEI.TabIndex = 2
        '
        'colFURIKOMI_GAKU
        '
        Me.colFURIKOMI_GAKU.DataPropertyName = "FURIKOMI_GAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colFURIKOMI_GAKU.DefaultCellStyle = DataGridViewCellStyle5
        Me.colFURIKOMI_GAKU.HeaderText = "金額"
        Me.colFURIKOMI_GAKU.MaxInputLength = 9
        Me.colFURIKOMI_GAKU.Name = "colFURIKOMI_GAKU"
        Me.colFURIKOMI_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFURIKOMI_GAKU.Width = 160
        '
        'colMDG_DOKO_DOSHITEN
        '
        Me.colMDG_DOKO_DOSHITEN.DataPropertyName = "MDG_DOKO_DOSHITEN"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colMDG_DOKO_DOSHITEN.DefaultCellStyle = DataGridViewCellStyle6
        Me.colMDG_DOKO_DOSHITEN.HeaderText = "同行同支店"
        Me.colMDG_DOKO_DOSHITEN.MaxInputLength = 9
        Me.colMDG_DOKO_DOSHITEN.Name = "colMDG_DOKO_DOSHITEN"
        Me.colMDG_DOKO_DOSHITEN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMDG_DOKO_DOSHITEN.Width = 120
        '
        'colMDG_DOKO_TASHITEN
        '
        Me.colMDG_DOKO_TASHITEN.DataPropertyName = "MDG_DOKO_TASHITEN"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "#,0"
        Me.colMDG_DOKO_TASHITEN.DefaultCellStyle = DataGridViewCellStyle1
        Me.colMDG_DOKO_TASHITEN.HeaderText = "同行他支店"
        Me.colMDG_DOKO_TASHITEN.MaxInputLength = 9
        Me.colMDG_DOKO_TASHITEN.Name = "colMDG_DOKO_TASHITEN"
        Me.colMDG_DOKO_TASHITEN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMDG_DOKO_TASHITEN.Width = 120
        '
        'colMDG_TAKO
        '
        Me.colMDG_TAKO.DataPropertyName = "MDG_TAKO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colMDG_TAKO.DefaultCellStyle = DataGridViewCellStyle2
        Me.colMDG_TAKO.HeaderText = "他行"
        Me.colMDG_TAKO.MaxInputLength = 9
        Me.colMDG_TAKO.Name = "colMDG_TAKO"
        Me.colMDG_TAKO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMDG_TAKO.Width = 120
        '
        'colDNSN_DOKO_DOSHITEN
        '
        Me.colDNSN_DOKO_DOSHITEN.DataPropertyName = "DNSN_DOKO_DOSHITEN"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colDNSN_DOKO_DOSHITEN.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDNSN_DOKO_DOSHITEN.HeaderText = "同行同支店"
        Me.colDNSN_DOKO_DOSHITEN.MaxInputLength = 9
        Me.colDNSN_DOKO_DOSHITEN.Name = "colDNSN_DOKO_DOSHITEN"
        Me.colDNSN_DOKO_DOSHITEN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDNSN_DOKO_DOSHITEN.Width = 120
        '
        'colDNSN_DOKO_TASHITEN
        '
        Me.colDNSN_DOKO_TASHITEN.DataPropertyName = "DNSN_DOKO_TASHITEN"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        Me.colDNSN_DOKO_TASHITEN.DefaultCellStyle = DataGridViewCellStyle7
        Me.colDNSN_DOKO_TASHITEN.HeaderText = "同行他支店"
        Me.colDNSN_DOKO_TASHITEN.MaxInputLength = 9
        Me.colDNSN_DOKO_TASHITEN.Name = "colDNSN_DOKO_TASHITEN"
        Me.colDNSN_DOKO_TASHITEN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDNSN_DOKO_TASHITEN.Width = 120
        '
        'colDNSN_TAKO
        '
        Me.colDNSN_TAKO.DataPropertyName = "DNSN_TAKO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colDNSN_TAKO.DefaultCellStyle = DataGridViewCellStyle8
        Me.colDNSN_TAKO.HeaderText = "他行"
        Me.colDNSN_TAKO.MaxInputLength = 9
        Me.colDNSN_TAKO.Name = "colDNSN_TAKO"
        Me.colDNSN_TAKO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDNSN_TAKO.Width = 120
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(25, 487)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 27)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "備考"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkWO_CONV_FLG
        '
        Me.chkWO_CONV_FLG.Checked = True
        Me.chkWO_CONV_FLG.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWO_CONV_FLG.Location = New System.Drawing.Point(25, 454)
        Me.chkWO_CONV_FLG.Name = "chkWO_CONV_FLG"
        Me.chkWO_CONV_FLG.Size = New System.Drawing.Size(184, 27)
        Me.chkWO_CONV_FLG.TabIndex = 6
        Me.chkWO_CONV_FLG.Text = "「ヲ」を「オ」に変更する"
        Me.chkWO_CONV_FLG.UseVisualStyleBackColor = True
        '
        'txtBIKO
        '
        Me.txtBIKO.Location = New System.Drawing.Point(162, 487)
        Me.txtBIKO.MaxLength = 100
        Me.txtBIKO.Name = "txtBIKO"
        Me.txtBIKO.Size = New System.Drawing.Size(250, 27)
        Me.txtBIKO.TabIndex = 7
        '
        'frmKanrizyohoFurikomiEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1034, 531)
        Me.Controls.Add(Me.txtBIKO)
        Me.Controls.Add(Me.chkWO_CONV_FLG)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.dgvTESURYO_SETTEI)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblBANK_MEI)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblFURIKOMISAKI_KBN)
        Me.Controls.Add(Me.txtSEND_FILE_PATH)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtFURIKOMI_CLIENT_KANA)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbSEQ_NO)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbTESURYO_PAY_KBN)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.txtFURIKOMI_CLIENT_CD)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmKanrizyohoFurikomiEnt"
        Me.Text = "送金管理詳細設定"
        CType(Me.dgvTESURYO_SETTEI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtFURIKOMI_CLIENT_CD As TextBox
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbTESURYO_PAY_KBN As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbSEQ_NO As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFURIKOMI_CLIENT_KANA As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSEND_FILE_PATH As TextBox
    Friend WithEvents lblFURIKOMISAKI_KBN As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblBANK_MEI As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents chkWO_CONV_FLG As CheckBox
    Friend WithEvents txtBIKO As TextBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents dgvTESURYO_SETTEI As CustomHeaderDataGridView
    Friend WithEvents colFURIKOMI_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colMDG_DOKO_DOSHITEN As DataGridViewTextBoxColumn
    Friend WithEvents colMDG_DOKO_TASHITEN As DataGridViewTextBoxColumn
    Friend WithEvents colMDG_TAKO As DataGridViewTextBoxColumn
    Friend WithEvents colDNSN_DOKO_DOSHITEN As DataGridViewTextBoxColumn
    Friend WithEvents colDNSN_DOKO_TASHITEN As DataGridViewTextBoxColumn
    Friend WithEvents colDNSN_TAKO As DataGridViewTextBoxColumn
End Class
