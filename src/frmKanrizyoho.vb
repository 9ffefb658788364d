<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is held in a Friend WithEvents field, so handlers in this partial class can
    ''' attach through Handles clauses, and assigning a new instance to a field moves those handlers
    ''' to the new control automatically.
    ''' </summary>
    Friend WithEvents chkYACHIN_MIKAISHU As CheckBox
    Friend WithEvents Label49 As Label
    Friend WithEvents Label52 As Label
    ''' <summary>
    ''' Checkboxes and text boxes that share a name stem, such as CANCEL_RATE, sit together as one
    ''' group of settings; the _L box holds whatever text was typed, so a number entered there must
    ''' be parsed before any comparison.
    ''' </summary>
    Friend WithEvents chkCANCEL_RATE As CheckBox
    Friend WithEvents txtEMPTY_KIKAN_L As TextBox
    Friend WithEvents txtCANCEL_RATE_L As TextBox
    Friend WithEvents chkEMPTY_KIKAN As CheckBox
    Friend WithEvents Label51 As Label
    ''' <summary>
    ''' The Checked state of each _ALERT checkbox is a separate Boolean from the matching plain
    ''' checkbox; nothing at the control level keeps the two in step.
    ''' </summary>
    Friend WithEvents chkEMPTY_COUNT_ALERT As CheckBox
    Friend WithEvents Label48 As Label
    Friend WithEvents chkYACHIN_MIKAISHU_ALERT As CheckBox
    Friend WithEvents chkEMPTY_KIKAN_ALERT As CheckBox
    Friend WithEvents chkCANCEL_RATE_ALERT As CheckBox
    Friend WithEvents Label57 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label53 As Label
    ''' <summary>
    ''' The _H boxes also hold plain strings, so an empty box or a value such as "1,000" reaches the
    ''' code as text and fails a plain integer parse unless handled.
    ''' </summary>
    Friend WithEvents txtEMPTY_COUNT_H As TextBox
    Friend WithEvents txtYACHIN_MIKAISHU_H As TextBox
    Friend WithEvents txtEMPTY_KIKAN_H As TextBox
    Friend WithEvents txtCANCEL_RATE_H As TextBox
    ''' <summary>
    ''' Because this is a text box, its value stays a string with any leading zeros intact until
    ''' code converts it.
    ''' </summary>
    Friend WithEvents txtREG_NUMBER As TextBox
    Friend WithEvents Label58 As Label
    ''' <summary>
    ''' Its Text is replaced, not appended, on each assignment, so only the latest message stays
    ''' visible.
    ''' </summary>
    Friend WithEvents lblMessage As Label
    ''' <summary>
    ''' Clicks on a button column arrive through the grid's CellContentClick or CellClick event, not
    ''' through a Button.Click. A header click arrives with RowIndex -1 and must be ignored.
    ''' </summary>
    Friend WithEvents colBank_Search As DataGridViewButtonColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo box column raises the grid's DataError event when a loaded cell value is not among
    ''' its items, so values placed in this column must match its list.
    ''' </summary>
    Friend WithEvents colKOUZA_KIND As DataGridViewComboBoxColumn
    ''' <summary>
    ''' A text column keeps the leading zeros of an account number, which a conversion to a number
    ''' would drop.
    ''' </summary>
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_KIGO1 As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_KIGO2 As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_BANGO As DataGridViewTextBoxColumn
    Friend WithEvents colCOMPANY_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_SEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_CD As DataGridViewTextBoxColumn
    Friend WithEvents tabFurikae As TabPage
    ''' <summary>
    ''' CurrentRow is Nothing when the grid has no rows, so update and delete actions on this list
    ''' need to check for that before reading a row.
    ''' </summary>
    Friend WithEvents dgvFurikaeInfoList As DataGridView
    Friend WithEvents btnDelFurikae As Button
    Friend WithEvents btnUpdFurikae As Button
    Friend WithEvents btnInsFurukae As Button
    ''' <summary>
    ''' All columns of this list are text columns, so numbers in them sort as strings; for example,
    ''' a fee of "10" sorts before "9".
    ''' </summary>
    Friend WithEvents colFURIKAE_INFO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colSEND_FILE_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colRCV_FILE_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colITKS_CD As DataGridViewTextBoxColumn
    Friend WithEvents colITKS_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_FEE As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMISAKI As DataGridViewTextBoxColumn
    Friend WithEvents colTESURYO_PAY As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_CLIENT_CD As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_CLIENT_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colSEND_FILE_PATH As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMISAKI_KBN As DataGridViewTextBoxColumn

#Region "フィールド"

    ''' <summary>振込先マスタ入力フォーム</summary>
    Private _frmKanrizyohoFurikomiEnt As frmKanrizyohoFurikomiEnt
    ''' <summary>振替情報マスタ入力フォーム</summary>
    Private _frmKanrizyohoFurikaeInfoEnt As frmKanrizyohoFurikaeInfoEnt
    ''' <summary>呼び出し元のフォーム</summary>
    Private _frm As Form
    ''' <summary> デフォルトのフォームテキスト</summary>
    Private _strDefaultFormText As String

    ''' <summary>レコード更新チェック用、読込み時の更新日時</summary>
    Private _beforeUpdateTime As String
    ''' <summary>会社ID</summary>
    Private _intCompanyId As Integer

    ''' <summary>
    ''' Both fields start at 0 when the form is created and keep their last value between uses,
    ''' since they live at form level.
    ''' </summary>
    Private colNo As Integer
    Private rowNo As Integer

    '' 銀行リスト
    Dim TextEditCtrl_dgvBankList As DataGridViewTextBoxEditingControl

    '' 控除入金ルール（月次）
    Dim TextEditCtrl_dgvKojoNyukinList_Maitsuki As DataGridViewTextBoxEditingControl
    '' 控除入金ルール（契約）
    Dim TextEditCtrl_dgvKojoNyukinList_Keiyaku As DataGridViewTextBoxEditingControl
    '' 控除入金ルール（更新）
    Dim TextEditCtrl_dgvKojoNyukinList_Koshin As DataGridViewTextBoxEditingControl

    '' 請求入金ルール（月次）
    Dim TextEditCtrl_dgvSeikyuNyukinList_Maitsuki As DataGridViewTextBoxEditingControl
    '' 請求入金ルール（契約）
    Dim TextEditCtrl_dgvSeikyuNyukinList_Keiyaku As DataGridViewTextBoxEditingControl
    '' 請求入金ルール（更新）
    Dim TextEditCtrl_dgvSeikyuNyukinList_Koshin As DataGridViewTextBoxEditingControl

#End Region

End Class
