' Form that drives one clsEquipment in a chosen mode. setFormMode stores the mode and the
' equipment object, then has that object configure itself. showModeButtons shows Save and Exit for
' add or edit, and Edit and Delete for view.
Imports System.Runtime.Serialization.Json

Partial Public Class frmEquipmentCtrl

    Dim oEquipItem As clsEquipment

    ' default form mode
    Dim FormMode As clsEquipment.EquipFormMode = clsEquipment.EquipFormMode.MODE_ADD


#Region "Form Control"

    Public Sub setFormMode(ByVal mode As clsEquipment.EquipFormMode, ByVal oEquip As clsEquipment)
        Try

            FormMode = mode
            oEquipItem = oEquip

            ' If oEquip is Nothing, the call fails here and the message box reports it, with
            ' FormMode already changed.
            oEquipItem.Initialize(FormMode)

        Catch ex As Exception
            MyMsgBox("Set Form Mode Failed: " + ex.Message)
        End Try

    End Sub

    Private Sub showModeButtons(ByVal mode As clsEquipment.EquipFormMode)
        Try
            ' For MODE_VIEW, Save and Exit are hidden and Edit and Delete are shown. For add or
            ' edit, the reverse holds.
            btnSave.Visible = (mode = clsEquipment.EquipFormMode.MODE_ADD) Or (mode = clsEquipment.EquipFormMode.MODE_EDIT)
            btnFormExit.Visible = (mode = clsEquipment.EquipFormMode.MODE_ADD) Or (mode = clsEquipment.EquipFormMode.MODE_EDIT)
            btnEdit.Visible = (mode = clsEquipment.EquipFormMode.MODE_VIEW)
            btnDelete.Visible = (mode = clsEquipment.EquipFormMode.MODE_VIEW)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub setButtonState()
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEquipmentCtrl_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

#End Region


#Region "Button"

    Private Sub btnFormExit_Click(sender As Object, e As EventArgs) Handles btnFormExit.Click
        Close()
    End Sub


#End Region


#Region "Keypad"

    Private Sub grpCrackLenValue_MouseClick(sender As Object, e As MouseEventArgs)
        Try

        Catch ex As Exception
            MyMsgBox("Keypad Request Failed: " + ex.Message)
        End Try

    End Sub

#End Region


End Class
