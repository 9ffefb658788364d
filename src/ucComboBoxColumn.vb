' Grid column whose cells are ucComboBoxCell. It holds the DataTable, value member and display
' member that each cell hands to its editing control when editing starts. Clone carries those
' three settings over, and the CellTemplate setter refuses any other cell type.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class ucComboBoxColumn
    Inherits DataGridViewColumn
    Public Sub New()
        ' The template cell is copied for each new row's cell in this column.
        MyBase.New(New ucComboBoxCell)
        InitializeComponent()
    End Sub

    Private pDataTable As DataTable
    Private pValueMember As String
    Private pDisplayMember As String

    Public Property DataSource() As DataTable
        Get
            Return pDataTable
        End Get
        Set(ByVal Value As DataTable)
            pDataTable = Value
        End Set
    End Property

    Public Property ValueMember() As String
        Get
            Return pValueMember
        End Get
        Set(ByVal Value As String)
            pValueMember = Value
        End Set
    End Property

    Public Property DisplayMember() As String
        Get
            Return pDisplayMember
        End Get
        Set(ByVal Value As String)
            pDisplayMember = Value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        ' The base Clone does not know the three fields, so they are copied here. The copy refers
        ' to the same DataTable object, not a duplicate.
        Dim dataGridViewColumn As ucComboBoxColumn = CType(MyBase.Clone, ucComboBoxColumn)
        dataGridViewColumn.DataSource = Me.pDataTable
        dataGridViewColumn.ValueMember = Me.pValueMember
        dataGridViewColumn.DisplayMember = Me.pDisplayMember
        Return dataGridViewColumn
    End Function

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(ByVal Value As DataGridViewCell)
            ' Any other cell type throws InvalidCastException, so the template stays a
            ' ucComboBoxCell.
            If (Not TypeOf Value Is ucComboBoxCell) Then
                Throw New InvalidCastException("ucComboBoxCellオブジェクトを指定してください。")
            End If
            MyBase.CellTemplate = Value
        End Set
    End Property

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Disposes designer components only when called with disposing set, then always lets
            ' the base release the column.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーのために必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーのために必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ucComboBox1 = New REMS.ucComboBox
        '
        'ucComboBox1
        '
        Me.ucComboBox1.BackColor = System.Drawing.Color.White
        Me.ucComboBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ucComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ucComboBox1.Location = New System.Drawing.Point(0, 0)
        Me.ucComboBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.ucComboBox1.Name = "ucComboBox1"
        Me.ucComboBox1.Size = New System.Drawing.Size(111, 22)
        Me.ucComboBox1.TabIndex = 0

    End Sub
    Friend WithEvents ucComboBox1 As REMS.ucComboBox
End Class
