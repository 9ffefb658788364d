''' <summary>
''' The combo cell of a grid column bound to a list with a value member (SetComboBox.SetCmb*). It does
''' what Windows' DataGridViewComboBoxCell does and Mono's lacks: the cell shows the name of the item
''' whose value it holds, the editing combo opens on that item, and a pick commits the item's value,
''' not its shown text. A pick in the grid's new row reads back at once, as in a row it makes.
''' </summary>
Public Class ValueComboBoxCell
    Inherits DataGridViewComboBoxCell

    Private Shared ReadOnly HeldValue As Reflection.FieldInfo = GetType(DataGridViewCell).GetField("valuex", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ''' <summary>
    ''' Gives a bound grid column this cell: its template, and the cells of the rows it has, values kept.
    ''' Anything else (a ComboBox) is left as it is.
    ''' </summary>
    Public Shared Sub Bind(ByVal objCmb As Object)
        Dim col As DataGridViewComboBoxColumn = TryCast(objCmb, DataGridViewComboBoxColumn)
        If col Is Nothing Then Return

        Dim old As DataGridViewComboBoxCell = CType(col.CellTemplate, DataGridViewComboBoxCell)
        Dim template As New ValueComboBoxCell With {.DataSource = old.DataSource, .ValueMember = old.ValueMember,
            .DisplayMember = old.DisplayMember, .DropDownWidth = old.DropDownWidth, .FlatStyle = old.FlatStyle}
        col.CellTemplate = template
        If col.DataGridView Is Nothing Then Return

        For Each row As DataGridViewRow In col.DataGridView.Rows
            Dim value As Object = row.Cells(col.Index).Value
            Dim cell As DataGridViewCell = CType(template.Clone(), DataGridViewCell)
            ' Mono's Cells(i) = cell inserts; the cell is replaced by a removal and an insertion.
            row.Cells.RemoveAt(col.Index)
            row.Cells.Insert(col.Index, cell)
            If value IsNot Nothing Then cell.Value = value
        Next
    End Sub

    ''' <summary>The list row whose member equals value: numbers by amount, others by text.</summary>
    Private Function FindItem(ByVal member As String, ByVal value As Object) As DataRow
        Dim table As DataTable = TryCast(DataSource, DataTable)
        If table Is Nothing OrElse value Is Nothing OrElse IsDBNull(value) Then Return Nothing

        For Each item As DataRow In table.Rows
            If IsNumeric(item(member)) AndAlso IsNumeric(value) Then
                If CDec(item(member)) = CDec(value) Then Return item
            ElseIf Convert.ToString(item(member)) = Convert.ToString(value) Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                                                   ByVal valueTypeConverter As ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As ComponentModel.TypeConverter,
                                                   ByVal context As DataGridViewDataErrorContexts) As Object
        Dim item As DataRow = FindItem(ValueMember, value)
        If item IsNot Nothing Then Return Convert.ToString(item(DisplayMember))
        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    ''' <summary>
    ''' The picked item's value. A text that names no item (no pick, in a list without a blank) keeps the
    ''' value, as Windows commits only a changed cell.
    ''' </summary>
    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle,
                                                  ByVal formattedValueTypeConverter As ComponentModel.TypeConverter, ByVal valueTypeConverter As ComponentModel.TypeConverter) As Object
        Dim item As DataRow = FindItem(DisplayMember, formattedValue)
        If item IsNot Nothing Then Return item(ValueMember)
        Return Value
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        Dim cmb As ComboBox = CType(DataGridView.EditingControl, ComboBox)
        ' Mono binds the editing combo through the form's BindingContext; a form that has made none yet
        ' makes it then and rebinds the grid, which ends this edit. The combo is given its own.
        cmb.BindingContext = New BindingContext()
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        cmb.SelectedIndex = cmb.FindStringExact(Convert.ToString(initialFormattedValue))
    End Sub

    ' Mono reads a cell of the new row as empty until the edit ends (Windows has made the row by then):
    ' the new row's cell gives the value it holds.
    Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
        If HeldValue IsNot Nothing AndAlso DataGridView IsNot Nothing AndAlso rowIndex >= 0 AndAlso rowIndex = DataGridView.NewRowIndex Then Return HeldValue.GetValue(Me)
        Return MyBase.GetValue(rowIndex)
    End Function

End Class
