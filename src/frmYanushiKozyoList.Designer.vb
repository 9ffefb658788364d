<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYanushiKozyoList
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
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.txtKOUJOSAKI_ID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnKojyosaki_Search = New System.Windows.Forms.Button()
        Me.lblKOUJOSAKI_MEI = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.btnBukken_Search = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgvYNSKojoList = New System.Windows.Forms.DataGridView()
        Me.txtBUKKEN_ID = New System.Windows.Forms.TextBox()
        Me.txtROOM_ID = New System.Windows.Forms.TextBox()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.lstRoom = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.lblRowCount = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblKoujo_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKOUJO_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.txtKOUJO_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.colKOUJO_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUJO_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUJO_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_KBN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUJOSAKI_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_END_FLG_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_KOUJO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvYNSKojoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(1135, 624)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 15
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(1013, 624)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 14
        Me.btnUpd.Text = "更新"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(891, 624)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 13
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'txtKOUJOSAKI_ID
        '
        Me.txtKOUJOSAKI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKOUJOSAKI_ID.Location = New System.Drawing.Point(131, 97)
        Me.txtKOUJOSAKI_ID.MaxLength = 9
        Me.txtKOUJOSAKI_ID.Name = "txtKOUJOSAKI_ID"
        Me.txtKOUJOSAKI_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKOUJOSAKI_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKOUJOSAKI_ID.TabIndex = 2
        Me.txtKOUJOSAKI_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(26, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 27)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "控除先ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKojyosaki_Search
        '
        Me.btnKojyosaki_Search.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKojyosaki_Search.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKojyosaki_Search.Location = New System.Drawing.Point(237, 97)
        Me.btnKojyosaki_Search.Name = "btnKojyosaki_Search"
        Me.btnKojyosaki_Search.Size = New System.Drawing.Size(27, 27)
        Me.btnKojyosaki_Search.TabIndex = 3
        Me.btnKojyosaki_Search.Text = "🔍"
        Me.btnKojyosaki_Search.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKojyosaki_Search.UseVisualStyleBackColor = True
        '
        'lblKOUJOSAKI_MEI
        '
        Me.lblKOUJOSAKI_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKOUJOSAKI_MEI.Location = New System.Drawing.Point(270, 97)
        Me.lblKOUJOSAKI_MEI.Name = "lblKOUJOSAKI_MEI"
        Me.lblKOUJOSAKI_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKOUJOSAKI_MEI.Size = New System.Drawing.Size(380, 27)
        Me.lblKOUJOSAKI_MEI.TabIndex = 3
        Me.lblKOUJOSAKI_MEI.Text = "控除先名"
        Me.lblKOUJOSAKI_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(131, 130)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 4
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukken_Search
        '
        Me.btnBukken_Search.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken_Search.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken_Search.Location = New System.Drawing.Point(237, 130)
        Me.btnBukken_Search.Name = "btnBukken_Search"
        Me.btnBukken_Search.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken_Search.TabIndex = 5
        Me.btnBukken_Search.Text = "🔍"
        Me.btnBukken_Search.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukken_Search.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(26, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "物件番号"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(270, 130)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(380, 27)
        Me.lblBUKKEN_MEI.TabIndex = 5
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(787, 130)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(160, 27)
        Me.txtROOM_NO.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(682, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "部屋番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvYNSKojoList
        '
        Me.dgvYNSKojoList.AllowUserToAddRows = False
        Me.dgvYNSKojoList.AllowUserToDeleteRows = False
        Me.dgvYNSKojoList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvYNSKojoList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvYNSKojoList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvYNSKojoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvYNSKojoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKOUJO_DATE, Me.colKOUJO_ITEM_MEI, Me.colKOUJO_GAKU, Me.colTAX_KBN_MEI, Me.colTAX_GAKU, Me.colKOUJOSAKI_MEI, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSOKIN_END_FLG_MEI, Me.colOWNER_KOUJO_ID})
        Me.dgvYNSKojoList.EnableHeadersVisualStyles = False
        Me.dgvYNSKojoList.Location = New System.Drawing.Point(25, 179)
        Me.dgvYNSKojoList.Name = "dgvYNSKojoList"
        Me.dgvYNSKojoList.ReadOnly = True
        Me.dgvYNSKojoList.RowHeadersVisible = False
        Me.dgvYNSKojoList.RowHeadersWidth = 51
        Me.dgvYNSKojoList.RowTemplate.Height = 25
        Me.dgvYNSKojoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvYNSKojoList.Size = New System.Drawing.Size(1215, 425)
        Me.dgvYNSKojoList.TabIndex = 100
        Me.dgvYNSKojoList.TabStop = False
        '
        'txtBUKKEN_ID
        '
        Me.txtBUKKEN_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_ID.Location = New System.Drawing.Point(576, 130)
        Me.txtBUKKEN_ID.MaxLength = 9
        Me.txtBUKKEN_ID.Name = "txtBUKKEN_ID"
        Me.txtBUKKEN_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBUKKEN_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_ID.TabIndex = 50
        Me.txtBUKKEN_ID.TabStop = False
        Me.txtBUKKEN_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBUKKEN_ID.Visible = False
        '
        'txtROOM_ID
        '
        Me.txtROOM_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtROOM_ID.Location = New System.Drawing.Point(1103, 130)
        Me.txtROOM_ID.MaxLength = 9
        Me.txtROOM_ID.Name = "txtROOM_ID"
        Me.txtROOM_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtROOM_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtROOM_ID.TabIndex = 7
        Me.txtROOM_ID.TabStop = False
        Me.txtROOM_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtROOM_ID.Visible = False
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1013, 12)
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
        Me.btnClear.Location = New System.Drawing.Point(891, 12)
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
        Me.btnSearch.Location = New System.Drawing.Point(769, 12)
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
        Me.btnEnd.Location = New System.Drawing.Point(1135, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 12
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'lstRoom
        '
        Me.lstRoom.FormattingEnabled = True
        Me.lstRoom.ItemHeight = 20
        Me.lstRoom.Location = New System.Drawing.Point(950, 130)
        Me.lstRoom.Margin = New System.Windows.Forms.Padding(0)
        Me.lstRoom.Name = "lstRoom"
        Me.lstRoom.Size = New System.Drawing.Size(150, 4)
        Me.lstRoom.TabIndex = 8
        Me.lstRoom.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Location = New System.Drawing.Point(950, 130)
        Me.btnLst.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 7
        Me.btnLst.Text = "▲"
        Me.btnLst.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(130, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 92
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowCount.Location = New System.Drawing.Point(759, 628)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(80, 27)
        Me.lblRowCount.TabIndex = 108
        Me.lblRowCount.Text = "10,000"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(718, 631)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 20)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "件数"
        '
        'lblKoujo_Gaku_Gokei
        '
        Me.lblKoujo_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKoujo_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKoujo_Gaku_Gokei.Location = New System.Drawing.Point(556, 628)
        Me.lblKoujo_Gaku_Gokei.Name = "lblKoujo_Gaku_Gokei"
        Me.lblKoujo_Gaku_Gokei.Size = New System.Drawing.Size(120, 27)
        Me.lblKoujo_Gaku_Gokei.TabIndex = 106
        Me.lblKoujo_Gaku_Gokei.Text = "100,000,000"
        Me.lblKoujo_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(476, 631)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 20)
        Me.Label9.TabIndex = 105
        Me.Label9.Text = "控除額合計"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(270, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 27)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "控除年月日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUJO_DATE_TO
        '
        Me.txtKOUJO_DATE_TO.CustomFormat = "yyyy/MM/dd"
        Me.txtKOUJO_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKOUJO_DATE_TO.Location = New System.Drawing.Point(303, 64)
        Me.txtKOUJO_DATE_TO.Name = "txtKOUJO_DATE_TO"
        Me.txtKOUJO_DATE_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtKOUJO_DATE_TO.TabIndex = 1
        Me.txtKOUJO_DATE_TO.Value = Nothing
        '
        'txtKOUJO_DATE_FROM
        '
        Me.txtKOUJO_DATE_FROM.CustomFormat = "yyyy/MM/dd"
        Me.txtKOUJO_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKOUJO_DATE_FROM.Location = New System.Drawing.Point(131, 64)
        Me.txtKOUJO_DATE_FROM.Name = "txtKOUJO_DATE_FROM"
        Me.txtKOUJO_DATE_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtKOUJO_DATE_FROM.TabIndex = 0
        Me.txtKOUJO_DATE_FROM.Value = Nothing
        '
        'colKOUJO_DATE
        '
        Me.colKOUJO_DATE.DataPropertyName = "KOUJO_DATE"
        Me.colKOUJO_DATE.FillWeight = 90.0!
        Me.colKOUJO_DATE.Frozen = True
        Me.colKOUJO_DATE.HeaderText = "控除年月日"
        Me.colKOUJO_DATE.MaxInputLength = 10
        Me.colKOUJO_DATE.MinimumWidth = 6
        Me.colKOUJO_DATE.Name = "colKOUJO_DATE"
        Me.colKOUJO_DATE.ReadOnly = True
        '
        'colKOUJO_ITEM_MEI
        '
        Me.colKOUJO_ITEM_MEI.DataPropertyName = "KOUJO_ITEM_MEI"
        Me.colKOUJO_ITEM_MEI.Frozen = True
        Me.colKOUJO_ITEM_MEI.HeaderText = "控除項目"
        Me.colKOUJO_ITEM_MEI.MaxInputLength = 100
        Me.colKOUJO_ITEM_MEI.MinimumWidth = 6
        Me.colKOUJO_ITEM_MEI.Name = "colKOUJO_ITEM_MEI"
        Me.colKOUJO_ITEM_MEI.ReadOnly = True
        Me.colKOUJO_ITEM_MEI.Width = 160
        '
        'colKOUJO_GAKU
        '
        Me.colKOUJO_GAKU.DataPropertyName = "KOUJO_GAKU"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colKOUJO_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colKOUJO_GAKU.Frozen = True
        Me.colKOUJO_GAKU.HeaderText = "控除額"
        Me.colKOUJO_GAKU.MaxInputLength = 9
        Me.colKOUJO_GAKU.MinimumWidth = 6
        Me.colKOUJO_GAKU.Name = "colKOUJO_GAKU"
        Me.colKOUJO_GAKU.ReadOnly = True
        Me.colKOUJO_GAKU.Width = 115
        '
        'colTAX_KBN_MEI
        '
        Me.colTAX_KBN_MEI.DataPropertyName = "TAX_KBN_MEI"
        Me.colTAX_KBN_MEI.Frozen = True
        Me.colTAX_KBN_MEI.HeaderText = "税区分"
        Me.colTAX_KBN_MEI.MaxInputLength = 100
        Me.colTAX_KBN_MEI.MinimumWidth = 6
        Me.colTAX_KBN_MEI.Name = "colTAX_KBN_MEI"
        Me.colTAX_KBN_MEI.ReadOnly = True
        Me.colTAX_KBN_MEI.Width = 85
        '
        'colTAX_GAKU
        '
        Me.colTAX_GAKU.DataPropertyName = "TAX_GAKU"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colTAX_GAKU.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTAX_GAKU.Frozen = True
        Me.colTAX_GAKU.HeaderText = "税額"
        Me.colTAX_GAKU.MaxInputLength = 9
        Me.colTAX_GAKU.MinimumWidth = 6
        Me.colTAX_GAKU.Name = "colTAX_GAKU"
        Me.colTAX_GAKU.ReadOnly = True
        Me.colTAX_GAKU.Width = 90
        '
        'colKOUJOSAKI_MEI
        '
        Me.colKOUJOSAKI_MEI.DataPropertyName = "KOUJOSAKI_MEI"
        Me.colKOUJOSAKI_MEI.Frozen = True
        Me.colKOUJOSAKI_MEI.HeaderText = "控除先名"
        Me.colKOUJOSAKI_MEI.MaxInputLength = 100
        Me.colKOUJOSAKI_MEI.MinimumWidth = 6
        Me.colKOUJOSAKI_MEI.Name = "colKOUJOSAKI_MEI"
        Me.colKOUJOSAKI_MEI.ReadOnly = True
        Me.colKOUJOSAKI_MEI.Width = 222
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MaxInputLength = 9
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 205
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MaxInputLength = 16
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 90
        '
        'colSOKIN_END_FLG_MEI
        '
        Me.colSOKIN_END_FLG_MEI.DataPropertyName = "SOKIN_END_FLG_MEI"
        Me.colSOKIN_END_FLG_MEI.HeaderText = "送金済みフラグ"
        Me.colSOKIN_END_FLG_MEI.MaxInputLength = 100
        Me.colSOKIN_END_FLG_MEI.MinimumWidth = 6
        Me.colSOKIN_END_FLG_MEI.Name = "colSOKIN_END_FLG_MEI"
        Me.colSOKIN_END_FLG_MEI.ReadOnly = True
        Me.colSOKIN_END_FLG_MEI.Width = 130
        '
        'colOWNER_KOUJO_ID
        '
        Me.colOWNER_KOUJO_ID.DataPropertyName = "OWNER_KOUJO_ID"
        Me.colOWNER_KOUJO_ID.HeaderText = "家主控除ID"
        Me.colOWNER_KOUJO_ID.MaxInputLength = 9
        Me.colOWNER_KOUJO_ID.MinimumWidth = 6
        Me.colOWNER_KOUJO_ID.Name = "colOWNER_KOUJO_ID"
        Me.colOWNER_KOUJO_ID.ReadOnly = True
        Me.colOWNER_KOUJO_ID.Visible = False
        Me.colOWNER_KOUJO_ID.Width = 125
        '
        'frmYanushiKozyoList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.lstRoom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtKOUJO_DATE_TO)
        Me.Controls.Add(Me.txtKOUJO_DATE_FROM)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblKoujo_Gaku_Gokei)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.txtROOM_ID)
        Me.Controls.Add(Me.txtBUKKEN_ID)
        Me.Controls.Add(Me.dgvYNSKojoList)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnBukken_Search)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.lblKOUJOSAKI_MEI)
        Me.Controls.Add(Me.btnKojyosaki_Search)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtKOUJOSAKI_ID)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.btnIns)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmYanushiKozyoList"
        Me.Text = "家主控除一覧"
        CType(Me.dgvYNSKojoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents txtKOUJOSAKI_ID As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnKojyosaki_Search As Button
    Friend WithEvents lblKOUJOSAKI_MEI As Label
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnBukken_Search As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents dgvYNSKojoList As DataGridView
    Friend WithEvents txtBUKKEN_ID As TextBox
    Friend WithEvents txtROOM_ID As TextBox
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents lstRoom As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents lblRow As Label
    Friend WithEvents lblRowCount As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblKoujo_Gaku_Gokei As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtKOUJO_DATE_TO As NullableDateTimePicker2
    Friend WithEvents txtKOUJO_DATE_FROM As NullableDateTimePicker2
    Friend WithEvents colKOUJO_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJO_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJO_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_KBN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJOSAKI_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_END_FLG_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_KOUJO_ID As DataGridViewTextBoxColumn
End Class
