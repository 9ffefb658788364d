' Turns the text box into the cell editor for DataGridView. The grid gives it an owner and a row,
' pushes the cell's formatted value and style into it, and reads the text back as the formatted
' value. Each text change marks the value as changed and flags the grid's current cell as dirty,
' so the grid knows an edit is pending. The owning grid must be assigned before the text changes.
Imports System.Windows.Forms

Public Class DataGridViewucTextBoxEditingControl
    Inherits ucTextBox
    Implements IDataGridViewEditingControl

    ''' <summary>
    ''' Assigned by the grid through EditingControlDataGridView and used on every text change to
    ''' report the cell as dirty.
    ''' </summary>
    Private ownerGridView As DataGridView
    Private rowIndex As Integer
    ''' <summary>
    ''' Set to True on each text change and cleared by the grid through EditingControlValueChanged.
    ''' </summary>
    Private valueChanged As Boolean

    Public Sub New()
        ' タブの停止
        MyBase.TabStop = False
    End Sub

    ' IDataGridViewEditingControlのメソッド群
    ' 編集コントロールのテキストを返す
    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Text
    End Function

    ' セルのスタイルをコントロールに適用
    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
    End Sub

    ' 接続されている DataGridView
    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return ownerGridView
        End Get
        Set(ByVal value As DataGridView)
            ownerGridView = value
        End Set
    End Property

    ' 編集コントロールを使用している行
    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(ByVal value As Integer)
            rowIndex = value
        End Set
    End Property

    ' 編集コントロールの値が変更されたかどうか
    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueChanged
        End Get
        Set(ByVal value As Boolean)
            valueChanged = value
        End Set
    End Property

    ' KeyPressで処理されたキーが編集コントロールに必要なのかを決定するマスク
    Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Masking with KeyCode strips modifier bits, so Shift+Home becomes Home and is kept.
        ' Right, Left, Home and End always stay with the editor to move the caret. Any other key
        ' goes to whichever side the grid does not claim: Up, when the grid wants it (True),
        ' returns False and the grid navigates.
        Select Case keyData And Keys.KeyCode
            Case Keys.Right, Keys.End, Keys.Home
                Return True
            Case Keys.Left
                Return True
            Case Else
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Public Property EditingControlFormattedValue As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' The formatted value is always the current text, whatever the context.
            Return Me.GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
        End Get
        Set(value As Object)
            Me.Text = CStr(value)
        End Set
    End Property

    ' 編集コントロールの準備をする
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' Without select-all, the caret goes after the last character: text "abc" gives
        ' SelectionStart 3.
        If selectAll Then
            MyBase.SelectAll()
        Else
            MyBase.SelectionStart = Me.TextLength
        End If

    End Sub

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            ' The editing panel shows the control's own cursor.
            Return MyBase.Cursor
        End Get
    End Property

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' False tells the grid it need not reposition the editor when the value changes.
            Return False
        End Get
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        valueChanged = True
        ' Marking the cell dirty lets the grid treat the typed text as an uncommitted edit.
        ownerGridView.NotifyCurrentCellDirty(True)
    End Sub

End Class
