Partial Class frmKaiyakuEnt
	Inherits System.Windows.Forms.Form

    Friend WithEvents colZeiritsu_Kaiyakuhi As DataGridViewComboBoxColumn
    Friend WithEvents colZeigaku_Kaiyakuhi As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinkubun_Kaiyakuhi As DataGridViewComboBoxColumn
    Friend WithEvents colSeilyusaki_Kaiyakuhi As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_Kaiyakuhi As DataGridViewButtonColumn
    Friend WithEvents colSeikyusakimei_Kaiyakuhi As DataGridViewTextBoxColumn
    Friend WithEvents colNyukin_Kaiyaku As DataGridViewComboBoxColumn
    Friend WithEvents colSeikyugaku_Kaiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colZeikubun_Kaiyaku As DataGridViewComboBoxColumn
    Friend WithEvents colZeiritsu_Kaiyaku As DataGridViewComboBoxColumn
    Friend WithEvents colZeigaku_Kaiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinkubun_Kaiyaku As DataGridViewComboBoxColumn
    Friend WithEvents colKeiyakusha_Kaiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_Kaiyaku As DataGridViewButtonColumn
    Friend WithEvents colKeiyakushamei_Kaiyaku As DataGridViewTextBoxColumn
    Friend WithEvents hidSeikyugaku_Kaiyaku As DataGridViewTextBoxColumn
    Friend WithEvents hidZeigaku_Kaiyaku As DataGridViewTextBoxColumn
    Friend WithEvents LabelSEISAN_STATUS_Memo As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents pnlHenkin As Panel
    Friend WithEvents lblHenkin_Gaku As Label
    Friend WithEvents colNyukin_Class_ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colNyukin_Ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyugaku_Ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuzeigaku_Ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuzeikomigaku_Ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colHenkingaku_Ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colHenkinzeigaku_Ichiran As DataGridViewTextBoxColumn
    Friend WithEvents colHenkinzngaku_Ichiran As DataGridViewTextBoxColumn
End Class
