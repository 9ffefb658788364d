<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAzukariList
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
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.btnKeiyakusha = New System.Windows.Forms.Button()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.dgvAzukariList = New System.Windows.Forms.DataGridView()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_TARGET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_MEI_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPROC_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBIKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvAzukariList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(838, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 4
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
        Me.btnClear.Location = New System.Drawing.Point(712, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 3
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
        Me.btnSearch.Location = New System.Drawing.Point(586, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 2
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
        Me.btnEnd.Location = New System.Drawing.Point(964, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 5
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "契約者"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(97, 64)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(99, 27)
        Me.txtKYS_ID.TabIndex = 0
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKeiyakusha
        '
        Me.btnKeiyakusha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyakusha.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakusha.Location = New System.Drawing.Point(202, 64)
        Me.btnKeiyakusha.Name = "btnKeiyakusha"
        Me.btnKeiyakusha.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyakusha.TabIndex = 1
        Me.btnKeiyakusha.Text = "🔍"
        Me.btnKeiyakusha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakusha.UseVisualStyleBackColor = True
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Location = New System.Drawing.Point(235, 64)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(460, 27)
        Me.lblKYS_MEI.TabIndex = 1
        Me.lblKYS_MEI.Text = "契約者名"
        Me.lblKYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvAzukariList
        '
        Me.dgvAzukariList.AllowUserToAddRows = False
        Me.dgvAzukariList.AllowUserToDeleteRows = False
        Me.dgvAzukariList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvAzukariList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle18.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvAzukariList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvAzukariList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAzukariList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKYS_MEI, Me.colDEPOSIT_TARGET, Me.colDEPOSIT_MEI, Me.colDEPOSIT_MEI_2, Me.colPROC_KBN, Me.colDEPOSIT_GAKU, Me.colDEPOSIT_DATE, Me.colBIKO})
        Me.dgvAzukariList.EnableHeadersVisualStyles = False
        Me.dgvAzukariList.Location = New System.Drawing.Point(25, 110)
        Me.dgvAzukariList.Name = "dgvAzukariList"
        Me.dgvAzukariList.ReadOnly = True
        Me.dgvAzukariList.RowHeadersVisible = False
        Me.dgvAzukariList.RowHeadersWidth = 51
        Me.dgvAzukariList.RowTemplate.Height = 25
        Me.dgvAzukariList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAzukariList.Size = New System.Drawing.Size(1030, 325)
        Me.dgvAzukariList.TabIndex = 78
        Me.dgvAzukariList.TabStop = False
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.Frozen = True
        Me.colKYS_MEI.HeaderText = "契約者名"
        Me.colKYS_MEI.MinimumWidth = 6
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 180
        '
        'colDEPOSIT_TARGET
        '
        Me.colDEPOSIT_TARGET.DataPropertyName = "DEPOSIT_TARGET"
        Me.colDEPOSIT_TARGET.Frozen = True
        Me.colDEPOSIT_TARGET.HeaderText = "預り区分"
        Me.colDEPOSIT_TARGET.MinimumWidth = 6
        Me.colDEPOSIT_TARGET.Name = "colDEPOSIT_TARGET"
        Me.colDEPOSIT_TARGET.ReadOnly = True
        Me.colDEPOSIT_TARGET.Width = 86
        '
        'colDEPOSIT_MEI
        '
        Me.colDEPOSIT_MEI.Frozen = True
        Me.colDEPOSIT_MEI.HeaderText = "預り者名"
        Me.colDEPOSIT_MEI.MinimumWidth = 6
        Me.colDEPOSIT_MEI.Name = "colDEPOSIT_MEI"
        Me.colDEPOSIT_MEI.ReadOnly = True
        Me.colDEPOSIT_MEI.Width = 170
        '
        'colDEPOSIT_MEI_2
        '
        Me.colDEPOSIT_MEI_2.Frozen = True
        Me.colDEPOSIT_MEI_2.HeaderText = "預り者名2"
        Me.colDEPOSIT_MEI_2.MinimumWidth = 6
        Me.colDEPOSIT_MEI_2.Name = "colDEPOSIT_MEI_2"
        Me.colDEPOSIT_MEI_2.ReadOnly = True
        Me.colDEPOSIT_MEI_2.Visible = False
        Me.colDEPOSIT_MEI_2.Width = 125
        '
        'colPROC_KBN
        '
        Me.colPROC_KBN.DataPropertyName = "PROC_KBN"
        Me.colPROC_KBN.Frozen = True
        Me.colPROC_KBN.HeaderText = "処理区分"
        Me.colPROC_KBN.MinimumWidth = 6
        Me.colPROC_KBN.Name = "colPROC_KBN"
        Me.colPROC_KBN.ReadOnly = True
        Me.colPROC_KBN.Width = 86
        '
        'colDEPOSIT_GAKU
        '
        Me.colDEPOSIT_GAKU.DataPropertyName = "DEPOSIT_GAKU"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "#,0"
        Me.colDEPOSIT_GAKU.DefaultCellStyle = DataGridViewCellStyle19
        Me.colDEPOSIT_GAKU.HeaderText = "預り金額"
        Me.colDEPOSIT_GAKU.MinimumWidth = 6
        Me.colDEPOSIT_GAKU.Name = "colDEPOSIT_GAKU"
        Me.colDEPOSIT_GAKU.ReadOnly = True
        Me.colDEPOSIT_GAKU.Width = 120
        '
        'colDEPOSIT_DATE
        '
        Me.colDEPOSIT_DATE.DataPropertyName = "DEPOSIT_DATE"
        DataGridViewCellStyle20.Format = "d"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.colDEPOSIT_DATE.DefaultCellStyle = DataGridViewCellStyle20
        Me.colDEPOSIT_DATE.HeaderText = "預り日"
        Me.colDEPOSIT_DATE.MinimumWidth = 6
        Me.colDEPOSIT_DATE.Name = "colDEPOSIT_DATE"
        Me.colDEPOSIT_DATE.ReadOnly = True
        Me.colDEPOSIT_DATE.Width = 120
        '
        'colBIKO
        '
        Me.colBIKO.DataPropertyName = "BIKO"
        Me.colBIKO.HeaderText = "備考"
        Me.colBIKO.MinimumWidth = 6
        Me.colBIKO.Name = "colBIKO"
        Me.colBIKO.ReadOnly = True
        Me.colBIKO.Width = 250
        '
        'frmAzukariList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1084, 461)
        Me.Controls.Add(Me.dgvAzukariList)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.btnKeiyakusha)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmAzukariList"
        Me.Text = "預り金一覧"
        CType(Me.dgvAzukariList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents btnKeiyakusha As Button
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents dgvAzukariList As DataGridView
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents DEPOSIT_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colCOMPANY_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_TARGET As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_MEI_2 As DataGridViewTextBoxColumn
    Friend WithEvents colPROC_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colBIKO As DataGridViewTextBoxColumn
End Class
