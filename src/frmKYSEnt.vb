' Declares part of a Windows Forms form class split across partial declarations, holding its child
' controls and the private state that the class's other members share between calls. Controls are
' declared WithEvents, so event handlers elsewhere in the class can attach to them through Handles
' clauses. The other fields keep identifiers, a pre-update timestamp string and references of
' other form types. The designer attribute marks the class as maintained by the Windows Forms
' designer.
Imports log4net
Imports REMS.T01_KYS
Imports REMS.T03_KEIYAKU
Imports REMS.T05_HOSHO
Imports REMS.T08_Shougou
Imports System.Security.Cryptography
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmKYSEnt
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a Handles clause bind to these controls, and reassigning one of these fields
    ''' moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents txtBANK_CD_R As TextBox
    Friend WithEvents Label103 As Label
    Friend WithEvents lblFURIKAE_INFO_MEI As Label
    Friend WithEvents btnTransferSerach As Button
    Friend WithEvents txtFURIKAE_INFO_ID As TextBox
    Friend WithEvents Label82 As Label
    Friend WithEvents Label83 As Label
    Friend WithEvents dgvKYSHoshoList As DataGridView
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnDel_Hosho As Button
    Friend WithEvents btnUpd_Hosho As Button
    Friend WithEvents btnIns_Hosho As Button
    Friend WithEvents btnExc As Button
    Friend WithEvents Label113 As Label
    Friend WithEvents btnCopyToRefund As Button
    Friend WithEvents Label37 As Label
    Friend WithEvents txtKOUZA_BIKO_R As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents txtKOUZA_BIKO_F As TextBox
    Friend WithEvents Label97 As Label
    Friend WithEvents txtKOUZA_MEIGI_KANA_F As TextBox
    Friend WithEvents Label96 As Label
    Friend WithEvents txtKOUZA_MEIGI_F As TextBox
    Friend WithEvents Label108 As Label
    Friend WithEvents txtKOUZA_MEIGI_KANA_R As TextBox
    Friend WithEvents Label107 As Label
    Friend WithEvents txtKOUZA_MEIGI_R As TextBox
    Friend WithEvents txtBIRTH_DATE As NullableDateTimePicker2
    Friend WithEvents txtKINMU_ENTRY_DATE As NullableDateTimePicker2
    Friend WithEvents txtKINMU_JOIN_YM As NullableDateTimePicker2
    Friend WithEvents colRELATION As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colTEL1 As DataGridViewTextBoxColumn
    Friend WithEvents colMobile1 As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_SEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents dgvKYSShougouList As CustomDataGridView
    Friend WithEvents txtKOUZA_NO_F As TextBox
    Friend WithEvents btnZyusho As Button
    Friend WithEvents txtSHOUGOU_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents lblAge As Label

    ''' <summary>
    ''' ReadOnly means it can be set only in its declaration or in a constructor of this class, and
    ''' it stays 0 if neither assigns it.
    ''' </summary>
    Private ReadOnly intMode As Integer

    ''' <summary>
    ''' フォームデフォルトテキスト
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' 契約者一覧
    ''' </summary>
    Private _frmKYSList As frmKYSList

    ''' <summary>
    ''' 契約入力画面
    ''' </summary>
    Private _frmKeiyakuEnt As frmKeiyakuEnt

    ''' <summary>
    '''保証人入力画面
    ''' </summary>
    Private _frmKYSHoshoEntRef As frmKYSHoshoEnt

    ''' <summary>
    ''' 契約者ID
    ''' </summary>
    Private _KYS_ID As Integer

    ''' <summary>
    ''' 物件ID
    ''' </summary>
    Private _BUKKEN_ID As String


    ''' <summary>
    ''' データ更新前の更新日時
    ''' </summary>
    Private _beforeUpdateTime As String

    ''' <summary>
    ''' 保証人SEQ
    ''' </summary>
    Private _HOSHO_SEQ_NO As Integer

    ' 電話番号
    Private _telNo As String

    ''' <summary>
    ''' Typed as the control a DataGridView hosts while a text cell is in edit mode, and it is
    ''' Nothing until something assigns it.
    ''' </summary>
    Private TextEditCtrl As System.Windows.Forms.DataGridViewTextBoxEditingControl

#Region "DataGridViewのセルにキーが押されたとき　保守性のため実装　ここから"

    ''' <summary>
    ''' Both start at 0, the Integer default, which is also a valid first column and row, so a zero
    ''' cannot tell an unset position from the first cell.
    ''' </summary>
    Private colNo As Integer  '列index
    Private rowNo As Integer  '行index

#End Region

    ''' <summary>
    ''' Separate from _intRow declared below, so the two fields hold independent values.
    ''' </summary>
    Private intRow As Integer
    Private _frm As System.Windows.Forms.Form

    ''' <param name="_intKbn">追加、変更、削除、照会</param>
    Private _intKbn As Integer

    ''' <param name="_intRow">選択row</param>
    Private _intRow As Integer
    ''' <summary>
    ''' Starts as False until assigned.
    ''' </summary>
    Private _blnAdd As Boolean

    ''' <summary>
    ''' Starts at 0, which is also the index of a grid's first row.
    ''' </summary>
    Private _intRowHosho As Integer

End Class
