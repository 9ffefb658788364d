<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeiyakuList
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnKeiyakuIns = New System.Windows.Forms.Button()
        Me.btnKeiyakuUpd = New System.Windows.Forms.Button()
        Me.btnCancelIns = New System.Windows.Forms.Button()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.cmbKensakuTaisho = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbKeiyakuRenewKbn = New System.Windows.Forms.ComboBox()
        Me.cmbBukkenClass = New System.Windows.Forms.ComboBox()
        Me.cmbKeiyakuClass = New System.Windows.Forms.ComboBox()
        Me.cmbKensakuKbn = New System.Windows.Forms.ComboBox()
        Me.txtBukkenNo = New System.Windows.Forms.TextBox()
        Me.txtBukkenMeiKana = New System.Windows.Forms.TextBox()
        Me.txtBukkenMei = New System.Windows.Forms.TextBox()
        Me.txtHosyoGaisya = New System.Windows.Forms.TextBox()
        Me.txtKysId = New System.Windows.Forms.TextBox()
        Me.txtRoomNo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtTantoId = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnCancelUpd = New System.Windows.Forms.Button()
        Me.btnHosyo_Gys_Kensaku = New System.Windows.Forms.Button()
        Me.btnKYS_Mei_Kensaku = New System.Windows.Forms.Button()
        Me.btnTantosya_Kensaku = New System.Windows.Forms.Button()
        Me.lblKysMei = New System.Windows.Forms.Label()
        Me.lblHosyoGaisyaMei = New System.Windows.Forms.Label()
        Me.lblTantoMei = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dgvKeiyakuList = New System.Windows.Forms.DataGridView()
        Me.colBukken_no = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBukken_mei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoom_no = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_mei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyakuBunrui = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyakuJotai = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSyokaiKeiyakubi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_start = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_end = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKoshinTsuchiYoteibi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKaiyakubi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBukkenBunrui = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuTantosya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyakuTantosya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYachinHosyoGaisya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSyoyusya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBiko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKy_seq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKy_Renew_seq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKy_Upd_seq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBukken_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoom_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKys_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKensakubi_To = New REMS.NullableDateTimePicker2()
        Me.txtKensakubi_From = New REMS.NullableDateTimePicker2()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.btnCancelDel = New System.Windows.Forms.Button()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.lblOwnerID = New System.Windows.Forms.Label()
        Me.btnKeiyakuDel = New System.Windows.Forms.Button()
        CType(Me.dgvKeiyakuList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnKeiyakuIns
        '
        Me.btnKeiyakuIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKeiyakuIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnKeiyakuIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnKeiyakuIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakuIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnKeiyakuIns.Location = New System.Drawing.Point(536, 624)
        Me.btnKeiyakuIns.Name = "btnKeiyakuIns"
        Me.btnKeiyakuIns.Size = New System.Drawing.Size(105, 35)
        Me.btnKeiyakuIns.TabIndex = 23
        Me.btnKeiyakuIns.Text = "契約登録"
        Me.btnKeiyakuIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakuIns.UseVisualStyleBackColor = False
        '
        'btnKeiyakuUpd
        '
        Me.btnKeiyakuUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKeiyakuUpd.BackColor = System.Drawing.Color.Blue
        Me.btnKeiyakuUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnKeiyakuUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakuUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnKeiyakuUpd.Location = New System.Drawing.Point(658, 624)
        Me.btnKeiyakuUpd.Name = "btnKeiyakuUpd"
        Me.btnKeiyakuUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnKeiyakuUpd.TabIndex = 24
        Me.btnKeiyakuUpd.Text = "契約修正"
        Me.btnKeiyakuUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakuUpd.UseVisualStyleBackColor = False
        '
        'btnCancelIns
        '
        Me.btnCancelIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnCancelIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCancelIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCancelIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCancelIns.Location = New System.Drawing.Point(902, 624)
        Me.btnCancelIns.Name = "btnCancelIns"
        Me.btnCancelIns.Size = New System.Drawing.Size(105, 35)
        Me.btnCancelIns.TabIndex = 25
        Me.btnCancelIns.Text = "解約登録"
        Me.btnCancelIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelIns.UseVisualStyleBackColor = False
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1025, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 21
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(903, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 20
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(781, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 19
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1147, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 22
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'cmbKensakuTaisho
        '
        Me.cmbKensakuTaisho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKensakuTaisho.FormattingEnabled = True
        Me.cmbKensakuTaisho.Location = New System.Drawing.Point(160, 64)
        Me.cmbKensakuTaisho.MaxLength = 4
        Me.cmbKensakuTaisho.Name = "cmbKensakuTaisho"
        Me.cmbKensakuTaisho.Size = New System.Drawing.Size(133, 28)
        Me.cmbKensakuTaisho.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索対象"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 28)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "検索区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "物件番号"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 27)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "部屋番号"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 198)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "契約者名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 231)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 28)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "契約分類"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 265)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 27)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "家賃保証会社"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKeiyakuRenewKbn
        '
        Me.cmbKeiyakuRenewKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyakuRenewKbn.FormattingEnabled = True
        Me.cmbKeiyakuRenewKbn.Location = New System.Drawing.Point(730, 265)
        Me.cmbKeiyakuRenewKbn.MaxLength = 4
        Me.cmbKeiyakuRenewKbn.Name = "cmbKeiyakuRenewKbn"
        Me.cmbKeiyakuRenewKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbKeiyakuRenewKbn.TabIndex = 18
        '
        'cmbBukkenClass
        '
        Me.cmbBukkenClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBukkenClass.FormattingEnabled = True
        Me.cmbBukkenClass.Location = New System.Drawing.Point(730, 231)
        Me.cmbBukkenClass.MaxLength = 4
        Me.cmbBukkenClass.Name = "cmbBukkenClass"
        Me.cmbBukkenClass.Size = New System.Drawing.Size(133, 28)
        Me.cmbBukkenClass.TabIndex = 15
        '
        'cmbKeiyakuClass
        '
        Me.cmbKeiyakuClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyakuClass.FormattingEnabled = True
        Me.cmbKeiyakuClass.Location = New System.Drawing.Point(160, 231)
        Me.cmbKeiyakuClass.MaxLength = 4
        Me.cmbKeiyakuClass.Name = "cmbKeiyakuClass"
        Me.cmbKeiyakuClass.Size = New System.Drawing.Size(150, 28)
        Me.cmbKeiyakuClass.TabIndex = 14
        '
        'cmbKensakuKbn
        '
        Me.cmbKensakuKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKensakuKbn.FormattingEnabled = True
        Me.cmbKensakuKbn.Location = New System.Drawing.Point(160, 98)
        Me.cmbKensakuKbn.Name = "cmbKensakuKbn"
        Me.cmbKensakuKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbKensakuKbn.TabIndex = 1
        '
        'txtBukkenNo
        '
        Me.txtBukkenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukkenNo.Location = New System.Drawing.Point(160, 132)
        Me.txtBukkenNo.MaxLength = 9
        Me.txtBukkenNo.Name = "txtBukkenNo"
        Me.txtBukkenNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBukkenNo.Size = New System.Drawing.Size(100, 27)
        Me.txtBukkenNo.TabIndex = 4
        Me.txtBukkenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBukkenMeiKana
        '
        Me.txtBukkenMeiKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBukkenMeiKana.Location = New System.Drawing.Point(717, 132)
        Me.txtBukkenMeiKana.MaxLength = 100
        Me.txtBukkenMeiKana.Name = "txtBukkenMeiKana"
        Me.txtBukkenMeiKana.Size = New System.Drawing.Size(300, 27)
        Me.txtBukkenMeiKana.TabIndex = 6
        '
        'txtBukkenMei
        '
        Me.txtBukkenMei.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtBukkenMei.Location = New System.Drawing.Point(359, 132)
        Me.txtBukkenMei.MaxLength = 100
        Me.txtBukkenMei.Name = "txtBukkenMei"
        Me.txtBukkenMei.Size = New System.Drawing.Size(245, 27)
        Me.txtBukkenMei.TabIndex = 5
        '
        'txtHosyoGaisya
        '
        Me.txtHosyoGaisya.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosyoGaisya.Location = New System.Drawing.Point(160, 265)
        Me.txtHosyoGaisya.MaxLength = 9
        Me.txtHosyoGaisya.Name = "txtHosyoGaisya"
        Me.txtHosyoGaisya.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHosyoGaisya.Size = New System.Drawing.Size(100, 27)
        Me.txtHosyoGaisya.TabIndex = 16
        Me.txtHosyoGaisya.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKysId
        '
        Me.txtKysId.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKysId.Location = New System.Drawing.Point(160, 198)
        Me.txtKysId.MaxLength = 9
        Me.txtKysId.Name = "txtKysId"
        Me.txtKysId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKysId.Size = New System.Drawing.Size(100, 27)
        Me.txtKysId.TabIndex = 10
        Me.txtKysId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRoomNo
        '
        Me.txtRoomNo.Location = New System.Drawing.Point(160, 165)
        Me.txtRoomNo.MaxLength = 16
        Me.txtRoomNo.Name = "txtRoomNo"
        Me.txtRoomNo.Size = New System.Drawing.Size(150, 27)
        Me.txtRoomNo.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(299, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 27)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "物件名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(637, 132)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 27)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "物件カナ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTantoId
        '
        Me.txtTantoId.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTantoId.Location = New System.Drawing.Point(730, 198)
        Me.txtTantoId.MaxLength = 20
        Me.txtTantoId.Name = "txtTantoId"
        Me.txtTantoId.Size = New System.Drawing.Size(170, 27)
        Me.txtTantoId.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(637, 198)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 27)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "担当者"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(637, 231)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 28)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "物件分類"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(637, 265)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 28)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "契約更新業務"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancelUpd
        '
        Me.btnCancelUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelUpd.BackColor = System.Drawing.Color.Blue
        Me.btnCancelUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCancelUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCancelUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCancelUpd.Location = New System.Drawing.Point(1024, 624)
        Me.btnCancelUpd.Name = "btnCancelUpd"
        Me.btnCancelUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnCancelUpd.TabIndex = 26
        Me.btnCancelUpd.Text = "解約修正"
        Me.btnCancelUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelUpd.UseVisualStyleBackColor = False
        '
        'btnHosyo_Gys_Kensaku
        '
        Me.btnHosyo_Gys_Kensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHosyo_Gys_Kensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnHosyo_Gys_Kensaku.Location = New System.Drawing.Point(266, 265)
        Me.btnHosyo_Gys_Kensaku.Name = "btnHosyo_Gys_Kensaku"
        Me.btnHosyo_Gys_Kensaku.Size = New System.Drawing.Size(27, 27)
        Me.btnHosyo_Gys_Kensaku.TabIndex = 17
        Me.btnHosyo_Gys_Kensaku.Text = "🔍"
        Me.btnHosyo_Gys_Kensaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHosyo_Gys_Kensaku.UseVisualStyleBackColor = True
        '
        'btnKYS_Mei_Kensaku
        '
        Me.btnKYS_Mei_Kensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKYS_Mei_Kensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKYS_Mei_Kensaku.Location = New System.Drawing.Point(266, 198)
        Me.btnKYS_Mei_Kensaku.Name = "btnKYS_Mei_Kensaku"
        Me.btnKYS_Mei_Kensaku.Size = New System.Drawing.Size(27, 27)
        Me.btnKYS_Mei_Kensaku.TabIndex = 11
        Me.btnKYS_Mei_Kensaku.Text = "🔍"
        Me.btnKYS_Mei_Kensaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKYS_Mei_Kensaku.UseVisualStyleBackColor = True
        '
        'btnTantosya_Kensaku
        '
        Me.btnTantosya_Kensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTantosya_Kensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTantosya_Kensaku.Location = New System.Drawing.Point(903, 198)
        Me.btnTantosya_Kensaku.Name = "btnTantosya_Kensaku"
        Me.btnTantosya_Kensaku.Size = New System.Drawing.Size(27, 27)
        Me.btnTantosya_Kensaku.TabIndex = 13
        Me.btnTantosya_Kensaku.Text = "🔍"
        Me.btnTantosya_Kensaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTantosya_Kensaku.UseVisualStyleBackColor = True
        '
        'lblKysMei
        '
        Me.lblKysMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKysMei.Location = New System.Drawing.Point(299, 198)
        Me.lblKysMei.Name = "lblKysMei"
        Me.lblKysMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKysMei.Size = New System.Drawing.Size(305, 27)
        Me.lblKysMei.TabIndex = 11
        Me.lblKysMei.Text = "契約者"
        Me.lblKysMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHosyoGaisyaMei
        '
        Me.lblHosyoGaisyaMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHosyoGaisyaMei.Location = New System.Drawing.Point(299, 265)
        Me.lblHosyoGaisyaMei.Name = "lblHosyoGaisyaMei"
        Me.lblHosyoGaisyaMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblHosyoGaisyaMei.Size = New System.Drawing.Size(305, 27)
        Me.lblHosyoGaisyaMei.TabIndex = 17
        Me.lblHosyoGaisyaMei.Text = "家賃保証会社名"
        Me.lblHosyoGaisyaMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantoMei
        '
        Me.lblTantoMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTantoMei.Location = New System.Drawing.Point(939, 198)
        Me.lblTantoMei.Name = "lblTantoMei"
        Me.lblTantoMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTantoMei.Size = New System.Drawing.Size(250, 27)
        Me.lblTantoMei.TabIndex = 13
        Me.lblTantoMei.Text = "担当者名"
        Me.lblTantoMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(438, 99)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 27)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "~"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvKeiyakuList
        '
        Me.dgvKeiyakuList.AllowUserToAddRows = False
        Me.dgvKeiyakuList.AllowUserToDeleteRows = False
        Me.dgvKeiyakuList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvKeiyakuList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvKeiyakuList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyakuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvKeiyakuList.ColumnHeadersHeight = 25
        Me.dgvKeiyakuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyakuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBukken_no, Me.colBukken_mei, Me.colRoom_no, Me.colKYS_mei, Me.colKeiyakuBunrui, Me.colKeiyakuJotai, Me.colSyokaiKeiyakubi, Me.colKeiyaku_start, Me.colKeiyaku_end, Me.colKoshinTsuchiYoteibi, Me.colKaiyakubi, Me.colBukkenBunrui, Me.colSeikyuTantosya, Me.colKeiyakuTantosya, Me.colYachinHosyoGaisya, Me.colSyoyusya, Me.colBiko, Me.colKeiyaku_id, Me.colKy_seq, Me.colKy_Renew_seq, Me.colKy_Upd_seq, Me.colBukken_id, Me.colRoom_id, Me.colKys_id})
        Me.dgvKeiyakuList.EnableHeadersVisualStyles = False
        Me.dgvKeiyakuList.Location = New System.Drawing.Point(25, 311)
        Me.dgvKeiyakuList.Name = "dgvKeiyakuList"
        Me.dgvKeiyakuList.ReadOnly = True
        Me.dgvKeiyakuList.RowHeadersVisible = False
        Me.dgvKeiyakuList.RowTemplate.Height = 25
        Me.dgvKeiyakuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyakuList.Size = New System.Drawing.Size(1225, 292)
        Me.dgvKeiyakuList.TabIndex = 10
        Me.dgvKeiyakuList.TabStop = False
        '
        'colBukken_no
        '
        Me.colBukken_no.DataPropertyName = "BUKKEN_NO"
        Me.colBukken_no.HeaderText = "物件番号"
        Me.colBukken_no.Name = "colBukken_no"
        Me.colBukken_no.ReadOnly = True
        Me.colBukken_no.Width = 70
        '
        'colBukken_mei
        '
        Me.colBukken_mei.DataPropertyName = "BUKKEN_MEI"
        Me.colBukken_mei.HeaderText = "物件名"
        Me.colBukken_mei.Name = "colBukken_mei"
        Me.colBukken_mei.ReadOnly = True
        Me.colBukken_mei.Width = 240
        '
        'colRoom_no
        '
        Me.colRoom_no.DataPropertyName = "ROOM_NO"
        Me.colRoom_no.HeaderText = "部屋番号"
        Me.colRoom_no.Name = "colRoom_no"
        Me.colRoom_no.ReadOnly = True
        Me.colRoom_no.Width = 70
        '
        'colKYS_mei
        '
        Me.colKYS_mei.DataPropertyName = "KYS_MEI"
        Me.colKYS_mei.HeaderText = "契約者名"
        Me.colKYS_mei.Name = "colKYS_mei"
        Me.colKYS_mei.ReadOnly = True
        Me.colKYS_mei.Width = 150
        '
        'colKeiyakuBunrui
        '
        Me.colKeiyakuBunrui.DataPropertyName = "KEIYAKU_CLASS"
        Me.colKeiyakuBunrui.HeaderText = "契約分類"
        Me.colKeiyakuBunrui.Name = "colKeiyakuBunrui"
        Me.colKeiyakuBunrui.ReadOnly = True
        Me.colKeiyakuBunrui.Width = 80
        '
        'colKeiyakuJotai
        '
        Me.colKeiyakuJotai.DataPropertyName = "KEIYAKU_STATUS"
        Me.colKeiyakuJotai.HeaderText = "契約状態"
        Me.colKeiyakuJotai.Name = "colKeiyakuJotai"
        Me.colKeiyakuJotai.ReadOnly = True
        Me.colKeiyakuJotai.Width = 80
        '
        'colSyokaiKeiyakubi
        '
        Me.colSyokaiKeiyakubi.DataPropertyName = "KEIYAKU_DATE"
        Me.colSyokaiKeiyakubi.HeaderText = "初回契約日"
        Me.colSyokaiKeiyakubi.Name = "colSyokaiKeiyakubi"
        Me.colSyokaiKeiyakubi.ReadOnly = True
        Me.colSyokaiKeiyakubi.Width = 90
        '
        'colKeiyaku_start
        '
        Me.colKeiyaku_start.DataPropertyName = "KEIYAKU_KIKAN_FROM"
        Me.colKeiyaku_start.HeaderText = "契約開始日"
        Me.colKeiyaku_start.Name = "colKeiyaku_start"
        Me.colKeiyaku_start.ReadOnly = True
        Me.colKeiyaku_start.Width = 90
        '
        'colKeiyaku_end
        '
        Me.colKeiyaku_end.DataPropertyName = "KEIYAKU_KIKAN_TO"
        Me.colKeiyaku_end.HeaderText = "契約終了日"
        Me.colKeiyaku_end.Name = "colKeiyaku_end"
        Me.colKeiyaku_end.ReadOnly = True
        Me.colKeiyaku_end.Width = 90
        '
        'colKoshinTsuchiYoteibi
        '
        Me.colKoshinTsuchiYoteibi.DataPropertyName = "RENEW_NOTICE_YOTEI_DATE"
        Me.colKoshinTsuchiYoteibi.HeaderText = "更新通知予定日"
        Me.colKoshinTsuchiYoteibi.Name = "colKoshinTsuchiYoteibi"
        Me.colKoshinTsuchiYoteibi.ReadOnly = True
        Me.colKoshinTsuchiYoteibi.Width = 90
        '
        'colKaiyakubi
        '
        Me.colKaiyakubi.DataPropertyName = "CANCEL_DATE"
        Me.colKaiyakubi.HeaderText = "解約日"
        Me.colKaiyakubi.Name = "colKaiyakubi"
        Me.colKaiyakubi.ReadOnly = True
        Me.colKaiyakubi.Width = 90
        '
        'colBukkenBunrui
        '
        Me.colBukkenBunrui.DataPropertyName = "BK_CLASS"
        Me.colBukkenBunrui.HeaderText = "物件分類"
        Me.colBukkenBunrui.Name = "colBukkenBunrui"
        Me.colBukkenBunrui.ReadOnly = True
        Me.colBukkenBunrui.Width = 80
        '
        'colSeikyuTantosya
        '
        Me.colSeikyuTantosya.DataPropertyName = "STANTO_MEI"
        Me.colSeikyuTantosya.HeaderText = "請求担当者"
        Me.colSeikyuTantosya.Name = "colSeikyuTantosya"
        Me.colSeikyuTantosya.ReadOnly = True
        Me.colSeikyuTantosya.Width = 120
        '
        'colKeiyakuTantosya
        '
        Me.colKeiyakuTantosya.DataPropertyName = "KTANTO_MEI"
        Me.colKeiyakuTantosya.HeaderText = "契約担当者"
        Me.colKeiyakuTantosya.Name = "colKeiyakuTantosya"
        Me.colKeiyakuTantosya.ReadOnly = True
        Me.colKeiyakuTantosya.Width = 120
        '
        'colYachinHosyoGaisya
        '
        Me.colYachinHosyoGaisya.DataPropertyName = "HOSYO_GYS_MEI"
        Me.colYachinHosyoGaisya.HeaderText = "家賃保証会社"
        Me.colYachinHosyoGaisya.Name = "colYachinHosyoGaisya"
        Me.colYachinHosyoGaisya.ReadOnly = True
        Me.colYachinHosyoGaisya.Width = 200
        '
        'colSyoyusya
        '
        Me.colSyoyusya.DataPropertyName = "OWNER_MEI"
        Me.colSyoyusya.HeaderText = "所有者"
        Me.colSyoyusya.Name = "colSyoyusya"
        Me.colSyoyusya.ReadOnly = True
        Me.colSyoyusya.Width = 120
        '
        'colBiko
        '
        Me.colBiko.DataPropertyName = "BIKO"
        Me.colBiko.HeaderText = "備考"
        Me.colBiko.Name = "colBiko"
        Me.colBiko.ReadOnly = True
        Me.colBiko.Width = 200
        '
        'colKeiyaku_id
        '
        Me.colKeiyaku_id.DataPropertyName = "KEIYAKU_ID"
        Me.colKeiyaku_id.HeaderText = "契約ID"
        Me.colKeiyaku_id.Name = "colKeiyaku_id"
        Me.colKeiyaku_id.ReadOnly = True
        Me.colKeiyaku_id.Visible = False
        '
        'colKy_seq
        '
        Me.colKy_seq.DataPropertyName = "KY_SEQ"
        Me.colKy_seq.HeaderText = "契約連番"
        Me.colKy_seq.Name = "colKy_seq"
        Me.colKy_seq.ReadOnly = True
        Me.colKy_seq.Visible = False
        '
        'colKy_Renew_seq
        '
        Me.colKy_Renew_seq.DataPropertyName = "KY_RENEW_SEQ"
        Me.colKy_Renew_seq.HeaderText = "契約更新連番"
        Me.colKy_Renew_seq.Name = "colKy_Renew_seq"
        Me.colKy_Renew_seq.ReadOnly = True
        Me.colKy_Renew_seq.Visible = False
        '
        'colKy_Upd_seq
        '
        Me.colKy_Upd_seq.DataPropertyName = "KY_UPD_SEQ"
        Me.colKy_Upd_seq.HeaderText = "修正連番"
        Me.colKy_Upd_seq.Name = "colKy_Upd_seq"
        Me.colKy_Upd_seq.ReadOnly = True
        Me.colKy_Upd_seq.Visible = False
        '
        'colBukken_id
        '
        Me.colBukken_id.DataPropertyName = "BUKKEN_ID"
        Me.colBukken_id.HeaderText = "物件ID"
        Me.colBukken_id.Name = "colBukken_id"
        Me.colBukken_id.ReadOnly = True
        Me.colBukken_id.Visible = False
        '
        'colRoom_id
        '
        Me.colRoom_id.DataPropertyName = "ROOM_ID"
        Me.colRoom_id.HeaderText = "部屋ID"
        Me.colRoom_id.Name = "colRoom_id"
        Me.colRoom_id.ReadOnly = True
        Me.colRoom_id.Visible = False
        '
        'colKys_id
        '
        Me.colKys_id.DataPropertyName = "KYS_ID"
        Me.colKys_id.HeaderText = "契約者ID"
        Me.colKys_id.Name = "colKys_id"
        Me.colKys_id.ReadOnly = True
        Me.colKys_id.Visible = False
        '
        'txtKensakubi_To
        '
        Me.txtKensakubi_To.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        Me.txtKensakubi_To.Location = New System.Drawing.Point(471, 99)
        Me.txtKensakubi_To.Name = "txtKensakubi_To"
        Me.txtKensakubi_To.Size = New System.Drawing.Size(133, 27)
        Me.txtKensakubi_To.TabIndex = 3
        Me.txtKensakubi_To.Value = Nothing
        '
        'txtKensakubi_From
        '
        Me.txtKensakubi_From.Format = System.Windows.Forms.DateTimePickerFormat.[Custom]
        Me.txtKensakubi_From.Location = New System.Drawing.Point(299, 99)
        Me.txtKensakubi_From.Name = "txtKensakubi_From"
        Me.txtKensakubi_From.Size = New System.Drawing.Size(133, 27)
        Me.txtKensakubi_From.TabIndex = 2
        Me.txtKensakubi_From.Value = Nothing
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(160, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(37, 22)
        Me.lblRow.TabIndex = 52
        Me.lblRow.Text = "行数"
        Me.lblRow.Visible = False
        '
        'btnCancelDel
        '
        Me.btnCancelDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelDel.BackColor = System.Drawing.Color.Blue
        Me.btnCancelDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCancelDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCancelDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCancelDel.Location = New System.Drawing.Point(1146, 624)
        Me.btnCancelDel.Name = "btnCancelDel"
        Me.btnCancelDel.Size = New System.Drawing.Size(105, 35)
        Me.btnCancelDel.TabIndex = 27
        Me.btnCancelDel.Text = "解約削除"
        Me.btnCancelDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelDel.UseVisualStyleBackColor = False
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(316, 165)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(150, 4)
        Me.lstROOM_NO.TabIndex = 9
        Me.lstROOM_NO.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Location = New System.Drawing.Point(316, 165)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 8
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(1061, 132)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(123, 27)
        Me.lblBUKKEN_ID.TabIndex = 206
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.Visible = False
        '
        'lblOwnerID
        '
        Me.lblOwnerID.AutoSize = True
        Me.lblOwnerID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOwnerID.Location = New System.Drawing.Point(572, 18)
        Me.lblOwnerID.Name = "lblOwnerID"
        Me.lblOwnerID.Size = New System.Drawing.Size(52, 22)
        Me.lblOwnerID.TabIndex = 207
        Me.lblOwnerID.Text = "家主ID"
        Me.lblOwnerID.Visible = False
        '
        'btnKeiyakuDel
        '
        Me.btnKeiyakuDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKeiyakuDel.BackColor = System.Drawing.Color.Blue
        Me.btnKeiyakuDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnKeiyakuDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakuDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnKeiyakuDel.Location = New System.Drawing.Point(780, 624)
        Me.btnKeiyakuDel.Name = "btnKeiyakuDel"
        Me.btnKeiyakuDel.Size = New System.Drawing.Size(105, 35)
        Me.btnKeiyakuDel.TabIndex = 208
        Me.btnKeiyakuDel.Text = "契約削除"
        Me.btnKeiyakuDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakuDel.UseVisualStyleBackColor = False
        '
        'frmKeiyakuList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.btnKeiyakuDel)
        Me.Controls.Add(Me.lblOwnerID)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.btnCancelDel)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.txtKensakubi_To)
        Me.Controls.Add(Me.txtKensakubi_From)
        Me.Controls.Add(Me.dgvKeiyakuList)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblTantoMei)
        Me.Controls.Add(Me.lblHosyoGaisyaMei)
        Me.Controls.Add(Me.lblKysMei)
        Me.Controls.Add(Me.btnTantosya_Kensaku)
        Me.Controls.Add(Me.btnKYS_Mei_Kensaku)
        Me.Controls.Add(Me.btnHosyo_Gys_Kensaku)
        Me.Controls.Add(Me.btnCancelUpd)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtTantoId)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtRoomNo)
        Me.Controls.Add(Me.txtKysId)
        Me.Controls.Add(Me.txtHosyoGaisya)
        Me.Controls.Add(Me.txtBukkenMei)
        Me.Controls.Add(Me.txtBukkenMeiKana)
        Me.Controls.Add(Me.txtBukkenNo)
        Me.Controls.Add(Me.cmbKensakuKbn)
        Me.Controls.Add(Me.cmbKeiyakuClass)
        Me.Controls.Add(Me.cmbBukkenClass)
        Me.Controls.Add(Me.cmbKeiyakuRenewKbn)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbKensakuTaisho)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnCancelIns)
        Me.Controls.Add(Me.btnKeiyakuUpd)
        Me.Controls.Add(Me.btnKeiyakuIns)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmKeiyakuList"
        Me.Text = "契約一覧"
        CType(Me.dgvKeiyakuList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnKeiyakuIns As System.Windows.Forms.Button
    Friend WithEvents btnKeiyakuUpd As System.Windows.Forms.Button
    Friend WithEvents btnCancelIns As System.Windows.Forms.Button
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents cmbKensakuTaisho As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbKeiyakuRenewKbn As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBukkenClass As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKeiyakuClass As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKensakuKbn As System.Windows.Forms.ComboBox
    Friend WithEvents txtBukkenNo As System.Windows.Forms.TextBox
    Friend WithEvents txtBukkenMeiKana As System.Windows.Forms.TextBox
    Friend WithEvents txtBukkenMei As System.Windows.Forms.TextBox
    Friend WithEvents txtHosyoGaisya As System.Windows.Forms.TextBox
    Friend WithEvents txtKysId As System.Windows.Forms.TextBox
    Friend WithEvents txtRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTantoId As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnCancelUpd As System.Windows.Forms.Button
    Friend WithEvents btnHosyo_Gys_Kensaku As System.Windows.Forms.Button
    Friend WithEvents btnKYS_Mei_Kensaku As System.Windows.Forms.Button
    Friend WithEvents btnTantosya_Kensaku As System.Windows.Forms.Button
    Friend WithEvents lblKysMei As System.Windows.Forms.Label
    Friend WithEvents lblHosyoGaisyaMei As System.Windows.Forms.Label
    Friend WithEvents lblTantoMei As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dgvKeiyakuList As System.Windows.Forms.DataGridView
    Friend WithEvents txtKensakubi_To As NullableDateTimePicker2
    Friend WithEvents txtKensakubi_From As NullableDateTimePicker2
    Friend WithEvents lblRow As System.Windows.Forms.Label
    Friend WithEvents colBukken_no As DataGridViewTextBoxColumn
    Friend WithEvents colBukken_mei As DataGridViewTextBoxColumn
    Friend WithEvents colRoom_no As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_mei As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakuBunrui As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakuJotai As DataGridViewTextBoxColumn
    Friend WithEvents colSyokaiKeiyakubi As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_start As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_end As DataGridViewTextBoxColumn
    Friend WithEvents colKoshinTsuchiYoteibi As DataGridViewTextBoxColumn
    Friend WithEvents colKaiyakubi As DataGridViewTextBoxColumn
    Friend WithEvents colBukkenBunrui As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuTantosya As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakuTantosya As DataGridViewTextBoxColumn
    Friend WithEvents colYachinHosyoGaisya As DataGridViewTextBoxColumn
    Friend WithEvents colSyoyusya As DataGridViewTextBoxColumn
    Friend WithEvents colBiko As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_id As DataGridViewTextBoxColumn
    Friend WithEvents colKy_seq As DataGridViewTextBoxColumn
    Friend WithEvents colKy_Renew_seq As DataGridViewTextBoxColumn
    Friend WithEvents colKy_Upd_seq As DataGridViewTextBoxColumn
    Friend WithEvents colBukken_id As DataGridViewTextBoxColumn
    Friend WithEvents colRoom_id As DataGridViewTextBoxColumn
    Friend WithEvents colKys_id As DataGridViewTextBoxColumn
    Friend WithEvents btnCancelDel As Button
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lblOwnerID As Label
    Friend WithEvents btnKeiyakuDel As Button
End Class
