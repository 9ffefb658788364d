Partial Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbNYUKIN_MONTH_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tabSeikyuNyukin As System.Windows.Forms.TabPage
    Friend WithEvents chkMANGAKU_SOKIN_KBN As System.Windows.Forms.CheckBox
    Friend WithEvents chkKANRI_FEE_SEIKYU_KBN_CANCEL As System.Windows.Forms.CheckBox
    Friend WithEvents chkKANRI_FEE_SEIKYU_KBN_KEIYAKU As System.Windows.Forms.CheckBox
    Friend WithEvents chkKANRI_FEE_INC_KBN As System.Windows.Forms.CheckBox
    Friend WithEvents chkKANRI_FEE_KAZEI_KBN As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents grpCALC_RULE_KBN As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtTEIGAKU As System.Windows.Forms.TextBox
    Friend WithEvents chkTAX_INC_KBN As System.Windows.Forms.CheckBox
    Friend WithEvents optTEIGAKU As System.Windows.Forms.RadioButton
    Friend WithEvents optTEIRITSU As System.Windows.Forms.RadioButton
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents dgvSeikyuNyukinList_Maitsuki As System.Windows.Forms.DataGridView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents tabKojoNyukin As System.Windows.Forms.TabPage
    Friend WithEvents dgvKojoNyukinList_Maitsuki As System.Windows.Forms.DataGridView
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents tabSeikyu As System.Windows.Forms.TabPage
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cmbSEIKYU_DATE As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSEIKYU_MONTH_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents tabSokin As System.Windows.Forms.TabPage
    Friend WithEvents dgvSokinsakiList As System.Windows.Forms.DataGridView
    Friend WithEvents dgvSeikyuNyukinList_Koshin As DataGridView
    Friend WithEvents dgvSeikyuNyukinList_Keiyaku As DataGridView
    Friend WithEvents dgvKojoNyukinList_Koshin As DataGridView
    Friend WithEvents dgvKojoNyukinList_Keiyaku As DataGridView
End Class
