<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOshiraseList_Sub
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
        Me.dgvOshirase = New System.Windows.Forms.DataGridView()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTAISHO_ID = New System.Windows.Forms.Label()
        Me.lblTAISHO_DATE = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYACHIN_TANKA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_DATE_FROM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_DATE_TO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvOshirase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvOshirase
        '
        Me.dgvOshirase.AllowUserToAddRows = False
        Me.dgvOshirase.AllowUserToDeleteRows = False
        Me.dgvOshirase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvOshirase.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvOshirase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOshirase.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colKEIYAKU_STATUS, Me.colYACHIN_TANKA, Me.colKEIYAKU_DATE_FROM, Me.colKEIYAKU_DATE_TO})
        Me.dgvOshirase.EnableHeadersVisualStyles = False
        Me.dgvOshirase.Location = New System.Drawing.Point(25, 64)
        Me.dgvOshirase.Name = "dgvOshirase"
        Me.dgvOshirase.ReadOnly = True
        Me.dgvOshirase.RowHeadersVisible = False
        Me.dgvOshirase.RowHeadersWidth = 51
        Me.dgvOshirase.RowTemplate.Height = 25
        Me.dgvOshirase.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOshirase.Size = New System.Drawing.Size(787, 225)
        Me.dgvOshirase.TabIndex = 1
        Me.dgvOshirase.TabStop = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(707, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 27)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "対象ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTAISHO_ID
        '
        Me.lblTAISHO_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTAISHO_ID.Location = New System.Drawing.Point(108, 16)
        Me.lblTAISHO_ID.Name = "lblTAISHO_ID"
        Me.lblTAISHO_ID.Size = New System.Drawing.Size(100, 27)
        Me.lblTAISHO_ID.TabIndex = 10
        Me.lblTAISHO_ID.Text = "対象ID"
        Me.lblTAISHO_ID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTAISHO_DATE
        '
        Me.lblTAISHO_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTAISHO_DATE.Location = New System.Drawing.Point(338, 16)
        Me.lblTAISHO_DATE.Name = "lblTAISHO_DATE"
        Me.lblTAISHO_DATE.Size = New System.Drawing.Size(100, 27)
        Me.lblTAISHO_DATE.TabIndex = 12
        Me.lblTAISHO_DATE.Text = "対象日"
        Me.lblTAISHO_DATE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(255, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 27)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "対象日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.colROOM_NO.Width = 150
        '
        'colKEIYAKU_STATUS
        '
        Me.colKEIYAKU_STATUS.DataPropertyName = "KBN_MEI"
        Me.colKEIYAKU_STATUS.HeaderText = "状況"
        Me.colKEIYAKU_STATUS.Name = "colKEIYAKU_STATUS"
        Me.colKEIYAKU_STATUS.ReadOnly = True
        '
        'colYACHIN_TANKA
        '
        Me.colYACHIN_TANKA.DataPropertyName = "YACHIN"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colYACHIN_TANKA.DefaultCellStyle = DataGridViewCellStyle2
        Me.colYACHIN_TANKA.HeaderText = "家賃単価"
        Me.colYACHIN_TANKA.Name = "colYACHIN_TANKA"
        Me.colYACHIN_TANKA.ReadOnly = True
        '
        'colKEIYAKU_DATE_FROM
        '
        Me.colKEIYAKU_DATE_FROM.DataPropertyName = "KEIYAKU_KIKAN_FROM"
        Me.colKEIYAKU_DATE_FROM.HeaderText = "契約開始日"
        Me.colKEIYAKU_DATE_FROM.Name = "colKEIYAKU_DATE_FROM"
        Me.colKEIYAKU_DATE_FROM.ReadOnly = True
        '
        'colKEIYAKU_DATE_TO
        '
        Me.colKEIYAKU_DATE_TO.DataPropertyName = "KEIYAKU_KIKAN_TO"
        Me.colKEIYAKU_DATE_TO.HeaderText = "契約終了日"
        Me.colKEIYAKU_DATE_TO.Name = "colKEIYAKU_DATE_TO"
        Me.colKEIYAKU_DATE_TO.ReadOnly = True
        '
        'frmOshiraseList_Sub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(834, 311)
        Me.Controls.Add(Me.lblTAISHO_DATE)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblTAISHO_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.dgvOshirase)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmOshiraseList_Sub"
        Me.Text = "詳細画面"
        CType(Me.dgvOshirase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvOshirase As DataGridView
    Friend WithEvents btnEnd As Button
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents colYACHIN_TANKA As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_DATE_FROM As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_DATE_TO As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents lblTAISHO_ID As Label
    Friend WithEvents lblTAISHO_DATE As Label
    Friend WithEvents Label4 As Label
End Class
