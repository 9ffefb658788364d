' Adapts ucComboBox to act as a DataGridView editing control. The grid creates it for
' ucComboBoxCell and gives it the cell style, the row and the owning grid. The grid reads the
' stored Value back as the formatted value. A pick from the drop-down list reaches OnTextChanged
' here, which flags the edit and marks the grid's current cell dirty so the grid commits it.
Imports System.Windows.Forms

Public Class DataGridViewUcComboBoxEditingControl
    Inherits ucComboBox
    Implements IDataGridViewEditingControl
    Public Sub New()
        MyBase.New()
        Me.TabStop = False
    End Sub

    ''' <summary>
    ''' Returns the stored key object, not the displayed text, whatever the context.
    ''' ucComboBoxCell.ParseFormattedValue passes it through unchanged, so the key is what lands in
    ''' the cell.
    ''' </summary>
    Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return MyBase.Value
    End Function
    'IDataGridViewEditingControlインターフェイスの設定
    'プロパティ

    '値。表示されている内容を取得または設定する
    Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting)
        End Get
        Set(ByVal value As Object)
            ' Going through Value looks the key up in the DataSource and refreshes the shown text,
            ' or clears the text when there is no table or no match.
            MyBase.Value = DirectCast(value, Object)
        End Set
    End Property

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' The Font setter of ucComboBox also resizes the control to the label's new height.
        MyBase.Font = dataGridViewCellStyle.Font
        MyBase.ForeColor = dataGridViewCellStyle.ForeColor
    End Sub

    'このコントロールが入っているDataGridView
    Private pDataGridView As DataGridView
    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return pDataGridView
        End Get
        Set(ByVal value As DataGridView)
            pDataGridView = value
        End Set
    End Property

    'このコントロールが入っている行のインデックス
    Private rowIndex As Integer
    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndex
        End Get
        Set(ByVal value As Integer)
            rowIndex = value
        End Set
    End Property

    '値が変更されたことを通知するためのプロパティ
    Private valueChanged As Boolean
    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueChanged
        End Get
        Set(ByVal value As Boolean)
            valueChanged = value
        End Set
    End Property

    'メソッド

    'DataGridViewが入力キーがこのコントロールに必要なキーかどうかを知らせる時に呼び出される
    Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Modifier bits are stripped, so Shift+Home, for example, is judged as Home. End, Home,
        ' Left and Right always stay with this control; any other key goes to it only when the
        ' grid does not claim it.
        Dim k As Keys = (keyData And (Not Keys.Modifiers))

        If ((k = Keys.End) OrElse _
            (k = Keys.Home) OrElse _
            ((k = Keys.Left) OrElse (k = Keys.Right))) Then

            Return True
        Else
            Return Not dataGridViewWantsInputKey
        End If
    End Function

    Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return Me.Cursor
        End Get
    End Property

    '編集のための準備をする
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' When the grid does not ask for select-all, the modal list opens at once, and this call
        ' returns only after the list is closed.
        If (Not selectAll) Then
            BeginEdit(Nothing)
        End If
    End Sub

    'コントロールの値が変更されたときにDataGridViewを再配置する
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    'イベント処理


    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)

        valueChanged = True
        ' Marking the current cell dirty lets the grid treat the edit as pending and commit it;
        ' pDataGridView is whatever the grid assigned through EditingControlDataGridView.
        pDataGridView.NotifyCurrentCellDirty(True)
    End Sub

End Class
