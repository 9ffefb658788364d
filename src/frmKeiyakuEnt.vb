' Declares instance state for a Windows Forms form as one part of a partial class: grid column
' fields, text editing-control references, current-cell indexes, record keys and values captured
' before an edit. No methods appear here, so every field is read and written by the form's other
' parts. The column fields are declared WithEvents, which lets handler methods bind to their
' events with Handles clauses. Fields without initializers start at their type defaults: Nothing
' for strings and objects, zero for numbers, False for Booleans and Date.MinValue for dates.
Imports log4net

Imports REMS.CommonConst
Imports REMS.CommonSQL
Imports REMS.CommonSQL_Yanushi
Imports REMS.CommonSQL_Keiyaku
Imports REMS.CommonSQL_Billhake
Imports REMS.CommonInterface

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for components that need disposal, following the designer pattern; it stays
    ''' Nothing unless initialization code creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each column field is typed to its cell kind (combo box, text box, button, check box or
    ''' CalendarColumn), so its members can be used without a cast.
    ''' </summary>
    Friend WithEvents cmbJikai_Seikyutsuki As DataGridViewComboBoxColumn
    Friend WithEvents txtJikai_Tsuki As DataGridViewTextBoxColumn
    Friend WithEvents txtJikai_Seikyu As DataGridViewTextBoxColumn
    Friend WithEvents btnJikai_Seikyu As DataGridViewButtonColumn
    Friend WithEvents txtJikai_Seikyusaki As DataGridViewTextBoxColumn
    Friend WithEvents cmbTougetsu_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtTougetsu_Seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbTougetsu_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbTougetsu_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents txtTougetsu_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbTougetsu_Nyukinkubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbTougetsu_Seikyutsuki As DataGridViewComboBoxColumn
    Friend WithEvents txtTougetsu_Seikyu As DataGridViewTextBoxColumn
    Friend WithEvents btnTougetsu_Seikyu As DataGridViewButtonColumn
    Friend WithEvents txtTougetsu_Seikyusaki As DataGridViewTextBoxColumn
    Friend WithEvents txtTougetsu_Freerent_tekiyokbn As DataGridViewComboBoxColumn
    Friend WithEvents txtTougetsu_Freerent_from As CalendarColumn
    Friend WithEvents txtTougetsu_Freerent_to As CalendarColumn
    Friend WithEvents txtTougetsu_Freerent_seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents txtTougetsu_Freerent_tekiyougaku As DataGridViewTextBoxColumn
    Friend WithEvents txtTougetsu_Freerent_biko As DataGridViewTextBoxColumn
    Friend WithEvents hidTougetsu_Seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents hidTougetsu_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents hidTougetsu_Freerent_seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents hidTougetsu_Freerent_zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents hidTougetsu_Freerent_Zei As DataGridViewTextBoxColumn
    Friend WithEvents cmbGyosha_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtGyosha_Kingaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbGyosha_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbGyosha_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents txtGyosha_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbGyosha_Nyukinkubun As DataGridViewComboBoxColumn
    Friend WithEvents txtGyosha_Jikkou As CalendarColumn
    Friend WithEvents txtGyosha_Shiharai As DataGridViewTextBoxColumn
    Friend WithEvents btnGyosha_Shiharai As DataGridViewButtonColumn
    Friend WithEvents txtGyosha_Shiharaisaki As DataGridViewTextBoxColumn
    Friend WithEvents txtBase_kys_id As DataGridViewTextBoxColumn
    Friend WithEvents btnBase_kys As DataGridViewButtonColumn
    Friend WithEvents btnBase_kys_New As DataGridViewButtonColumn
    Friend WithEvents txtBase_kys_mei As DataGridViewTextBoxColumn
    Friend WithEvents txtBase_kys_kana As DataGridViewTextBoxColumn
    Friend WithEvents txtBase_kubun As DataGridViewTextBoxColumn
    Friend WithEvents chkBase_tenant_flg As DataGridViewCheckBoxColumn
    Friend WithEvents txtBase_renraku As DataGridViewTextBoxColumn

    ''' <summary>
    ''' ReadOnly, so it can be assigned only in its declaration or in a constructor, and it stays
    ''' fixed for the life of the form.
    ''' </summary>
    Private ReadOnly intMode As Integer

	'************************************************************************************************
	'　処理名　：　変数定義
	'************************************************************************************************
	Private _frmKL As frmKeiyakuList

	''' <summary>
	''' A Const is fixed at compile time and shared by every instance, so changing it needs a
	''' rebuild rather than a runtime setting.
	''' </summary>
	Const csTabNyukin1_MaxCount As Integer = 4

	''' <summary>
	''' Each of these can hold the text-box editing control that a DataGridView supplies while one
	''' of its text cells is in edit mode; each stays Nothing until assigned.
	''' </summary>
	Private TextEditCtrl_dgvKys As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvYokutsuki As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvTougetsu As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvKeiyakusha As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvGyosha As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvJikai As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvJikaiMaitsuki As DataGridViewTextBoxEditingControl
	Private TextEditCtrl As DataGridViewTextBoxEditingControl
	Private TextEditCtrl_dgvMaitsuki_koujo As DataGridViewTextBoxEditingControl
	'****************************************************************************
	'	DataGridViewのセルの選択状態・入力値チェック関連(2)
	'****************************************************************************
	'現在値
	Private colNo As Integer
	Private rowNo As Integer
	''' <summary>
	''' Integer, so it reads 0 until a sequence number is assigned.
	''' </summary>
	Private intSeqNo As Integer
	Private sTargetUserInfo As CommonStruct.UserMst

    Private _strDefaultFormText As String
	'更新時の物件キー・契約SEQ
	Private _Key As String
	''' <summary>
	''' The contract sequence and update time are kept as strings, not as numbers or dates, so any
	''' arithmetic or date comparison on them needs a conversion first.
	''' </summary>
	Private _KySeq As String
	Private _Updatetime As String

	'変更イベント用
	Private _strBeforecmbNyukintsuki As Object
	''' <summary>
	''' The before-values of the combo selections are typed Object, so they can hold a value of any
	''' type.
	''' </summary>
	Private _strBeforecmbSokintsuki As Object
	''' <summary>
	''' Date is a value type, so these fields start as Date.MinValue rather than Nothing, and a test
	''' for an unset value has to compare against that.
	''' </summary>
	Private _dtmBeforetxtKeiyaku_date As Date
	Private _dtmBeforetxtKeiyaku_kikan_from As Date
	Private _dtmBeforetxtKeiyaku_kikan_to As Date
	Private _dtmBeforedtpKaishiDate As Date
	''' <summary>
	''' Unlike the dates above, this end date is kept as a String and therefore starts as Nothing.
	''' </summary>
	Private _strBeforeGyomuKikanTo As String
	Private _bukkenNO As String
	Private _roomNO As String
	Private _kysID As String
	Private _tantoID As String
	Private _keiyakuClass As String
	Private _hoshoGysID As String

	Private _keiyakuRenewKbn As String

	''' <summary>
	''' Starts False until the form sets it.
	''' </summary>
	Private _isKyRenew As Boolean

	'規定消費税係数（小数値）
	Private _decDefaultTaxRate As Decimal

	'フォーカス喪失時判定

End Class
