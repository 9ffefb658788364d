<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMinyuikinList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントのクリーンアップを実行する際に使用
    'します。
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSeikyuHi_from = New REMS.NullableDateTimePicker2()
        Me.txtSeikyuHi_to = New REMS.NullableDateTimePicker2()
        Me.txtKysId = New System.Windows.Forms.TextBox()
        Me.btnKeiyakusha = New System.Windows.Forms.Button()
        Me.lblKysMei = New System.Windows.Forms.Label()
        Me.dgvMinyukinList = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSeikyuTsuki = New REMS.NullableDateTimePicker2()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBukkenFrom = New System.Windows.Forms.Button()
        Me.lblBukken_mei_From = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO_FROM = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO_TO = New System.Windows.Forms.TextBox()
        Me.btnBukkenTo = New System.Windows.Forms.Button()
        Me.lblBukken_mei_To = New System.Windows.Forms.Label()
        Me.lblOwnerID = New System.Windows.Forms.Label()
        Me.colUSER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_START_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvMinyukinList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(981, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 11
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
        Me.btnClear.Location = New System.Drawing.Point(855, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 10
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
        Me.btnSearch.Location = New System.Drawing.Point(729, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 9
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
        Me.btnEnd.Location = New System.Drawing.Point(1107, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 12
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "請求締日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "請求先"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(268, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSeikyuHi_from
        '
        Me.txtSeikyuHi_from.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuHi_from.Location = New System.Drawing.Point(129, 97)
        Me.txtSeikyuHi_from.Name = "txtSeikyuHi_from"
        Me.txtSeikyuHi_from.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuHi_from.TabIndex = 1
        Me.txtSeikyuHi_from.Value = Nothing
        '
        'txtSeikyuHi_to
        '
        Me.txtSeikyuHi_to.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuHi_to.Location = New System.Drawing.Point(301, 97)
        Me.txtSeikyuHi_to.Name = "txtSeikyuHi_to"
        Me.txtSeikyuHi_to.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuHi_to.TabIndex = 2
        Me.txtSeikyuHi_to.Value = Nothing
        '
        'txtKysId
        '
        Me.txtKysId.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKysId.Location = New System.Drawing.Point(129, 130)
        Me.txtKysId.MaxLength = 9
        Me.txtKysId.Name = "txtKysId"
        Me.txtKysId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKysId.Size = New System.Drawing.Size(100, 27)
        Me.txtKysId.TabIndex = 3
        Me.txtKysId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKeiyakusha
        '
        Me.btnKeiyakusha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyakusha.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakusha.Location = New System.Drawing.Point(235, 130)
        Me.btnKeiyakusha.Name = "btnKeiyakusha"
        Me.btnKeiyakusha.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyakusha.TabIndex = 4
        Me.btnKeiyakusha.Text = "🔍"
        Me.btnKeiyakusha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakusha.UseVisualStyleBackColor = True
        '
        'lblKysMei
        '
        Me.lblKysMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKysMei.Location = New System.Drawing.Point(268, 130)
        Me.lblKysMei.Name = "lblKysMei"
        Me.lblKysMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKysMei.Size = New System.Drawing.Size(460, 27)
        Me.lblKysMei.TabIndex = 4
        Me.lblKysMei.Text = "請求先名"
        Me.lblKysMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvMinyukinList
        '
        Me.dgvMinyukinList.AllowUserToAddRows = False
        Me.dgvMinyukinList.AllowUserToDeleteRows = False
        Me.dgvMinyukinList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMinyukinList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMinyukinList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMinyukinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMinyukinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMinyukinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUSER_MEI, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colKYS_MEI, Me.colNYUKIN_ITEM, Me.colNYUKIN_KBN, Me.colFURIKAE_START_MONTH, Me.colMonth_13, Me.colMonth_12, Me.colMonth_11, Me.colMonth_10, Me.colMonth_09, Me.colMonth_08, Me.colMonth_07, Me.colMonth_06, Me.colMonth_05, Me.colMonth_04, Me.colMonth_03, Me.colMonth_02, Me.colMonth_01, Me.colTotal})
        Me.dgvMinyukinList.EnableHeadersVisualStyles = False
        Me.dgvMinyukinList.Location = New System.Drawing.Point(25, 205)
        Me.dgvMinyukinList.Name = "dgvMinyukinList"
        Me.dgvMinyukinList.ReadOnly = True
        Me.dgvMinyukinList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvMinyukinList.RowHeadersVisible = False
        Me.dgvMinyukinList.RowTemplate.Height = 25
        Me.dgvMinyukinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMinyukinList.Size = New System.Drawing.Size(1187, 467)
        Me.dgvMinyukinList.TabIndex = 79
        Me.dgvMinyukinList.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 27)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "物件番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyuTsuki
        '
        Me.txtSeikyuTsuki.CustomFormat = "yyyy/MM"
        Me.txtSeikyuTsuki.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuTsuki.Location = New System.Drawing.Point(129, 64)
        Me.txtSeikyuTsuki.Name = "txtSeikyuTsuki"
        Me.txtSeikyuTsuki.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuTsuki.TabIndex = 0
        Me.txtSeikyuTsuki.Value = New Date(2023, 1, 19, 15, 57, 4, 321)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "家賃月"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(268, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 27)
        Me.Label4.TabIndex = 80
        Me.Label4.Text = "から1年分表示する"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBukkenFrom
        '
        Me.btnBukkenFrom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenFrom.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenFrom.Location = New System.Drawing.Point(235, 163)
        Me.btnBukkenFrom.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnBukkenFrom.Name = "btnBukkenFrom"
        Me.btnBukkenFrom.Size = New System.Drawing.Size(27, 27)
        Me.btnBukkenFrom.TabIndex = 6
        Me.btnBukkenFrom.Text = "🔍"
        Me.btnBukkenFrom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukkenFrom.UseVisualStyleBackColor = True
        '
        'lblBukken_mei_From
        '
        Me.lblBukken_mei_From.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei_From.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukken_mei_From.Location = New System.Drawing.Point(268, 163)
        Me.lblBukken_mei_From.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBukken_mei_From.Name = "lblBukken_mei_From"
        Me.lblBukken_mei_From.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei_From.Size = New System.Drawing.Size(320, 27)
        Me.lblBukken_mei_From.TabIndex = 6
        Me.lblBukken_mei_From.Text = "物件名"
        Me.lblBukken_mei_From.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO_FROM
        '
        Me.txtBUKKEN_NO_FROM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO_FROM.Location = New System.Drawing.Point(129, 163)
        Me.txtBUKKEN_NO_FROM.MaxLength = 9
        Me.txtBUKKEN_NO_FROM.Name = "txtBUKKEN_NO_FROM"
        Me.txtBUKKEN_NO_FROM.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO_FROM.TabIndex = 5
        Me.txtBUKKEN_NO_FROM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(593, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 27)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO_TO
        '
        Me.txtBUKKEN_NO_TO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO_TO.Location = New System.Drawing.Point(620, 163)
        Me.txtBUKKEN_NO_TO.MaxLength = 9
        Me.txtBUKKEN_NO_TO.Name = "txtBUKKEN_NO_TO"
        Me.txtBUKKEN_NO_TO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO_TO.TabIndex = 7
        Me.txtBUKKEN_NO_TO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukkenTo
        '
        Me.btnBukkenTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenTo.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenTo.Location = New System.Drawing.Point(729, 163)
        Me.btnBukkenTo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnBukkenTo.Name = "btnBukkenTo"
        Me.btnBukkenTo.Size = New System.Drawing.Size(27, 27)
        Me.btnBukkenTo.TabIndex = 8
        Me.btnBukkenTo.Text = "🔍"
        Me.btnBukkenTo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukkenTo.UseVisualStyleBackColor = True
        '
        'lblBukken_mei_To
        '
        Me.lblBukken_mei_To.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei_To.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukken_mei_To.Location = New System.Drawing.Point(762, 163)
        Me.lblBukken_mei_To.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBukken_mei_To.Name = "lblBukken_mei_To"
        Me.lblBukken_mei_To.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei_To.Size = New System.Drawing.Size(320, 27)
        Me.lblBukken_mei_To.TabIndex = 8
        Me.lblBukken_mei_To.Text = "物件名"
        Me.lblBukken_mei_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOwnerID
        '
        Me.lblOwnerID.AutoSize = True
        Me.lblOwnerID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOwnerID.Location = New System.Drawing.Point(499, 22)
        Me.lblOwnerID.Name = "lblOwnerID"
        Me.lblOwnerID.Size = New System.Drawing.Size(52, 22)
        Me.lblOwnerID.TabIndex = 209
        Me.lblOwnerID.Text = "家主ID"
        Me.lblOwnerID.Visible = False
        '
        'colUSER_MEI
        '
        Me.colUSER_MEI.DataPropertyName = "USER_MEI"
        Me.colUSER_MEI.HeaderText = "請求担当者"
        Me.colUSER_MEI.Name = "colUSER_MEI"
        Me.colUSER_MEI.ReadOnly = True
        Me.colUSER_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBUKKEN_MEI.Width = 175
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colROOM_NO.Width = 85
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "請求先"
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKYS_MEI.Width = 140
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.ReadOnly = True
        Me.colNYUKIN_ITEM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNYUKIN_ITEM.Width = 120
        '
        'colNYUKIN_KBN
        '
        Me.colNYUKIN_KBN.DataPropertyName = "NYUKIN_KBN"
        Me.colNYUKIN_KBN.HeaderText = "入金区分"
        Me.colNYUKIN_KBN.Name = "colNYUKIN_KBN"
        Me.colNYUKIN_KBN.ReadOnly = True
        Me.colNYUKIN_KBN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNYUKIN_KBN.Width = 85
        '
        'colFURIKAE_START_MONTH
        '
        Me.colFURIKAE_START_MONTH.DataPropertyName = "FURIKAE_START_MONTH"
        Me.colFURIKAE_START_MONTH.HeaderText = "振替開始年月"
        Me.colFURIKAE_START_MONTH.Name = "colFURIKAE_START_MONTH"
        Me.colFURIKAE_START_MONTH.ReadOnly = True
        Me.colFURIKAE_START_MONTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFURIKAE_START_MONTH.Width = 111
        '
        'colMonth_13
        '
        Me.colMonth_13.DataPropertyName = "TAINOKIN13"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colMonth_13.DefaultCellStyle = DataGridViewCellStyle2
        Me.colMonth_13.HeaderText = "2021/6月以前"
        Me.colMonth_13.Name = "colMonth_13"
        Me.colMonth_13.ReadOnly = True
        Me.colMonth_13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_13.Width = 126
        '
        'colMonth_12
        '
        Me.colMonth_12.DataPropertyName = "TAINOKIN12"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colMonth_12.DefaultCellStyle = DataGridViewCellStyle3
        Me.colMonth_12.HeaderText = "2021/7月分"
        Me.colMonth_12.Name = "colMonth_12"
        Me.colMonth_12.ReadOnly = True
        Me.colMonth_12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_12.Width = 113
        '
        'colMonth_11
        '
        Me.colMonth_11.DataPropertyName = "TAINOKIN11"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colMonth_11.DefaultCellStyle = DataGridViewCellStyle4
        Me.colMonth_11.HeaderText = "2021/8月分"
        Me.colMonth_11.Name = "colMonth_11"
        Me.colMonth_11.ReadOnly = True
        Me.colMonth_11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_11.Width = 113
        '
        'colMonth_10
        '
        Me.colMonth_10.DataPropertyName = "TAINOKIN10"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colMonth_10.DefaultCellStyle = DataGridViewCellStyle5
        Me.colMonth_10.HeaderText = "2021/9月分"
        Me.colMonth_10.Name = "colMonth_10"
        Me.colMonth_10.ReadOnly = True
        Me.colMonth_10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_10.Width = 113
        '
        'colMonth_09
        '
        Me.colMonth_09.DataPropertyName = "TAINOKIN09"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colMonth_09.DefaultCellStyle = DataGridViewCellStyle6
        Me.colMonth_09.HeaderText = "2021/10月分"
        Me.colMonth_09.Name = "colMonth_09"
        Me.colMonth_09.ReadOnly = True
        Me.colMonth_09.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_09.Width = 113
        '
        'colMonth_08
        '
        Me.colMonth_08.DataPropertyName = "TAINOKIN08"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        Me.colMonth_08.DefaultCellStyle = DataGridViewCellStyle7
        Me.colMonth_08.HeaderText = "2021/11月分"
        Me.colMonth_08.Name = "colMonth_08"
        Me.colMonth_08.ReadOnly = True
        Me.colMonth_08.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_08.Width = 113
        '
        'colMonth_07
        '
        Me.colMonth_07.DataPropertyName = "TAINOKIN07"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colMonth_07.DefaultCellStyle = DataGridViewCellStyle8
        Me.colMonth_07.HeaderText = "2021/12月分"
        Me.colMonth_07.Name = "colMonth_07"
        Me.colMonth_07.ReadOnly = True
        Me.colMonth_07.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_07.Width = 113
        '
        'colMonth_06
        '
        Me.colMonth_06.DataPropertyName = "TAINOKIN06"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colMonth_06.DefaultCellStyle = DataGridViewCellStyle9
        Me.colMonth_06.HeaderText = "2022/1月分"
        Me.colMonth_06.Name = "colMonth_06"
        Me.colMonth_06.ReadOnly = True
        Me.colMonth_06.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_06.Width = 113
        '
        'colMonth_05
        '
        Me.colMonth_05.DataPropertyName = "TAINOKIN05"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colMonth_05.DefaultCellStyle = DataGridViewCellStyle10
        Me.colMonth_05.HeaderText = "2022/2月分"
        Me.colMonth_05.Name = "colMonth_05"
        Me.colMonth_05.ReadOnly = True
        Me.colMonth_05.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_05.Width = 113
        '
        'colMonth_04
        '
        Me.colMonth_04.DataPropertyName = "TAINOKIN04"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,0"
        Me.colMonth_04.DefaultCellStyle = DataGridViewCellStyle11
        Me.colMonth_04.HeaderText = "2022/3月分"
        Me.colMonth_04.Name = "colMonth_04"
        Me.colMonth_04.ReadOnly = True
        Me.colMonth_04.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_04.Width = 113
        '
        'colMonth_03
        '
        Me.colMonth_03.DataPropertyName = "TAINOKIN03"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,0"
        Me.colMonth_03.DefaultCellStyle = DataGridViewCellStyle12
        Me.colMonth_03.HeaderText = "2022/4月分"
        Me.colMonth_03.Name = "colMonth_03"
        Me.colMonth_03.ReadOnly = True
        Me.colMonth_03.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_03.Width = 113
        '
        'colMonth_02
        '
        Me.colMonth_02.DataPropertyName = "TAINOKIN02"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "#,0"
        Me.colMonth_02.DefaultCellStyle = DataGridViewCellStyle13
        Me.colMonth_02.HeaderText = "2022/5月分"
        Me.colMonth_02.Name = "colMonth_02"
        Me.colMonth_02.ReadOnly = True
        Me.colMonth_02.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_02.Width = 113
        '
        'colMonth_01
        '
        Me.colMonth_01.DataPropertyName = "TAINOKIN01"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "#,0"
        Me.colMonth_01.DefaultCellStyle = DataGridViewCellStyle14
        Me.colMonth_01.HeaderText = "2022/6月分"
        Me.colMonth_01.Name = "colMonth_01"
        Me.colMonth_01.ReadOnly = True
        Me.colMonth_01.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMonth_01.Width = 113
        '
        'colTotal
        '
        Me.colTotal.DataPropertyName = "TOTAL"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "#,0"
        Me.colTotal.DefaultCellStyle = DataGridViewCellStyle15
        Me.colTotal.HeaderText = "合計"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.ReadOnly = True
        Me.colTotal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frmMinyuikinList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1234, 681)
        Me.Controls.Add(Me.lblOwnerID)
        Me.Controls.Add(Me.txtBUKKEN_NO_TO)
        Me.Controls.Add(Me.btnBukkenTo)
        Me.Controls.Add(Me.lblBukken_mei_To)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBUKKEN_NO_FROM)
        Me.Controls.Add(Me.btnBukkenFrom)
        Me.Controls.Add(Me.lblBukken_mei_From)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSeikyuTsuki)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dgvMinyukinList)
        Me.Controls.Add(Me.lblKysMei)
        Me.Controls.Add(Me.btnKeiyakusha)
        Me.Controls.Add(Me.txtKysId)
        Me.Controls.Add(Me.txtSeikyuHi_to)
        Me.Controls.Add(Me.txtSeikyuHi_from)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMinyuikinList"
        Me.Text = "未入金一覧"
        CType(Me.dgvMinyukinList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSeikyuHi_from As NullableDateTimePicker2
    Friend WithEvents txtSeikyuHi_to As NullableDateTimePicker2
    Friend WithEvents txtKysId As TextBox
    Friend WithEvents btnKeiyakusha As Button
    Friend WithEvents lblKysMei As Label
    Friend WithEvents dgvMinyukinList As DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSeikyuTsuki As NullableDateTimePicker2
    Friend WithEvents Label7 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnBukkenFrom As Button
    Friend WithEvents lblBukken_mei_From As Label
    Friend WithEvents txtBUKKEN_NO_FROM As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBUKKEN_NO_TO As TextBox
    Friend WithEvents btnBukkenTo As Button
    Friend WithEvents lblBukken_mei_To As Label
    Friend WithEvents colUSER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_START_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_13 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_12 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_11 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_10 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_09 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_08 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_07 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_06 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_05 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_04 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_03 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_02 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_01 As DataGridViewTextBoxColumn
    Friend WithEvents colTotal As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_ID As DataGridViewTextBoxColumn
    Friend WithEvents lblOwnerID As Label
End Class
