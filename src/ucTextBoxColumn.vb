' A grid column whose template cell is ucTextBoxCell. It holds a TextValue string that each cell
' passes to its editor when editing starts.
Imports System.Windows.Forms

Public Class ucTextBoxColumn
    Inherits System.Windows.Forms.DataGridViewColumn

    ''' <summary>
    ''' Starts as an empty string, not Nothing.
    ''' </summary>
    Private pTextValue As String = ""

    Public Sub New()
        ' 既定値を保持するセルのCellTemplateに対応するオブジェクトを作成
        '     基本クラスコンストラクタの中でユーザー定義セル(DataGridViewCell)を作成
        MyBase.New(New ucTextBoxCell())

        ' このコンストラクタは、クラスの設計時によって必要となります。
        InitializeComponent()
    End Sub

    Public Property TextValue() As String
        Get
            Return pTextValue
        End Get
        Set(ByVal Value As String)
            pTextValue = Value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        ' 独自プロパティをコピーする
        Dim dgvtxc As ucTextBoxColumn = CType(MyBase.Clone, ucTextBoxColumn)
        dgvtxc.TextValue = pTextValue
        Return dgvtxc
    End Function

    '列のCell雛型にユーザ定義セルタイプを使用する
    Public Overrides Property CellTemplate() As System.Windows.Forms.DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As System.Windows.Forms.DataGridViewCell)
            ' Any other cell type is rejected, and so is Nothing, because TypeOf Nothing Is
            ' ucTextBoxCell is False.
            If Not TypeOf (value) Is ucTextBoxCell Then
                Throw New InvalidCastException("ucTextBoxCellオブジェクトを指定してください。")
            End If
            MyBase.CellTemplate = value
        End Set

    End Property

End Class
