' Declares the designer-generated fields of a form: text, masked-text and combo boxes, a button,
' and a bank-account grid with typed columns, plus private state for a mode, form text, two linked
' forms, an integer ID, dirty and validation flags, the grid's cell position and a user record.
' Because the controls are WithEvents, any Handles clauses elsewhere in the class attach to
' whichever instance is assigned to these fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmYanushi
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field moves its Handles-bound event handlers from the old control
    ''' to the new one.
    ''' </summary>
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtSOFU_MEI_KANA As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtSOFU_MEI As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents cmbSOFU_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents txtKINMU_ADDR2 As System.Windows.Forms.TextBox
    Friend WithEvents txtKINMU_ADDR1 As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR2 As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRENRAKU_ADDR2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRENRAKU_ADDR1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSOFU_ADDR2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSOFU_ADDR1 As System.Windows.Forms.TextBox
    Friend WithEvents dgvBankList As System.Windows.Forms.DataGridView
    Friend WithEvents cmbRENRAKU_KEISHO As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSOFU_KEISHO As System.Windows.Forms.ComboBox
    Friend WithEvents colKOUZA_MEIGI_KANA As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Unlike the plain text boxes, this control restricts typing to its Mask, and whether Text
    ''' includes mask literals depends on TextMaskFormat.
    ''' </summary>
    Friend WithEvents txtPOST_CD As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnFURIKKOMI As System.Windows.Forms.Button
    Friend WithEvents txtMOBILE_TEL2 As TextBox
    Friend WithEvents txtMOBILE_TEL1 As TextBox
    ''' <summary>
    ''' A click in a button column raises the grid's CellContentClick or CellClick events, not a
    ''' Button Click.
    ''' </summary>
    Friend WithEvents colBank_Search As DataGridViewButtonColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    ''' <summary>
    ''' A combo-box cell whose value is not among the column's items makes the grid raise DataError.
    ''' </summary>
    Friend WithEvents colKOUZA_KIND As DataGridViewComboBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZAMEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_KIGO1 As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_KIGO2 As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_BANGO As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_CD As DataGridViewTextBoxColumn
    Friend WithEvents colUPDATETIME As DataGridViewTextBoxColumn

#Region "変数宣言(モジュール内で共通)"
    ''' <summary>
    ''' Being ReadOnly, this can be set only here or in a constructor, so it stays fixed for the
    ''' form's lifetime.
    ''' </summary>
    Private ReadOnly intMode As Integer
    Private _strDefaultFormText As String

    Private _frmYanushiList As frmYanushiList '家主一覧 Form       
    Private _frmYanushiFurikomi As frmYanushiFurikomi
    Private _OWNER_ID As Integer

    ''' <summary>
    ''' Boolean fields start as False until assigned.
    ''' </summary>
    Private _flgDirty As Boolean
    Private _blnUpdYanushiKouza As Boolean '更新/新規
    Private _beforeUpdateTime As String
    ''' <summary>
    ''' Class-level Dim is Private; both positions start at 0 until assigned.
    ''' </summary>
    Dim colNo As Integer '列番号
    Dim rowNo As Integer '行番号
    ''' <summary>
    ''' The five values of the chosen account (SEQ_NO, bank, branch, number, owner) that
    ''' ChkSelectedDgvList fills for the transfer screen; nothing else allocates it, so it has
    ''' its five elements from the start.
    ''' </summary>
    Dim arrBank(4) As String

    ''' <summary>
    ''' Stays Nothing until assigned.
    ''' </summary>
    Private TextEditCtrl_dgvBankList As DataGridViewTextBoxEditingControl
    Private _isValidationFailed As Boolean

    Private sTargetUserInfo As CommonStruct.UserMst
#End Region
End Class
