' Cell for ucComboBoxColumn that edits through DataGridViewUcComboBoxEditingControl. When editing
' starts, it gives the grid's editing control the starting text and the column's table, display
' member and value member. It stores the editing control's Value unchanged as the cell value.
Imports System.ComponentModel

Public Class ucComboBoxCell
    Inherits DataGridViewComboBoxCell


    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
        ' No conversion is done: the object from the editing control, its Value key, becomes the
        ' cell value.
        Return formattedValue
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim ctrl As ucComboBox = TryCast(DataGridView.EditingControl, ucComboBox)
        If ctrl IsNot Nothing Then
            ' A starting value that is not a string leaves the label text as Nothing.
            Dim str As String = TryCast(initialFormattedValue, String)
            If str IsNot Nothing Then
                ctrl.Text = str
            Else
                ctrl.Text = Nothing
            End If

            Dim col As ucComboBoxColumn = TryCast(OwningColumn, ucComboBoxColumn)
            If col IsNot Nothing Then
                ' ValueMember is set after DataSource, so the key column ends up on this column's
                ' table.
                ctrl.DataSource = col.DataSource
                ctrl.DisplayMember = col.DisplayMember
                ctrl.ValueMember = col.ValueMember

                ' The base combo-box cell gets the same source and members.
                MyBase.DataSource = col.DataSource
                MyBase.DisplayMember = col.DisplayMember
                MyBase.ValueMember = col.ValueMember
            End If


        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(DataGridViewUcComboBoxEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(Object)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return MyBase.DefaultNewRowValue
        End Get
    End Property

    Public Sub New()

    End Sub

   
End Class
