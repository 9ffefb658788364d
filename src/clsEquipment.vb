' Holds one equipment record and moves it to and from the EquipItems table through ConnectionFL,
' exposing its columns as properties for IEquipItem. Initialize first sets up the shared keypad
' form's title, prompt and accepted error conditions for the chosen mode, then raises ItemChanged.
' The read and write methods build SQL text keyed on the SerialID column, fill or use the string
' properties, and raise FormModified(True) when they succeed. Each data method catches its own
' exceptions, shows a message and returns False instead of throwing.
Imports System.Data.SqlClient

Public Class clsEquipment
    Implements IEquipItem

    ''' <summary>
    ''' Filled from the table's Id column by a read, while the rows themselves are looked up and
    ''' written by SerialID.
    ''' </summary>
    Public Property EquipItemId As Integer Implements IEquipItem.EquipItemId

    Private _idx As Integer
    Private _sApplication As String

#Region "Form Control"

    Public Enum EquipFormMode
        MODE_ADD
        MODE_VIEW
        MODE_EDIT
    End Enum

    Public Event FormModified(ByVal bMod As Boolean)
    Public Event ItemChanged(ByVal id As Integer)

    ''' <summary>
    ''' ItemChanged fires only after the keypad is set, carrying whatever EquipItemId holds (0 on a
    ''' fresh instance).
    ''' </summary>
    Public Sub Initialize(ByVal mode As EquipFormMode)
        SetEquipFormMode(mode)
        RaiseEvent ItemChanged(EquipItemId)
    End Sub

    Private Sub SetEquipFormMode(ByVal mode As EquipFormMode)
        Try
            ' Only add and edit touch the keypad, so MODE_VIEW leaves its labels and text as they
            ' were.
            Select Case (mode)
                Case EquipFormMode.MODE_ADD
                    Keypad_ChgPwd.lblTitle.Text = "ADD EQUIPMENT"
                    Keypad_ChgPwd.lblField.Text = "SERIAL #?"
                    Keypad_ChgPwd.txtData.Text = ""
                    ' The conditions are combined with Or: add accepts three of them, while edit
                    ' accepts only DB_IO_ERR and BAD_SERIAL_NO.
                    Keypad_ChgPwd.ErrorCondition = CentralFL.TestCondition.BAD_SERIAL_NO Or CentralFL.TestCondition.XML_ACCESS_ERROR Or CentralFL.TestCondition.DB_IO_ERR
                Case EquipFormMode.MODE_EDIT
                    Keypad_ChgPwd.lblTitle.Text = "EDIT EQUIPMENT"
                    Keypad_ChgPwd.lblField.Text = "SERIAL #?"
                    Keypad_ChgPwd.txtData.Text = ""
                    Keypad_ChgPwd.ErrorCondition = CentralFL.TestCondition.DB_IO_ERR Or CentralFL.TestCondition.BAD_SERIAL_NO
            End Select

        Catch ex As Exception
            ' Errors are not rethrown, so Initialize still goes on to raise ItemChanged.
            CentralFL.ErrorTrapHandler("SetEquipFormMode", ex)
        End Try
    End Sub

#End Region


#Region "Read/Write/Delete"

    Public Function readEquipItemById(ByVal ItemId As Integer) As Boolean Implements IEquipItem.readEquipItemById
        Try
            Dim dr As SqlDataReader
            ' The integer is compared as text against SerialID, not against Id.
            Dim QueryString = "Select Id, Name, Model, Voltcode, 
            Aggregate, SerialID 
            From EquipItems where SerialID = '" + CStr(ItemId) + "'"

            dr = ConnectionFL.SelectTable(QueryString)

            ' If several rows match, the last row's values are the ones left in the properties. If
            ' no row matches, the properties keep their earlier values and the method still
            ' returns True.
            While dr.Read()
                Me.EquipItemId = Convert.ToInt32(dr("Id"))
                Me.strSerialNo = Convert.ToString(dr("SerialID"))
                Me.strSerialNo05 = Me.strSerialNo
                Me.strEquipName = Convert.ToString(dr("Name"))
                Me.strModel = Convert.ToString(dr("Model"))
                Me.strVoltCode = Convert.ToString(dr("VoltCode"))
                Me.strAggregate = Convert.ToString(dr("Aggregate"))
            End While

            ' The reader is closed before the connection, which is closed only if it is not
            ' already closed.
            ConnectionFL.CloseReader()

            ' The formatted serial is a plain copy of the raw serial.
            Me.strSerialNoFmt = Me.strSerialNo

            If (MySQLcon.State <> ConnectionState.Closed) Then
                MySQLcon.Close()
            End If

            ' Raised after every read that does not throw, including one that matched no row.
            RaiseEvent FormModified(True)

            Return True
        Catch ex As Exception
            MessageBox.Show("readEquipItem: " + ex.Message())
            If (MySQLcon.State = ConnectionState.Open) Then
                MySQLcon.Close()
            End If
            Return False
        End Try

    End Function


    Public Function readEquipItemBySerialId(ByVal sSerialId As Integer) As Boolean Implements IEquipItem.readEquipItemBySerialId

        Try
            Return True
        Catch ex As Exception
            MessageBox.Show("readEquipItem: " + ex.Message())
            If (MySQLcon.State = ConnectionState.Open) Then
                MySQLcon.Close()
            End If
            Return False
        End Try

    End Function

    Public Function deleteEquipItemById(ByVal ItemId As Integer) As Boolean Implements IEquipItem.deleteEquipItemById
        Try
            ' Removes every row whose SerialID equals the text of ItemId. Success only means
            ' DeleteTableRecord did not throw, and a failure shows a fixed message without the
            ' exception text.
            Dim sCommand = "DELETE FROM EquipItems where SerialID = '" + CStr(ItemId) + "';"
            ConnectionFL.DeleteTableRecord(sCommand)

            Return True

        Catch ex As Exception
            MyMsgBox("It was not possible to delete the specified item.", , "Delete Error")
            Return False
        End Try

    End Function

    Public Function writeEquipItemById(ByVal ItemId As Integer) As Boolean Implements IEquipItem.writeEquipItemById
        Try

            ' Single quotes in each text field are doubled so that a value such as 5' cable stays
            ' inside its literal. Id is not in the column list, and ItemId is stored as its
            ' decimal text in SerialID.
            Dim sCommand = "INSERT INTO EquipItems (Name, Model, Voltcode, Aggregate, SerialID) VALUES
            ( '" + Replace(Me.strEquipName, "'", "''") + "', '" + Replace(Me.strModel, "'", "''") + "','" + Replace(Me.strVoltCode, "'", "''") + "', '" + Replace(Me.strAggregate, "'", "''") + "', '" + CStr(ItemId) + "');"

            ConnectionFL.InsertTableRecord(sCommand)

            RaiseEvent FormModified(True)

            Return True
        Catch ex As Exception
            MessageBox.Show("writeEquipItemById: " + ex.Message())
            If (MySQLcon.State = ConnectionState.Open) Then
                MySQLcon.Close()
            End If
            Return False
        End Try

    End Function


#End Region


#Region "Button"

#End Region


#Region "Keypad"

#End Region


#Region "Clipboard"

    Public Sub CopyClicked(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Sub PasteClicked(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Public Enum ClipModes
        CLIP_ROTATION
    End Enum

#End Region


#Region "Properties"

    Public Property strSerialNo As String Implements IEquipItem.strSerialNo
    Public Property strSerialNoFmt As String Implements IEquipItem.strSerialNoFmt
    Public Property strAggregate As String Implements IEquipItem.strAggregate

    Public Property strEquipName As String
    Public Property strModel As String
    Public Property strVoltCode As String

    ''' <summary>
    ''' Set equal to strSerialNo on every read.
    ''' </summary>
    Public Property strSerialNo05 As String

#End Region

End Class
