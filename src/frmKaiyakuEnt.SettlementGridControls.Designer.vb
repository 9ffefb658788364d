Partial Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgvKaiyakutsuki_sokin As DataGridView
    Friend WithEvents Label29 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents colNyukin_Azukarihosho As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyugaku_Azukarihosho As DataGridViewTextBoxColumn
    Friend WithEvents colHenkingaku_Azukarihosho As DataGridViewTextBoxColumn
    Friend WithEvents colYanushiazukari_Azukarihosho As DataGridViewTextBoxColumn
    Friend WithEvents dgvYanushi As DataGridView
    Friend WithEvents dgvKaiyakuhi_koujo As DataGridView
    Friend WithEvents tabKeiyakutsuki As TabControl
    Friend WithEvents tabNyukin As TabPage
    Friend WithEvents dgvKaiyakuhi As DataGridView
    Friend WithEvents Label18 As Label
    Friend WithEvents dgvAzukari As DataGridView
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents btnHiwari As Button
    Friend WithEvents dgvKaiyakutsuki As DataGridView
    Friend WithEvents tabMinyukin As TabPage
    Friend WithEvents dgvKazyo As DataGridView
    Friend WithEvents colNyukin_Kazyo As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinhi_Kazyo As DataGridViewTextBoxColumn
    Friend WithEvents colNyukingaku_Kazyo As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyusaki_Kazyo As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyusakimei_Kazyo As DataGridViewTextBoxColumn
    Friend WithEvents Label20 As Label
    Friend WithEvents dgvMishu As DataGridView
    Friend WithEvents Label19 As Label
    Friend WithEvents txtUpdateTime As TextBox
    Friend WithEvents txtKeiyaku_id As TextBox
    Friend WithEvents txtRoom_id As TextBox
    Friend WithEvents txtBukken_id As TextBox
    Friend WithEvents txtBukken_no As TextBox
    Friend WithEvents lblBukken_mei As Label
    Friend WithEvents txtRoom_no As TextBox
    Friend WithEvents txtKys_id As TextBox
    Friend WithEvents lblKys_mei As Label
    Friend WithEvents txtCancel_rcpt_date As NullableDateTimePicker2
    Friend WithEvents colNyukin_Seikyu As DataGridViewComboBoxColumn
    Friend WithEvents colSeikyugaku_Seikyu As DataGridViewTextBoxColumn
    Friend WithEvents colZeikubun_Seikyu As DataGridViewComboBoxColumn
    Friend WithEvents colZeiritsu_Seikyu As DataGridViewComboBoxColumn
    Friend WithEvents colZeigaku_Seikyu As DataGridViewTextBoxColumn
End Class
