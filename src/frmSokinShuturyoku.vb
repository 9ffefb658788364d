' Defines part of a Windows Forms form: its disposal logic, the grid column fields, the state
' fields and the constructor. Field initializers run before the constructor body, so the
' account-info object, the flags and the index sentinels already hold their start values when
' InitializeComponent builds the controls. The fields are shared state that the form's members
' read and change across events.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports REMS.Const.clsConst
Imports REMS.Const.clsConstSokin

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from a
            ' finalizer, and only when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls here, so this call must
            ' stay last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these columns with Handles clauses. Replacing a
    ''' field's column object moves those bindings to the new one.
    ''' </summary>
    Friend WithEvents colOWNER_ID_OWNER As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_TAISHO_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID_KOUZA As DataGridViewTextBoxColumn
    Friend WithEvents colSOKINSAKI_KOUZA_SEQ As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI_KOUZA As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_GAKU_KOUZA As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_FEE_KOUZA As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_GAKU_KOUZA As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colFEE As DataGridViewTextBoxColumn
    Friend WithEvents colCHANGE As DataGridViewCheckBoxColumn
    Friend WithEvents colSOKIN_END_FLG As DataGridViewTextBoxColumn
    Friend WithEvents colCHECK As DataGridViewCheckBoxColumn
    Friend WithEvents colSOKIN_STATSU As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJO_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_SOKIN As DataGridViewTextBoxColumn
    Friend WithEvents colOWN_CLASS_CD As DataGridViewTextBoxColumn
    Friend WithEvents colKANRI_KEITAI As DataGridViewTextBoxColumn
    Friend WithEvents colKASHINUSHI_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_YOTEI_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID_KY As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID_KY As DataGridViewTextBoxColumn
    Friend WithEvents colKY_SEQ_KY As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID_Keiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID_Keiyaku As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID_KY As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID_KY As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_MEISAI_ID_DETAIL As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_KOUJO_PAY As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_GAKU_DETAIL As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_END As DataGridViewCheckBoxColumn
    Friend WithEvents colSAKUSEI_MOTO_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colSAKUSEI_MOTO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSAKUSEI_MOTO_SEQ As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID_DETAIL As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_GAKU As DataGridViewTextBoxColumn

#Region "変数宣言"

    Private _strDefaultFormText As String

    ''' <summary>
    ''' Created when the field is initialized, so it is never Nothing after construction and one
    ''' instance lasts for the form's lifetime.
    ''' </summary>
    Private _sFurikomiMotoKouzaInfo As FurikomiMotoKouzaInfo = New FurikomiMotoKouzaInfo

    ''' <summary>エラーチェックを行うかのフラグ</summary>
    ''' <remarks>タイミングによっては正しくエラーをチェックできないので、フラグを用いて制御します。</remarks>
    Private _flgUpd As Boolean = True
    'ローダブルダイアログで所有者検索BTONが押されているか
    Private _ShowOwnerKensaku As Boolean = False

    ''' <summary>
    ''' Starts at 0, the Integer default.
    ''' </summary>
    Private _counter As Integer

    ''' <summary>送金元口座区分(仕払先)</summary>
    ''' <remarks>会計口座と固定値の区分は2（仕払先）</remarks>
    Private Const _FURIKOMISAKI_KBN As Short = 2

    ''' <summary>今月精算書印刷ダイアログ</summary>
    Private _frmSeikyuSokin As frmSeikyuSokin

    ''' <summary>
    ''' Stays Nothing until a form is assigned, so any code that uses it must check for Nothing
    ''' first.
    ''' </summary>
    Private _frmYanushiKozyoEnt As frmYanushiKozyoEnt

    ''' <summary>
    ''' Starts as Nothing, like the dialog reference above.
    ''' </summary>
    Private _frmJishashiharaiEnt As frmJishashiharaiEnt

    'オーナーIDの開始値、終了値，契約、送金詳細格納変数(ｵｰﾅｰID,契約ID,seq,セル,管理会社)
    Private arrOwner(1) As String
    ''' <summary>
    ''' Starts as Nothing, while the integer state fields below start at -1, a value that can't be a
    ''' valid row or column index.
    ''' </summary>
    Private strKeiyaku As String
    Private intKeiyaku As Integer = -1
    ''' <summary>
    ''' Starts as "a" rather than Nothing or an empty string.
    ''' </summary>
    Private strDetail As String = "a"
    Private intKouza As Integer = -1

    '処理日を変えたとき最初の１回目だけセルの最初の入力を外す
    Private flgFirst As Boolean = False

    '検索ボタン押下判定
    Private blnSearch As Boolean = False

    '共有情報のオーナーID_FROM,TOに依存関係のあるコントロールかどうか
    Private blnDgvOwnerSokin As Boolean = False

    ''' <summary>
    ''' Stays Nothing until an editing control is stored here, so code must check it before
    ''' attaching to or reading from it.
    ''' </summary>
    Private TextEditCtrl_dgvKouzaSokin As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Both default to 0, which is also the index of the first row and column. A stored position
    ''' can't be told apart from "not set yet".
    ''' </summary>
    Private colNo As Integer
    Private rowNo As Integer

#End Region

    ''' <summary>
    ''' The constructor body calls InitializeComponent, after the field initializers above have
    ''' already run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
