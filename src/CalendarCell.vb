' Provides a DataGridView column whose cells edit dates through a date-picker editing control.
' CalendarColumn installs CalendarCell as its template and refuses any other cell type.
' CalendarCell names CalendarEditingControl as its editor and DateTime as its value type, and
' seeds the picker from the cell value when editing starts. CalendarEditingControl implements the
' grid's editing-control contract: it reports its value as a short date string and flags the cell
' dirty on every change so the grid commits the edit.
Imports System.ComponentModel


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Public Class CalendarColumn
    Inherits DataGridViewColumn

    Private components As IContainer

    Friend WithEvents UcDateText1 As UCDateText

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.UcDateText1 = New REMS.UCDateText
        '
        'UcDateText1
        '
        Me.UcDateText1.BackColor = System.Drawing.Color.White
        Me.UcDateText1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.UcDateText1.Cursor = System.Windows.Forms.Cursors.Default
        Me.UcDateText1.Location = New System.Drawing.Point(0, 0)
        Me.UcDateText1.Margin = New System.Windows.Forms.Padding(0)
        Me.UcDateText1.Name = "UcDateText1"
        Me.UcDateText1.Size = New System.Drawing.Size(111, 22)
        Me.UcDateText1.TabIndex = 0

    End Sub

    ''' <summary>
    ''' Passing a new CalendarCell to the base makes the template a CalendarCell from the start;
    ''' InitializeComponent then creates UcDateText1.
    ''' </summary>
    Public Sub New()
        MyBase.New(New CalendarCell)
        InitializeComponent()

    End Sub

    Public Overrides Property CellTemplate() As DataGridViewCell
        Get
            Return MyBase.CellTemplate
        End Get
        Set(value As DataGridViewCell)
            ' Nothing is accepted, as is any subclass of CalendarCell, since IsAssignableFrom
            ' checks the type hierarchy.
            If value IsNot Nothing AndAlso Not GetType(CalendarCell).IsAssignableFrom(value.GetType()) Then
                Throw New InvalidCastException("Must be a CalendarCell")
            End If
            MyBase.CellTemplate = value
        End Set
    End Property

End Class
Public Class CalendarCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        ' "d" is the short date pattern, so cell text matches the picker's Short format.
        Me.Style.Format = "d"

    End Sub

    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim ctl As CalendarEditingControl = TryCast(DataGridView.EditingControl, CalendarEditingControl)
        If ctl Is Nothing Then Return ' Mono: the base call replaces the editing control with its own text box
        Try
            ' Nothing, DBNull and the String.Empty instance all count as no date: the picker gets
            ' today's date but shows blank text.
            If Value IsNot Nothing AndAlso Value IsNot System.DBNull.Value AndAlso Not Value Is String.Empty Then
                ctl.Value = CDate(Value)
                ctl.Text = CDate(Value)
            Else
                ctl.Value = DateTime.Now.Date
                ctl.Text = ""
            End If
        Catch ae As ArgumentOutOfRangeException
            ctl.Value = DateTime.Now.Date
            ctl.Text = DateTime.Now.Date
        End Try
    End Sub

    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            Return GetType(CalendarEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As System.Type
        Get
            Return GetType(DateTime)
        End Get
    End Property

    ''' <summary>
    ''' New rows start as "", which InitializeEditingControl treats as no date.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return ""
        End Get
    End Property
End Class

Friend Class CalendarEditingControl
    Inherits NullableDateTimePicker2
    Implements IDataGridViewEditingControl

    ''' <summary>
    ''' Filled in by the grid through the interface properties below; valueIsChanged is also set by
    ''' OnValueChanged.
    ''' </summary>
    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        Format = DateTimePickerFormat.Short
    End Sub


    Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Value.Value.ToShortDateString()
        End Get
        Set(value As Object)
            ' Values that are not strings are ignored; an unparseable string makes DateTime.Parse
            ' throw a FormatException.
            If TypeOf value Is String Then
                Me.Value = DateTime.Parse(CStr(value))
                Me.Text = DateTime.Parse(CStr(value))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns "" when no date is held, including when Value.Value raises NullReferenceException.
    ''' </summary>
    Public Function GetEditingControlFormattedValue(context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Try
            If Not IsNothing(Value) Then
                Return Value.Value.ToShortDateString
            Else
                Return ""
            End If

        Catch ex As NullReferenceException
            Return ""
        End Try

    End Function
    Public Sub ApplyCellStyleToEditingControl(dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' The cell's back colour is applied to the drop-down calendar's month area, not to the
        ' text box.
        Font = dataGridViewCellStyle.Font
        CalendarForeColor = dataGridViewCellStyle.ForeColor
        CalendarMonthBackground = dataGridViewCellStyle.BackColor

    End Sub

    Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(value As Integer)
            rowIndexNum = value
        End Set
    End Property
    Public Function EditingControlWantsInputKey(key As Keys, dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Arrow, Home, End and page keys stay with the picker so they move within the date fields;
        ' the grid may handle any other key.
        Select Case (key And Keys.KeyCode)
            Case Keys.Right, Keys.Left, Keys.Down, Keys.Up, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select

    End Function

    Public Sub PrepareEditingControlForEdit(selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit


    End Sub

    ''' <summary>
    ''' The picker keeps its size when the value changes, so the grid need not move it.
    ''' </summary>
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As _
        System.Windows.Forms.Cursor Implements _
        IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' The flag is set before the grid is notified, so the grid sees the edit as changed when it
    ''' commits. NotifyCurrentCellDirty needs EditingControlDataGridView to be assigned first.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
        valueIsChanged = True
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)

    End Sub

End Class
