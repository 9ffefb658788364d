Imports log4net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNyukinItemList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call. When disposing is False
            ' the call comes from the finalizer, and other managed objects must not be touched
            ' then.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container also disposes each component that was added to it, so
                ' components registered with it need no separate cleanup in this method.
                components.Dispose()
            End If
        Finally
            ' This runs last and on every path, so the base class releases the window handle after
            ' the components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These grid columns are declared Friend WithEvents. Other code in the same assembly can reach
    ''' them, and any method with a Handles clause on one of them is attached when the field is
    ''' assigned and detached when the field is replaced. As DataGridViewTextBoxColumn, each one
    ''' shows its cell value as text that can be edited unless ReadOnly is set on the column or the
    ''' grid.
    ''' </summary>
    Friend WithEvents colNYUKIN_ITEM_MEI_Update As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_MEI_Update As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_PR_Update As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_Update As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSETTEI_KBN_Update As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_KEIYAKU_Update As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' From here on, the Kaiyaku, VariableCost, OtherSeikyu, Payment and DeductCost sets each
    ''' declare the same seven column kinds in the same order, and differ only in the name suffix.
    ''' The Update set above declares six of those kinds and has no bare NYUKIN_ITEM column.
    ''' </summary>
    Friend WithEvents colNYUKIN_ITEM_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_MEI_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_PR_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSETTEI_KBN_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_KEIYAKU_Kaiyaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_MEI_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_PR_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSETTEI_KBN_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_KEIYAKU_VariableCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_MEI_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_PR_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSETTEI_KBN_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_KEIYAKU_OtherSeikyu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_MEI_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_PR_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSETTEI_KBN_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_KEIYAKU_Payment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_MEI_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI_PR_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCLASS_KBN_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSETTEI_KBN_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_KEIYAKU_DeductCost As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The _S columns belong to the deposit grid and the _H columns to the guarantee-money grid.
    ''' Each set has the same six column kinds, matching the S and H name constants below.
    ''' </summary>
    Friend WithEvents colAssociateNyukinItem_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAssociateKeiyaku_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpdate_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReturn_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCancel_S As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The _H columns are declared in the same order as the _S columns, so the nth column of one
    ''' set is the same kind as the nth column of the other. A column added to one set needs its
    ''' counterpart in the other set to keep the two grids alike.
    ''' </summary>
    Friend WithEvents colAssociateNyukinItem_H As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAssociateKeiyaku_H As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_H As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpdate_H As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReturn_H As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCancel_H As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The field is typed as the base Form, so only members of Form can be used through it without
    ''' a cast. It is not WithEvents, so no Handles clause can attach to its events, and it holds
    ''' Nothing until some code assigns it.
    ''' </summary>
    Private _frm As Form

    ''' <summary>
    ''' S列（「敷金預り額」列）Name
    ''' </summary>
    Private Const _colAssociateShikikin As String = "S"
    ''' <summary>
    ''' H列（「補償金預り額」列）Name
    ''' </summary>
    Private Const _colAssociateHoshokin As String = "H"

    ''' <summary>
    ''' As a String field with no initializer, it holds Nothing rather than an empty string until it
    ''' is assigned, so code that reads it earlier must allow for Nothing.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>敷金預り額と補償金預り額に紐づくシステム入金項目</summary>
    Private _lstSysNyukinItem As String()
    ''' <summary>Control.Name/紐づけされている区分リスト</summary>
    Private _tupTargetKbn As Tuple(Of String, Integer)
    ''' <summary>紐づけ可能な区分</summary>
    Private _lstAssociateClassKbn As Integer()

End Class
