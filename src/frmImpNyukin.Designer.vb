<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpNyukin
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmImpNyukin))
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Label3 = New Label()
        txtRCV_DATE_To = New NullableDateTimePicker2()
        btnMaching = New Button()
        btnFileDialog = New Button()
        txtFileName = New TextBox()
        btnTorikomi = New Button()
        dgvResult = New DataGridView()
        btnEnd = New Button()
        btnSearch = New Button()
        txtRCV_DATE_From = New NullableDateTimePicker2()
        Label1 = New Label()
        Label0 = New Label()
        btnKeshikomi = New Button()
        cmbBANK_MEI = New ComboBox()
        colIMP_ID = New DataGridViewTextBoxColumn()
        colNYUKIN_DATE = New DataGridViewTextBoxColumn()
        colBANK_MEI = New DataGridViewTextBoxColumn()
        colKOUZA_NO = New DataGridViewTextBoxColumn()
        colIMP_COUNT = New DataGridViewTextBoxColumn()
        colPROCESS_COUNT = New DataGridViewTextBoxColumn()
        CType(dgvResult, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label3
        ' 
        Label3.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label3.Location = New Point(252, 98)
        Label3.Margin = New Padding(3)
        Label3.Name = "Label3"
        Label3.Size = New Size(25, 27)
        Label3.TabIndex = 2
        Label3.Text = "～"
        Label3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' txtRCV_DATE_To
        ' 
        txtRCV_DATE_To.Format = DateTimePickerFormat.Custom
        txtRCV_DATE_To.Location = New Point(283, 98)
        txtRCV_DATE_To.Margin = New Padding(3, 2, 3, 2)
        txtRCV_DATE_To.Name = "txtRCV_DATE_To"
        txtRCV_DATE_To.Size = New Size(131, 27)
        txtRCV_DATE_To.TabIndex = 2
        txtRCV_DATE_To.Value = Nothing
        ' 
        ' btnMaching
        ' 
        btnMaching.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnMaching.BackColor = Color.Crimson
        btnMaching.BackgroundImageLayout = ImageLayout.Center
        btnMaching.Font = New Font("メイリオ", 8.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnMaching.ForeColor = SystemColors.ButtonHighlight
        btnMaching.Location = New Point(617, 346)
        btnMaching.Margin = New Padding(3, 2, 3, 2)
        btnMaching.Name = "btnMaching"
        btnMaching.Size = New Size(105, 35)
        btnMaching.TabIndex = 8
        btnMaching.Text = "入金マッチング"
        btnMaching.UseVisualStyleBackColor = False
        ' 
        ' btnFileDialog
        ' 
        btnFileDialog.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnFileDialog.BackColor = SystemColors.Control
        btnFileDialog.BackgroundImageLayout = ImageLayout.Center
        btnFileDialog.Font = New Font("メイリオ", 12F, FontStyle.Bold, GraphicsUnit.Point)
        btnFileDialog.ForeColor = SystemColors.ActiveCaptionText
        btnFileDialog.Image = CType(resources.GetObject("btnFileDialog.Image"), Image)
        btnFileDialog.Location = New Point(465, 350)
        btnFileDialog.Margin = New Padding(3, 2, 3, 2)
        btnFileDialog.Name = "btnFileDialog"
        btnFileDialog.Size = New Size(35, 27)
        btnFileDialog.TabIndex = 6
        btnFileDialog.TextAlign = ContentAlignment.BottomCenter
        btnFileDialog.UseVisualStyleBackColor = False
        ' 
        ' txtFileName
        ' 
        txtFileName.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        txtFileName.Location = New Point(25, 350)
        txtFileName.Margin = New Padding(3, 2, 3, 2)
        txtFileName.Name = "txtFileName"
        txtFileName.Size = New Size(434, 27)
        txtFileName.TabIndex = 5
        ' 
        ' btnTorikomi
        ' 
        btnTorikomi.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnTorikomi.BackColor = Color.LightSeaGreen
        btnTorikomi.BackgroundImageLayout = ImageLayout.Center
        btnTorikomi.Font = New Font("メイリオ", 8.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnTorikomi.ForeColor = SystemColors.ButtonHighlight
        btnTorikomi.Location = New Point(506, 346)
        btnTorikomi.Margin = New Padding(3, 2, 3, 2)
        btnTorikomi.Name = "btnTorikomi"
        btnTorikomi.Size = New Size(105, 35)
        btnTorikomi.TabIndex = 7
        btnTorikomi.Text = "入金データ取込"
        btnTorikomi.UseVisualStyleBackColor = False
        ' 
        ' dgvResult
        ' 
        dgvResult.AllowUserToAddRows = False
        dgvResult.AllowUserToDeleteRows = False
        dgvResult.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvResult.BorderStyle = BorderStyle.None
        DataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = Color.Lavender
        DataGridViewCellStyle3.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = DataGridViewTriState.True
        dgvResult.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        dgvResult.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvResult.Columns.AddRange(New DataGridViewColumn() {colIMP_ID, colNYUKIN_DATE, colBANK_MEI, colKOUZA_NO, colIMP_COUNT, colPROCESS_COUNT})
        dgvResult.EnableHeadersVisualStyles = False
        dgvResult.Location = New Point(25, 138)
        dgvResult.Name = "dgvResult"
        dgvResult.ReadOnly = True
        dgvResult.RowHeadersVisible = False
        dgvResult.RowHeadersWidth = 51
        dgvResult.RowTemplate.Height = 29
        dgvResult.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvResult.Size = New Size(698, 196)
        dgvResult.TabIndex = 173
        dgvResult.TabStop = False
        ' 
        ' btnEnd
        ' 
        btnEnd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnEnd.BackColor = Color.LightSeaGreen
        btnEnd.BackgroundImageLayout = ImageLayout.Center
        btnEnd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnEnd.ForeColor = SystemColors.ButtonHighlight
        btnEnd.Location = New Point(617, 12)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 4
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.BottomCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' btnSearch
        ' 
        btnSearch.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnSearch.BackColor = Color.LightSeaGreen
        btnSearch.BackgroundImageLayout = ImageLayout.Center
        btnSearch.FlatAppearance.BorderSize = 0
        btnSearch.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnSearch.ForeColor = SystemColors.ButtonHighlight
        btnSearch.Location = New Point(506, 12)
        btnSearch.Name = "btnSearch"
        btnSearch.Size = New Size(105, 35)
        btnSearch.TabIndex = 3
        btnSearch.Text = "検索"
        btnSearch.TextAlign = ContentAlignment.BottomCenter
        btnSearch.UseVisualStyleBackColor = False
        ' 
        ' txtRCV_DATE_From
        ' 
        txtRCV_DATE_From.Format = DateTimePickerFormat.Custom
        txtRCV_DATE_From.Location = New Point(115, 98)
        txtRCV_DATE_From.Name = "txtRCV_DATE_From"
        txtRCV_DATE_From.Size = New Size(131, 27)
        txtRCV_DATE_From.TabIndex = 1
        txtRCV_DATE_From.Value = Nothing
        ' 
        ' Label1
        ' 
        Label1.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label1.Location = New Point(25, 98)
        Label1.Name = "Label1"
        Label1.Size = New Size(61, 27)
        Label1.TabIndex = 1
        Label1.Text = "入金日"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label0
        ' 
        Label0.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Label0.Location = New Point(25, 64)
        Label0.Margin = New Padding(0)
        Label0.Name = "Label0"
        Label0.Padding = New Padding(1)
        Label0.Size = New Size(87, 28)
        Label0.TabIndex = 0
        Label0.Text = "金融機関名"
        Label0.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnKeshikomi
        ' 
        btnKeshikomi.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnKeshikomi.BackColor = Color.DodgerBlue
        btnKeshikomi.Font = New Font("メイリオ", 9.75F, FontStyle.Bold, GraphicsUnit.Point)
        btnKeshikomi.ForeColor = SystemColors.ButtonHighlight
        btnKeshikomi.Location = New Point(617, 386)
        btnKeshikomi.Name = "btnKeshikomi"
        btnKeshikomi.Size = New Size(105, 35)
        btnKeshikomi.TabIndex = 9
        btnKeshikomi.Text = "消込情報"
        btnKeshikomi.UseVisualStyleBackColor = False
        ' 
        ' cmbBANK_MEI
        ' 
        cmbBANK_MEI.DropDownStyle = ComboBoxStyle.DropDownList
        cmbBANK_MEI.FormattingEnabled = True
        cmbBANK_MEI.Location = New Point(115, 64)
        cmbBANK_MEI.Name = "cmbBANK_MEI"
        cmbBANK_MEI.Size = New Size(162, 28)
        cmbBANK_MEI.TabIndex = 0
        ' 
        ' colIMP_ID
        ' 
        colIMP_ID.DataPropertyName = "IMP_ID"
        colIMP_ID.Frozen = True
        colIMP_ID.HeaderText = "入金取込ID"
        colIMP_ID.MinimumWidth = 6
        colIMP_ID.Name = "colIMP_ID"
        colIMP_ID.ReadOnly = True
        colIMP_ID.Visible = False
        colIMP_ID.Width = 125
        ' 
        ' colNYUKIN_DATE
        ' 
        colNYUKIN_DATE.DataPropertyName = "NYUKIN_DATE"
        colNYUKIN_DATE.Frozen = True
        colNYUKIN_DATE.HeaderText = "入金日"
        colNYUKIN_DATE.MinimumWidth = 6
        colNYUKIN_DATE.Name = "colNYUKIN_DATE"
        colNYUKIN_DATE.ReadOnly = True
        colNYUKIN_DATE.SortMode = DataGridViewColumnSortMode.NotSortable
        colNYUKIN_DATE.Width = 150
        ' 
        ' colBANK_MEI
        ' 
        colBANK_MEI.DataPropertyName = "BANK_MEI"
        colBANK_MEI.Frozen = True
        colBANK_MEI.HeaderText = "金融機関名"
        colBANK_MEI.Name = "colBANK_MEI"
        colBANK_MEI.ReadOnly = True
        colBANK_MEI.SortMode = DataGridViewColumnSortMode.NotSortable
        colBANK_MEI.Width = 250
        ' 
        ' colKOUZA_NO
        ' 
        colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        DataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleRight
        colKOUZA_NO.DefaultCellStyle = DataGridViewCellStyle1
        colKOUZA_NO.HeaderText = "口座番号"
        colKOUZA_NO.Name = "colKOUZA_NO"
        colKOUZA_NO.ReadOnly = True
        colKOUZA_NO.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' colIMP_COUNT
        ' 
        colIMP_COUNT.DataPropertyName = "IMP_COUNT"
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = Nothing
        colIMP_COUNT.DefaultCellStyle = DataGridViewCellStyle2
        colIMP_COUNT.HeaderText = "件数"
        colIMP_COUNT.MinimumWidth = 6
        colIMP_COUNT.Name = "colIMP_COUNT"
        colIMP_COUNT.ReadOnly = True
        colIMP_COUNT.Resizable = DataGridViewTriState.False
        colIMP_COUNT.SortMode = DataGridViewColumnSortMode.NotSortable
        colIMP_COUNT.Width = 90
        ' 
        ' colPROCESS_COUNT
        ' 
        colPROCESS_COUNT.DataPropertyName = "PROCESS_COUNT"
        DataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        colPROCESS_COUNT.DefaultCellStyle = DataGridViewCellStyle4
        colPROCESS_COUNT.HeaderText = "処理件数"
        colPROCESS_COUNT.MinimumWidth = 6
        colPROCESS_COUNT.Name = "colPROCESS_COUNT"
        colPROCESS_COUNT.ReadOnly = True
        colPROCESS_COUNT.Resizable = DataGridViewTriState.False
        colPROCESS_COUNT.SortMode = DataGridViewColumnSortMode.NotSortable
        colPROCESS_COUNT.Width = 90
        ' 
        ' frmImpNyukin
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(744, 436)
        Controls.Add(cmbBANK_MEI)
        Controls.Add(btnKeshikomi)
        Controls.Add(Label0)
        Controls.Add(Label3)
        Controls.Add(txtRCV_DATE_To)
        Controls.Add(btnMaching)
        Controls.Add(btnFileDialog)
        Controls.Add(txtFileName)
        Controls.Add(btnTorikomi)
        Controls.Add(dgvResult)
        Controls.Add(btnEnd)
        Controls.Add(btnSearch)
        Controls.Add(txtRCV_DATE_From)
        Controls.Add(Label1)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(3, 2, 3, 2)
        Name = "frmImpNyukin"
        Text = "入金マッチング(取込)"
        CType(dgvResult, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRCV_DATE_To As NullableDateTimePicker2
    Friend WithEvents btnMaching As Button
    Friend WithEvents btnFileDialog As Button
    Friend WithEvents txtFileName As TextBox
    Friend WithEvents btnTorikomi As Button
    Friend WithEvents dgvResult As DataGridView
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents txtRCV_DATE_From As NullableDateTimePicker2
    Friend WithEvents Label1 As Label
    Friend WithEvents colFILE_NAME As DataGridViewTextBoxColumn
    Friend WithEvents colPROCEED_COUNT As DataGridViewTextBoxColumn
    Friend WithEvents Label0 As Label
    Friend WithEvents btnKeshikomi As Button
    Friend WithEvents cmbBANK_MEI As ComboBox
    Friend WithEvents colIMP_ID As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colIMP_COUNT As DataGridViewTextBoxColumn
    Friend WithEvents colPROCESS_COUNT As DataGridViewTextBoxColumn
End Class
