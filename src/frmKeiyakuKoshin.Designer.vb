<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeiyakuKoshin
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
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.btnKysSearch = New System.Windows.Forms.Button()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnKaijo = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.dgvKeiyakuKoshinList = New System.Windows.Forms.DataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colBUKKEN_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_CLASS_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_KIKAN_FROM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_KIKAN_TO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRENEW_NOTICE_YOTEI_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRENEWAL_FEE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_GYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvKeiyakuKoshinList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(981, 13)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 6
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
        Me.btnClear.Location = New System.Drawing.Point(855, 13)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 5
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
        Me.btnSearch.Location = New System.Drawing.Point(729, 13)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 4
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
        Me.btnEnd.TabIndex = 7
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnOutput.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOutput.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnOutput.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnOutput.Location = New System.Drawing.Point(1107, 459)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(105, 35)
        Me.btnOutput.TabIndex = 8
        Me.btnOutput.Text = "出力"
        Me.btnOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(309, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "更新通知予定日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENEW_NOTICE_YOTEI_DATE_TO
        '
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.CustomFormat = ""
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Location = New System.Drawing.Point(342, 64)
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Name = "txtRENEW_NOTICE_YOTEI_DATE_TO"
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.TabIndex = 1
        Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Value = Nothing
        '
        'txtRENEW_NOTICE_YOTEI_DATE_FROM
        '
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.CustomFormat = ""
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Location = New System.Drawing.Point(170, 64)
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Name = "txtRENEW_NOTICE_YOTEI_DATE_FROM"
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.TabIndex = 0
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Value = Nothing
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Location = New System.Drawing.Point(309, 97)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(460, 27)
        Me.lblKYS_MEI.TabIndex = 3
        Me.lblKYS_MEI.Text = "契約者名"
        Me.lblKYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKysSearch
        '
        Me.btnKysSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKysSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKysSearch.Location = New System.Drawing.Point(276, 97)
        Me.btnKysSearch.Name = "btnKysSearch"
        Me.btnKysSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnKysSearch.TabIndex = 3
        Me.btnKysSearch.Text = "🔍"
        Me.btnKysSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKysSearch.UseVisualStyleBackColor = True
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(170, 97)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 2
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 27)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "契約者ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKaijo
        '
        Me.btnKaijo.Location = New System.Drawing.Point(120, 141)
        Me.btnKaijo.Name = "btnKaijo"
        Me.btnKaijo.Size = New System.Drawing.Size(90, 30)
        Me.btnKaijo.TabIndex = 8
        Me.btnKaijo.TabStop = False
        Me.btnKaijo.Text = "全解除"
        Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKaijo.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(25, 140)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnSentaku.TabIndex = 7
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'dgvKeiyakuKoshinList
        '
        Me.dgvKeiyakuKoshinList.AllowUserToAddRows = False
        Me.dgvKeiyakuKoshinList.AllowUserToDeleteRows = False
        Me.dgvKeiyakuKoshinList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyakuKoshinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKeiyakuKoshinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKeiyakuKoshinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colBUKKEN_NO, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colKYS_MEI, Me.colKEIYAKU_CLASS_CD, Me.colKEIYAKU_STATUS, Me.colKEIYAKU_DATE, Me.colKEIYAKU_KIKAN_FROM, Me.colKEIYAKU_KIKAN_TO, Me.colRENEW_NOTICE_YOTEI_DATE, Me.colRENEWAL_FEE, Me.colHOSHO_GYS_MEI, Me.colKEIYAKU_ID})
        Me.dgvKeiyakuKoshinList.EnableHeadersVisualStyles = False
        Me.dgvKeiyakuKoshinList.Location = New System.Drawing.Point(25, 177)
        Me.dgvKeiyakuKoshinList.Name = "dgvKeiyakuKoshinList"
        Me.dgvKeiyakuKoshinList.ReadOnly = True
        Me.dgvKeiyakuKoshinList.RowHeadersVisible = False
        Me.dgvKeiyakuKoshinList.RowTemplate.Height = 25
        Me.dgvKeiyakuKoshinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyakuKoshinList.Size = New System.Drawing.Size(1187, 269)
        Me.dgvKeiyakuKoshinList.TabIndex = 22
        Me.dgvKeiyakuKoshinList.TabStop = False
        '
        'colCheck
        '
        Me.colCheck.DataPropertyName = "CHECKBOX"
        Me.colCheck.HeaderText = "#"
        Me.colCheck.Name = "colCheck"
        Me.colCheck.ReadOnly = True
        Me.colCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCheck.Width = 30
        '
        'colBUKKEN_NO
        '
        Me.colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        Me.colBUKKEN_NO.HeaderText = "物件番号"
        Me.colBUKKEN_NO.Name = "colBUKKEN_NO"
        Me.colBUKKEN_NO.ReadOnly = True
        Me.colBUKKEN_NO.Width = 86
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 200
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 86
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "契約者名"
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 150
        '
        'colKEIYAKU_CLASS_CD
        '
        Me.colKEIYAKU_CLASS_CD.DataPropertyName = "KEIYAKU_CLASS_CD"
        Me.colKEIYAKU_CLASS_CD.HeaderText = "契約分類"
        Me.colKEIYAKU_CLASS_CD.Name = "colKEIYAKU_CLASS_CD"
        Me.colKEIYAKU_CLASS_CD.ReadOnly = True
        Me.colKEIYAKU_CLASS_CD.Width = 86
        '
        'colKEIYAKU_STATUS
        '
        Me.colKEIYAKU_STATUS.DataPropertyName = "KEIYAKU_STATUS"
        Me.colKEIYAKU_STATUS.HeaderText = "契約状態"
        Me.colKEIYAKU_STATUS.Name = "colKEIYAKU_STATUS"
        Me.colKEIYAKU_STATUS.ReadOnly = True
        Me.colKEIYAKU_STATUS.Width = 86
        '
        'colKEIYAKU_DATE
        '
        Me.colKEIYAKU_DATE.DataPropertyName = "KEIYAKU_DATE"
        Me.colKEIYAKU_DATE.HeaderText = "初回契約日"
        Me.colKEIYAKU_DATE.Name = "colKEIYAKU_DATE"
        Me.colKEIYAKU_DATE.ReadOnly = True
        '
        'colKEIYAKU_KIKAN_FROM
        '
        Me.colKEIYAKU_KIKAN_FROM.DataPropertyName = "KEIYAKU_KIKAN_FROM"
        Me.colKEIYAKU_KIKAN_FROM.HeaderText = "契約開始日"
        Me.colKEIYAKU_KIKAN_FROM.Name = "colKEIYAKU_KIKAN_FROM"
        Me.colKEIYAKU_KIKAN_FROM.ReadOnly = True
        '
        'colKEIYAKU_KIKAN_TO
        '
        Me.colKEIYAKU_KIKAN_TO.DataPropertyName = "KEIYAKU_KIKAN_TO"
        Me.colKEIYAKU_KIKAN_TO.HeaderText = "契約終了日"
        Me.colKEIYAKU_KIKAN_TO.Name = "colKEIYAKU_KIKAN_TO"
        Me.colKEIYAKU_KIKAN_TO.ReadOnly = True
        '
        'colRENEW_NOTICE_YOTEI_DATE
        '
        Me.colRENEW_NOTICE_YOTEI_DATE.DataPropertyName = "RENEW_NOTICE_YOTEI_DATE"
        Me.colRENEW_NOTICE_YOTEI_DATE.HeaderText = "更新通知予定日"
        Me.colRENEW_NOTICE_YOTEI_DATE.Name = "colRENEW_NOTICE_YOTEI_DATE"
        Me.colRENEW_NOTICE_YOTEI_DATE.ReadOnly = True
        Me.colRENEW_NOTICE_YOTEI_DATE.Width = 125
        '
        'colRENEWAL_FEE
        '
        Me.colRENEWAL_FEE.DataPropertyName = "RENEWAL_FEE"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colRENEWAL_FEE.DefaultCellStyle = DataGridViewCellStyle2
        Me.colRENEWAL_FEE.HeaderText = "契約更新料"
        Me.colRENEWAL_FEE.MaxInputLength = 9
        Me.colRENEWAL_FEE.Name = "colRENEWAL_FEE"
        Me.colRENEWAL_FEE.ReadOnly = True
        '
        'colHOSHO_GYS_MEI
        '
        Me.colHOSHO_GYS_MEI.DataPropertyName = "HOSHO_GYS_MEI"
        Me.colHOSHO_GYS_MEI.HeaderText = "家賃保証会社"
        Me.colHOSHO_GYS_MEI.MaxInputLength = 100
        Me.colHOSHO_GYS_MEI.Name = "colHOSHO_GYS_MEI"
        Me.colHOSHO_GYS_MEI.ReadOnly = True
        Me.colHOSHO_GYS_MEI.Width = 150
        '
        'colKEIYAKU_ID
        '
        Me.colKEIYAKU_ID.DataPropertyName = "KEIYAKU_ID"
        Me.colKEIYAKU_ID.HeaderText = "契約ID"
        Me.colKEIYAKU_ID.Name = "colKEIYAKU_ID"
        Me.colKEIYAKU_ID.ReadOnly = True
        Me.colKEIYAKU_ID.Visible = False
        '
        'frmKeiyakuKoshin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1234, 511)
        Me.Controls.Add(Me.dgvKeiyakuKoshinList)
        Me.Controls.Add(Me.btnKaijo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.btnKysSearch)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRENEW_NOTICE_YOTEI_DATE_TO)
        Me.Controls.Add(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKeiyakuKoshin"
        Me.Text = "契約更新印刷"
        CType(Me.dgvKeiyakuKoshinList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnOutput As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtRENEW_NOTICE_YOTEI_DATE_TO As NullableDateTimePicker2
    Friend WithEvents txtRENEW_NOTICE_YOTEI_DATE_FROM As NullableDateTimePicker2
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents btnKysSearch As Button
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnKaijo As Button
    Friend WithEvents btnSentaku As Button
    Friend WithEvents dgvKeiyakuKoshinList As DataGridView
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_CLASS_CD As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_KIKAN_FROM As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_KIKAN_TO As DataGridViewTextBoxColumn
    Friend WithEvents colRENEW_NOTICE_YOTEI_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colRENEWAL_FEE As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_GYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID As DataGridViewTextBoxColumn
End Class
