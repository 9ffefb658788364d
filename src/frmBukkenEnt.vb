Imports Newtonsoft.Json.Linq
Imports log4net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmBukkenEnt
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls are Friend WithEvents so that methods with Handles clauses bind to them. Replacing
    ''' a control object through its field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents tabMain As TabControl
    ''' <summary>
    ''' The tab pages are held in their own fields, separate from tabMain and tabKeiyakuSub, so code
    ''' can select or change a page through its field instead of finding it by index or name.
    ''' </summary>
    Friend WithEvents tabBase As TabPage
    Friend WithEvents tabKeiyaku As TabPage
    Friend WithEvents tabSokin As TabPage
    Friend WithEvents LabelBukkenNO As Label
    ''' <summary>
    ''' Each of these Friend fields is Nothing until its control has been created and assigned, so
    ''' form code must not touch them before that point.
    ''' </summary>
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents LabelBukkenMei As Label
    Friend WithEvents txtBUKKEN_MEI As TextBox
    Friend WithEvents LabelBukkenMeiKana As Label
    Friend WithEvents txtBUKKEN_MEI_KANA As TextBox
    Friend WithEvents LabelPostCD As Label
    ''' <summary>
    ''' Whether this MaskedTextBox's Text includes the mask literals depends on its TextMaskFormat,
    ''' so code reading the postal code has to match that setting.
    ''' </summary>
    Friend WithEvents txtPOST_CD As MaskedTextBox
    Friend WithEvents btnPostal As Button
    Friend WithEvents LabelAddr3 As Label
    Friend WithEvents LabelAddr2 As Label
    Friend WithEvents LabelAddr1 As Label
    Friend WithEvents txtADDR1 As TextBox
    Friend WithEvents txtADDR3 As TextBox
    Friend WithEvents txtADDR2 As TextBox
    Friend WithEvents pnlBukkenInfo As Panel
    ''' <summary>
    ''' A TextBox's Text is always a String, so reading this ID as a number needs a conversion, and
    ''' that conversion throws on empty or non-numeric text.
    ''' </summary>
    Friend WithEvents txtBukken_id As TextBox
    Friend WithEvents lblBukkenInfo_Bukken_mei As Label
    Friend WithEvents txtBukkenInfo_Bukken_no As TextBox
    Friend WithEvents LabelBukkenInfo_BukkenNo As Label
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents lblTANTO_MEI As Label
    Friend WithEvents btnUserSearch As Button
    Friend WithEvents LabelTantoID As Label
    Friend WithEvents txtTANTO_ID As TextBox
    ''' <summary>
    ''' A ComboBox's SelectedValue is Nothing while no item is selected, so reading a class code
    ''' from it has to handle that case.
    ''' </summary>
    Friend WithEvents cmbBkClassCD As ComboBox
    Friend WithEvents LabelBk_Class_CD As Label
    Friend WithEvents cmbOwnClassCD As ComboBox
    Friend WithEvents LabelOwn_Class_CD As Label
    Friend WithEvents txtBIKO As TextBox
    Friend WithEvents LabelBiko As Label
    Friend WithEvents pnlParking As Panel
    Friend WithEvents pnlRoom As Panel
    Friend WithEvents LabelParking As Label
    Friend WithEvents LabelRoom As Label
    Friend WithEvents pnlButtonRoom As Panel
    Friend WithEvents btnDelRoom As Button
    Friend WithEvents btnUpdRoom As Button
    Friend WithEvents btnInsRoom As Button
    Friend WithEvents pnlButtonParking As Panel
    Friend WithEvents btnDelParking As Button
    Friend WithEvents btnUpdParking As Button
    Friend WithEvents btnInsParking As Button
    Friend WithEvents LabelParkingCnt As Label
    Friend WithEvents LabelRoomCnt As Label
    Friend WithEvents dgvRoomList As DataGridView
    Friend WithEvents dgvParkingList As DataGridView
    Friend WithEvents tabKeiyakuSub As TabControl
    Friend WithEvents tabRentDepositKouza As TabPage
    Friend WithEvents tabBukkenOwn As TabPage
    Friend WithEvents pnlKeiyakuCtlDefault As Panel
    ''' <summary>
    ''' Declaring the grid columns as fields lets code refer to a column by its field rather than by
    ''' a name or index string, so a column can be reordered without breaking that code.
    ''' </summary>
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colOWN_START_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colOWN_END_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_SEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_OWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colOWN_KIKAN As DataGridViewTextBoxColumn
    Friend WithEvents colKANRI_KEITAI_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colGYOMU_KIKAN As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colKANRI_FEE As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_CLASS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colFLOOR_PLAN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_SIZE As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_STATUS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As DataGridViewTextBoxColumn
    Friend WithEvents lblRow As Label
    Friend WithEvents lblSokinLockText As Label
    Friend WithEvents pnlSokinLock As Panel
    Friend WithEvents tabOshirase As TabPage
    Friend WithEvents grpMokuhyo As GroupBox
    Friend WithEvents lblMessage As Label
    Friend WithEvents txtYACHIN_MIKAISHU_H As TextBox
    Friend WithEvents txtEMPTY_KIKAN_H As TextBox
    Friend WithEvents txtCANCEL_RATE_H As TextBox
    Friend WithEvents Label57 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents txtEMPTY_COUNT_H As TextBox
    Friend WithEvents txtEMPTY_COUNT_L As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents txtYACHIN_MIKAISHU_L As TextBox
    ''' <summary>
    ''' A CheckBox raises CheckedChanged both when the user clicks it and when code sets Checked, so
    ''' any handler bound to these boxes also runs while code fills the form.
    ''' </summary>
    Friend WithEvents chkCANCEL_RATE As CheckBox
    Friend WithEvents txtEMPTY_KIKAN_L As TextBox
    Friend WithEvents chkEMPTY_KIKAN As CheckBox
    Friend WithEvents chkEMPTY_COUNT As CheckBox
    Friend WithEvents txtCANCEL_RATE_L As TextBox
    Friend WithEvents chkYACHIN_MIKAISHU As CheckBox

    ''' <summary>
    ''' ReadOnly means intMode can only be set in a constructor or its declaration, so the mode
    ''' stays fixed for the life of this form. Showing the building in another mode needs a new form
    ''' instance.
    ''' </summary>
    Private ReadOnly intMode As Integer                               '0:新規 1:修正 2:閲覧
    ''' <summary>
    ''' As an Integer this starts at 0 until it is assigned, so 0 is the only sign that no building
    ''' ID has been set yet.
    ''' </summary>
    Private _bukkenID As Integer            'BukkenMst_ID
    Private _roomID As Integer
    ''' <summary>
    ''' A String field starts as Nothing, not an empty string, so code that reads it before it is
    ''' assigned must allow for Nothing.
    ''' </summary>
    Private _key As String                                  'a090_kanri_idを格納するキー
    ''' <summary>
    ''' Like _bukkenID, these IDs read as 0 until they are assigned.
    ''' </summary>
    Private _ownKashinushiID As Integer
    Private _ownOwnerID As Integer
    ''' <summary>
    ''' The field keeps a reference to that list form object, and it is Nothing until one is
    ''' assigned.
    ''' </summary>
    Private _frmBL As frmBukkenList             'フォーム(物件一覧)を格納する変数

    ''' <summary>
    ''' Saving the base caption here lets the form's Text be changed and later put back to this
    ''' value.
    ''' </summary>
    Private _strDefaultFormText As String 'フォームの基本テキスト
    ''' <summary>
    ''' The last update time is stored as text rather than as a DateTime, so it keeps whatever
    ''' format it was read in, and any comparison made with it is a comparison of strings.
    ''' </summary>
    Private _beforeUpdateTime As String '排他制御用 最終更新時間

End Class
