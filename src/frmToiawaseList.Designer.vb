<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToiawaseList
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
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.label5 = New System.Windows.Forms.Label()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbINQUIRY_STATUS = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRCPT_TANTO_ID = New System.Windows.Forms.TextBox()
        Me.btnUketanto = New System.Windows.Forms.Button()
        Me.txtTAIO_TANTO_ID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnTanto = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRENRAKUSHA_MEI = New System.Windows.Forms.TextBox()
        Me.lblUketanto = New System.Windows.Forms.Label()
        Me.lblTanto = New System.Windows.Forms.Label()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnKeiyakusha = New System.Windows.Forms.Button()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.dgvToiawaseList = New System.Windows.Forms.DataGridView()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.lblROOM_ID = New System.Windows.Forms.Label()
        Me.txtKIGEN = New REMS.NullableDateTimePicker2()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlKIGEN = New System.Windows.Forms.Panel()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.colINQUIRY_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colINQUIRY_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRCPT_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRENRAKUSHA_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRENRAKUSAKI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlBottom.SuspendLayout()
        CType(Me.dgvToiawaseList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKIGEN.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(911, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 16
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
        Me.btnClear.Location = New System.Drawing.Point(785, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 15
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
        Me.btnSearch.Location = New System.Drawing.Point(659, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 14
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
        Me.btnEnd.Location = New System.Drawing.Point(1037, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 17
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'label5
        '
        Me.label5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.label5.Location = New System.Drawing.Point(25, 131)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(61, 27)
        Me.label5.TabIndex = 6
        Me.label5.Text = "物件番号"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBukken
        '
        Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken.Location = New System.Drawing.Point(236, 131)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken.TabIndex = 7
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.btnDel)
        Me.pnlBottom.Controls.Add(Me.btnUpd)
        Me.pnlBottom.Controls.Add(Me.btnIns)
        Me.pnlBottom.Location = New System.Drawing.Point(760, 546)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(401, 48)
        Me.pnlBottom.TabIndex = 18
        Me.pnlBottom.TabStop = True
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(277, 6)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 2
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(151, 6)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 1
        Me.btnUpd.Text = "更新"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(25, 6)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 0
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ステータス"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbINQUIRY_STATUS
        '
        Me.cmbINQUIRY_STATUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbINQUIRY_STATUS.FormattingEnabled = True
        Me.cmbINQUIRY_STATUS.Location = New System.Drawing.Point(130, 64)
        Me.cmbINQUIRY_STATUS.Name = "cmbINQUIRY_STATUS"
        Me.cmbINQUIRY_STATUS.Size = New System.Drawing.Size(133, 28)
        Me.cmbINQUIRY_STATUS.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 27)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "受付担当者"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRCPT_TANTO_ID
        '
        Me.txtRCPT_TANTO_ID.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtRCPT_TANTO_ID.Location = New System.Drawing.Point(130, 98)
        Me.txtRCPT_TANTO_ID.MaxLength = 20
        Me.txtRCPT_TANTO_ID.Name = "txtRCPT_TANTO_ID"
        Me.txtRCPT_TANTO_ID.Size = New System.Drawing.Size(170, 27)
        Me.txtRCPT_TANTO_ID.TabIndex = 2
        '
        'btnUketanto
        '
        Me.btnUketanto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUketanto.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUketanto.Location = New System.Drawing.Point(306, 97)
        Me.btnUketanto.Name = "btnUketanto"
        Me.btnUketanto.Size = New System.Drawing.Size(27, 27)
        Me.btnUketanto.TabIndex = 3
        Me.btnUketanto.Text = "🔍"
        Me.btnUketanto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUketanto.UseVisualStyleBackColor = True
        '
        'txtTAIO_TANTO_ID
        '
        Me.txtTAIO_TANTO_ID.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtTAIO_TANTO_ID.Location = New System.Drawing.Point(700, 98)
        Me.txtTAIO_TANTO_ID.MaxLength = 20
        Me.txtTAIO_TANTO_ID.Name = "txtTAIO_TANTO_ID"
        Me.txtTAIO_TANTO_ID.Size = New System.Drawing.Size(170, 27)
        Me.txtTAIO_TANTO_ID.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(595, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 27)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "対応担当者"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTanto
        '
        Me.btnTanto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTanto.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTanto.Location = New System.Drawing.Point(876, 98)
        Me.btnTanto.Name = "btnTanto"
        Me.btnTanto.Size = New System.Drawing.Size(27, 27)
        Me.btnTanto.TabIndex = 5
        Me.btnTanto.Text = "🔍"
        Me.btnTanto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTanto.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(595, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 27)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "連絡者"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKUSHA_MEI
        '
        Me.txtRENRAKUSHA_MEI.Location = New System.Drawing.Point(700, 64)
        Me.txtRENRAKUSHA_MEI.MaxLength = 100
        Me.txtRENRAKUSHA_MEI.Name = "txtRENRAKUSHA_MEI"
        Me.txtRENRAKUSHA_MEI.Size = New System.Drawing.Size(409, 27)
        Me.txtRENRAKUSHA_MEI.TabIndex = 1
        '
        'lblUketanto
        '
        Me.lblUketanto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUketanto.Location = New System.Drawing.Point(339, 97)
        Me.lblUketanto.Name = "lblUketanto"
        Me.lblUketanto.Padding = New System.Windows.Forms.Padding(1)
        Me.lblUketanto.Size = New System.Drawing.Size(239, 27)
        Me.lblUketanto.TabIndex = 3
        Me.lblUketanto.Text = "受付担当者名"
        Me.lblUketanto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto
        '
        Me.lblTanto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanto.Location = New System.Drawing.Point(909, 98)
        Me.lblTanto.Name = "lblTanto"
        Me.lblTanto.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTanto.Size = New System.Drawing.Size(200, 27)
        Me.lblTanto.TabIndex = 5
        Me.lblTanto.Text = "対応担当者名"
        Me.lblTanto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(269, 131)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(309, 27)
        Me.lblBUKKEN_MEI.TabIndex = 7
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(595, 131)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "部屋番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 164)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 27)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "契約者"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKeiyakusha
        '
        Me.btnKeiyakusha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyakusha.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakusha.Location = New System.Drawing.Point(236, 164)
        Me.btnKeiyakusha.Name = "btnKeiyakusha"
        Me.btnKeiyakusha.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyakusha.TabIndex = 12
        Me.btnKeiyakusha.Text = "🔍"
        Me.btnKeiyakusha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakusha.UseVisualStyleBackColor = True
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Location = New System.Drawing.Point(269, 164)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(309, 27)
        Me.lblKYS_MEI.TabIndex = 12
        Me.lblKYS_MEI.Text = "契約者名"
        Me.lblKYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvToiawaseList
        '
        Me.dgvToiawaseList.AllowUserToAddRows = False
        Me.dgvToiawaseList.AllowUserToDeleteRows = False
        Me.dgvToiawaseList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvToiawaseList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvToiawaseList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvToiawaseList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvToiawaseList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colINQUIRY_NO, Me.colINQUIRY_STATUS, Me.colRCPT_DATE, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colRENRAKUSHA_MEI, Me.colRENRAKUSAKI, Me.colCLASS})
        Me.dgvToiawaseList.EnableHeadersVisualStyles = False
        Me.dgvToiawaseList.Location = New System.Drawing.Point(25, 210)
        Me.dgvToiawaseList.Name = "dgvToiawaseList"
        Me.dgvToiawaseList.ReadOnly = True
        Me.dgvToiawaseList.RowHeadersVisible = False
        Me.dgvToiawaseList.RowHeadersWidth = 51
        Me.dgvToiawaseList.RowTemplate.Height = 25
        Me.dgvToiawaseList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvToiawaseList.Size = New System.Drawing.Size(1117, 320)
        Me.dgvToiawaseList.TabIndex = 31
        Me.dgvToiawaseList.TabStop = False
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(130, 131)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 6
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(130, 164)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 11
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(700, 131)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(160, 27)
        Me.txtROOM_NO.TabIndex = 8
        '
        'btnLst
        '
        Me.btnLst.Enabled = False
        Me.btnLst.Location = New System.Drawing.Point(863, 131)
        Me.btnLst.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 9
        Me.btnLst.Text = "▲"
        Me.btnLst.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(863, 131)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
        Me.lstROOM_NO.TabIndex = 10
        Me.lstROOM_NO.Visible = False
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(246, 12)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(103, 27)
        Me.lblBUKKEN_ID.TabIndex = 0
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.Visible = False
        '
        'lblROOM_ID
        '
        Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New System.Drawing.Point(355, 12)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Size = New System.Drawing.Size(103, 27)
        Me.lblROOM_ID.TabIndex = 1
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.Visible = False
        '
        'txtKIGEN
        '
        Me.txtKIGEN.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKIGEN.Location = New System.Drawing.Point(114, 3)
        Me.txtKIGEN.Name = "txtKIGEN"
        Me.txtKIGEN.Size = New System.Drawing.Size(133, 27)
        Me.txtKIGEN.TabIndex = 0
        Me.txtKIGEN.Value = Nothing
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 27)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "期限"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKIGEN
        '
        Me.pnlKIGEN.Controls.Add(Me.txtKIGEN)
        Me.pnlKIGEN.Controls.Add(Me.Label6)
        Me.pnlKIGEN.Location = New System.Drawing.Point(586, 161)
        Me.pnlKIGEN.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlKIGEN.Name = "pnlKIGEN"
        Me.pnlKIGEN.Size = New System.Drawing.Size(274, 35)
        Me.pnlKIGEN.TabIndex = 13
        Me.pnlKIGEN.TabStop = True
        Me.pnlKIGEN.Visible = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(464, 14)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 33
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'colINQUIRY_NO
        '
        Me.colINQUIRY_NO.DataPropertyName = "INQUIRY_NO"
        Me.colINQUIRY_NO.Frozen = True
        Me.colINQUIRY_NO.HeaderText = "問合せ番号"
        Me.colINQUIRY_NO.MinimumWidth = 6
        Me.colINQUIRY_NO.Name = "colINQUIRY_NO"
        Me.colINQUIRY_NO.ReadOnly = True
        Me.colINQUIRY_NO.Width = 110
        '
        'colINQUIRY_STATUS
        '
        Me.colINQUIRY_STATUS.DataPropertyName = "INQUIRY_STATUS"
        Me.colINQUIRY_STATUS.Frozen = True
        Me.colINQUIRY_STATUS.HeaderText = "ステータス"
        Me.colINQUIRY_STATUS.MinimumWidth = 6
        Me.colINQUIRY_STATUS.Name = "colINQUIRY_STATUS"
        Me.colINQUIRY_STATUS.ReadOnly = True
        Me.colINQUIRY_STATUS.Width = 110
        '
        'colRCPT_DATE
        '
        Me.colRCPT_DATE.DataPropertyName = "RCPT_DATE"
        Me.colRCPT_DATE.Frozen = True
        Me.colRCPT_DATE.HeaderText = "受付日時"
        Me.colRCPT_DATE.MinimumWidth = 6
        Me.colRCPT_DATE.Name = "colRCPT_DATE"
        Me.colRCPT_DATE.ReadOnly = True
        Me.colRCPT_DATE.Width = 142
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.Frozen = True
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 222
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.Frozen = True
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        '
        'colRENRAKUSHA_MEI
        '
        Me.colRENRAKUSHA_MEI.DataPropertyName = "RENRAKUSHA_MEI"
        Me.colRENRAKUSHA_MEI.HeaderText = "連絡者"
        Me.colRENRAKUSHA_MEI.MinimumWidth = 6
        Me.colRENRAKUSHA_MEI.Name = "colRENRAKUSHA_MEI"
        Me.colRENRAKUSHA_MEI.ReadOnly = True
        Me.colRENRAKUSHA_MEI.Width = 155
        '
        'colRENRAKUSAKI
        '
        Me.colRENRAKUSAKI.DataPropertyName = "RENRAKUSAKI"
        Me.colRENRAKUSAKI.HeaderText = "連絡先"
        Me.colRENRAKUSAKI.MinimumWidth = 6
        Me.colRENRAKUSAKI.Name = "colRENRAKUSAKI"
        Me.colRENRAKUSAKI.ReadOnly = True
        Me.colRENRAKUSAKI.Width = 135
        '
        'colCLASS
        '
        Me.colCLASS.DataPropertyName = "CLASS"
        Me.colCLASS.HeaderText = "分類"
        Me.colCLASS.MinimumWidth = 6
        Me.colCLASS.Name = "colCLASS"
        Me.colCLASS.ReadOnly = True
        Me.colCLASS.Width = 125
        '
        'frmToiawaseList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 611)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.lblUketanto)
        Me.Controls.Add(Me.pnlKIGEN)
        Me.Controls.Add(Me.lblROOM_ID)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.dgvToiawaseList)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.btnKeiyakusha)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.lblTanto)
        Me.Controls.Add(Me.txtRENRAKUSHA_MEI)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnTanto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTAIO_TANTO_ID)
        Me.Controls.Add(Me.btnUketanto)
        Me.Controls.Add(Me.txtRCPT_TANTO_ID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbINQUIRY_STATUS)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.btnBukken)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmToiawaseList"
        Me.Text = "問い合わせ一覧"
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.dgvToiawaseList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKIGEN.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents label5 As Label
    Friend WithEvents btnBukken As Button
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbINQUIRY_STATUS As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRCPT_TANTO_ID As TextBox
    Friend WithEvents btnUketanto As Button
    Friend WithEvents txtTAIO_TANTO_ID As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnTanto As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txtRENRAKUSHA_MEI As TextBox
    Friend WithEvents lblUketanto As Label
    Friend WithEvents lblTanto As Label
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents btnKeiyakusha As Button
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents dgvToiawaseList As DataGridView
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents btnLst As Button
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents colKBN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBunrui As DataGridViewTextBoxColumn
    Friend WithEvents colINQUIRY_NO As DataGridViewTextBoxColumn
    Friend WithEvents colINQUIRY_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents colRCPT_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colRENRAKUSHA_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colRENRAKUSAKI As DataGridViewTextBoxColumn
    Friend WithEvents colCLASS As DataGridViewTextBoxColumn
    Friend WithEvents txtKIGEN As NullableDateTimePicker2
    Friend WithEvents Label6 As Label
    Friend WithEvents pnlKIGEN As Panel
    Friend WithEvents lblRow As Label
End Class
