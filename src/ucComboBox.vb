' Shows a selected value as label text and, on a click, opens a borderless modal form holding a
' DataGridView bound to a DataTable so a row can be picked. ValueMember makes the value column the
' table's primary key, and the Value setter relies on that key to find the row whose DisplayMember
' text it shows. Picking a row sets Value and the text, calls OnTextChanged for overriding
' controls, and closes the form. Every change of the label text raises SelectedIndexChanged. The
' list height is capped by ListHeight, and the form opens below the control, or above it when it
' would pass the bottom of the primary screen's working area.
Imports System.Windows.Forms
Public Class ucComboBox
    Private pValue As Object
    Private pDataTable As DataTable
    Private pValueMember As String
    Private pDisplayMember As String

    Private pListHeight As Integer
    Private frmList As Form
    Private dgList As DataGridView
    Private dgcText As DataGridViewTextBoxColumn
    Private dgcValue As DataGridViewTextBoxColumn

    Private baseObjType As String

    Public Sub New()

        ' The default cap is half the primary working area minus 100 pixels; for a 1040-pixel area
        ' that is 1040 / 2 - 100 = 420.
        pListHeight = Screen.PrimaryScreen.WorkingArea.Height / 2 - 100
        baseObjType = "TEXT"
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    '値。表示されている内容を取得または設定する
    Property Value() As Object 'Value
        Get
            Return Me.pValue
        End Get
        Set(ByVal value As Object)
            Me.pValue = value

            'valueに一致する行を検索する
            Dim foundRow As DataRow
            If pDataTable Is Nothing Then
                foundRow = Nothing
            Else
                ' Rows.Find searches by the primary key set in ValueMember, so the table needs
                ' that key before a value is assigned.
                foundRow = pDataTable.Rows.Find(New Object() {value})
            End If


            'コントロールの表示を設定する
            If foundRow Is Nothing Then
                ' With no table or no matching key the value is still kept, but the shown text is
                ' blank.
                lblText.Text = ""
            Else
                lblText.Text = CType(foundRow.Item(pDisplayMember), String)
            End If
        End Set
    End Property

    '表示されているテキストを取得するプロパティ
    Public Property Text() As String 'Text
        Get
            Return lblText.Text
        End Get
        Set(ByVal Value As String)
            lblText.Text = Value
        End Set
    End Property

    '一覧表の行のソース
    Property DataSource() As DataTable
        Get
            Return pDataTable
        End Get
        Set(ByVal value As DataTable)
            pDataTable = value
            ' Re-running the ValueMember setter puts the key on the new table, so DataSource and
            ' ValueMember can be assigned in either order.
            Me.ValueMember = pValueMember
        End Set
    End Property

    '値を選択するキー
    Property ValueMember() As String
        Get
            Return pValueMember
        End Get
        Set(ByVal value As String)
            pValueMember = value

            '主キーの設定
            If Not pValueMember Is Nothing AndAlso Not pDataTable Is Nothing Then
                Dim key As DataColumn()
                key = New DataColumn(0) {}
                With pDataTable
                    Dim listcol As New DataColumn
                    listcol = .Columns(pValueMember)
                    key(0) = listcol
                    ' The single-column key replaces any primary key the table already had.
                    pDataTable.PrimaryKey = key
                End With

            End If
        End Set
    End Property

    '表示するテキストのキー
    Property DisplayMember() As String
        Get
            Return pDisplayMember
        End Get
        Set(ByVal value As String)
            pDisplayMember = value
        End Set
    End Property

    Public Property ListHeight() As Integer
        Get
            Return pListHeight
        End Get
        Set(ByVal value As Integer)
            pListHeight = value
        End Set
    End Property

    Public Overrides Property Font() As Font
        Get
            Return lblText.Font
        End Get
        Set(ByVal Value As Font)
            lblText.Font = Value
            ' The control and Label1 follow the label's height, which BeginEdit also uses for the
            ' list row height.
            Height = lblText.Height
            Label1.Height = lblText.Height
        End Set
    End Property

    Public Property baseObjctType() As String
        Get
            Return baseObjType
        End Get
        Set(ByVal Value As String)
            baseObjType = Value
        End Set
    End Property

    Public Sub BeginEdit(ByVal e As System.EventArgs)

        Try


            If pDataTable Is Nothing Then
                Return
            End If

            '一覧表示するフォームの生成
            Dim flg As Boolean = False
            Dim lheight As Integer
            frmList = New Form
            frmList.FormBorderStyle = FormBorderStyle.None
            frmList.ShowInTaskbar = False


            ' Each list row is lblText.Height - 5 tall. With a 25-pixel label and 10 rows, 10 * 20
            ' = 200 fits under a cap of 420, giving a 210-pixel form. With 30 rows, 600 exceeds
            ' the cap, so the form takes the cap and flg records that the list will scroll.
            If pDataTable.Rows.Count * (lblText.Height - 5) < pListHeight Then '全件表示できる場合
                lheight = pDataTable.Rows.Count * (lblText.Height - 5) + 10
            Else
                lheight = pListHeight
                flg = True
            End If

            frmList.Width = lblText.Width + Label1.Width + 10
            frmList.Height = lheight

            '一覧表示するDataGridViewコントロールの生成
            dgList = New DataGridView
            dgcText = New DataGridViewTextBoxColumn
            dgcValue = New DataGridViewTextBoxColumn


            'DataGridViewコントロールの設定
            'ヘッダを表示しない
            dgList.ColumnHeadersVisible = False
            dgList.RowHeadersVisible = False


            '行の追加/削除不可
            dgList.AllowUserToAddRows = False
            dgList.AllowUserToDeleteRows = False
            '列の入れ換え不可
            dgList.AllowUserToOrderColumns = False

            '行の設定
            dgList.DataSource = pDataTable
            dgList.Width = frmList.Width
            '二行目以降のデフォルトのセルスタイル'
            dgList.DefaultCellStyle.Font = lblText.Font
            dgList.RowsDefaultCellStyle.Font = lblText.Font
            dgList.RowTemplate.Height = lblText.Height - 5
            dgList.Height = frmList.Height
            '1行選択モードに
            dgList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            '複数選択の禁止
            dgList.MultiSelect = False

            '行のサイズ変更不可
            dgList.RowTemplate.Resizable = DataGridViewTriState.False


            '列の設定
            dgcText.Name = "dgcText"
            dgcText.DataPropertyName = pDisplayMember
            dgcText.ReadOnly = True

            ' The text column is 15 pixels narrower when the rows overflow the form height and the
            ' list must scroll.
            If flg Then
                dgcText.Width = frmList.Width - 20
            Else
                dgcText.Width = frmList.Width - 5
            End If


            dgcText.Visible = True

            dgcValue.Name = "dgcValue"
            dgcValue.DataPropertyName = pValueMember
            ' The hidden value column carries each row's key for dgList_CellClick.
            dgcValue.Visible = False

            'DataGridViewコントロールにDataGridViewTextBoxColumnをはめ込む
            dgList.Columns.Add(dgcText)
            dgList.Columns.Add(dgcValue)

            'dgListをfrmListにはめこむ
            frmList.Controls.Add(dgList)

            RemoveHandler dgList.CellClick, AddressOf Me.dgList_CellClick
            AddHandler dgList.CellClick, AddressOf Me.dgList_CellClick

            'frmListの表示位置を設定する
            'frmListは常にボタンの右下に表示
            Dim resolution As Integer = Screen.PrimaryScreen.WorkingArea.Height
            Dim p As New Point
            p = Me.ClientRectangle.Location
            Dim p2 As Point = Me.PointToScreen(p)
            Dim top As Integer = (p2 + New Point(0, Label1.Height - 2)).Y

            frmList.StartPosition = FormStartPosition.Manual
            ' The list opens just below the control, and is placed above it if its bottom would
            ' pass the working area height. With a 1040 working area, top at 900 and a 210-pixel
            ' form, 1040 - 210 - 900 = -70, so it goes above.
            If ((resolution - frmList.Height - top) < 0) Then
                frmList.Location = p2 + New Point(0, -frmList.Height)
            Else
                frmList.Location = p2 + New Point(0, Label1.Height - 2)
            End If

            'frmListを表示する
            frmList.ShowDialog()
            frmList.Dispose()

            Label1.Select()
        Catch ex As System.OutOfMemoryException
            Return
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click, lblText.Click
        BeginEdit(e)
    End Sub


    Private Sub dgList_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Setting Value finds the row by key and sets the label; the next two lines set the same
        ' display text again from the grid cell.
        Value = dgList.Rows(e.RowIndex).Cells("dgcValue").Value

        lblText.Text = dgList.Rows(e.RowIndex).Cells("dgcText").Value

        Me.Text = dgList.Rows(e.RowIndex).Cells("dgcText").Value

        ' Calls OnTextChanged so an overriding control, such as the grid editing control, sees the
        ' selection.
        OnTextChanged(e)

        frmList.Close()
        frmList.Visible = False
        frmList.Dispose()

    End Sub




    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Bound to lblText.TextChanged, so it fires whenever the shown text changes, whether from a
    ''' pick, Value or Text.
    ''' </summary>
    Private Sub SelectIndex(ByVal sender As Object, e As EventArgs) Handles lblText.TextChanged

        RaiseEvent SelectedIndexChanged(sender, e)
    End Sub


End Class
