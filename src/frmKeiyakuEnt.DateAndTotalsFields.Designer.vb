Partial Class frmKeiyakuEnt
    Inherits Form
#Region "Windows フォーム デザイナーで必要です。"
    Friend WithEvents dgvKoshin As CustomDataGridView
    Friend WithEvents Label76 As Label
    Friend WithEvents chkMangaku As CheckBox
    Friend WithEvents Label78 As Label
    Friend WithEvents chkKaiyaku As CheckBox
    Friend WithEvents chkKoushin As CheckBox
    Friend WithEvents chkKeiyaku As CheckBox
    Friend WithEvents txtRoom_id As TextBox
    Friend WithEvents txtBukken_id As TextBox
    Friend WithEvents btnLst As Button
    Friend WithEvents btnBukkenkensaku As Button
    Friend WithEvents lblKys_mei As Label
    Friend WithEvents Label0 As Label
    Friend WithEvents btnGyomu As Button
    Friend WithEvents txtKeiyaku_date As NullableDateTimePicker2
    Friend WithEvents txtKeiyaku_kikan_from As NullableDateTimePicker2
    Friend WithEvents txtKeiyaku_kakutei_date As NullableDateTimePicker2
    Friend WithEvents txtNotice_print_date As NullableDateTimePicker2
    Friend WithEvents txtRenew_notice_yotei_date As NullableDateTimePicker2
    Friend WithEvents txtKeiyaku_kikan_to As NullableDateTimePicker2
    Friend WithEvents txtFurikae_start_month As NullableDateTimePicker2
    Friend WithEvents dgvKeiyakusha As CustomDataGridView
    Friend WithEvents dgvGyosha As CustomDataGridView
    Friend WithEvents lblMaitsuki_Tougetsu_Goukei As Label
    Friend WithEvents Label81 As Label
    Friend WithEvents lblMaitsuki_Yokutsuki_Goukei As Label
    Friend WithEvents Label80 As Label
    Friend WithEvents dgvShokaiAzukari As CustomDataGridView
    Friend WithEvents txtNyukin_Shokai_Azukari_Midashi As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Azukari_2 As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Azukari_Nyukin1 As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Azukari_Nyukin As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Azukari_Kingaku As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Azukari_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Azukari_Zeikomigaku As DataGridViewTextBoxColumn
    Friend WithEvents txtKeiyaku_id As TextBox
    Friend WithEvents txtUpdateTime As TextBox
    Friend WithEvents dtpKaishiDate As DateTimePicker
    Friend WithEvents txtNyukin_Shokai_Midashi As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Heya As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Seikyu As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Nyukin As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Kingaku As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents txtNyukin_Shokai_Zeikomi As DataGridViewTextBoxColumn
    Friend WithEvents cmbNyukin_Shokai_Biko As DataGridViewTextBoxColumn
    Friend WithEvents cmbKoshin_Kozyo_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtKoshin_Kozyo_Kozyo As DataGridViewTextBoxColumn
#End Region
End Class
