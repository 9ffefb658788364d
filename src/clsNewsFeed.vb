''' <summary>
''' Holds one news item as an id, a name and a value, and declares add, view and edit modes plus
''' delegate-typed FormModified and ItemChanged events shaped like the equipment class's events.
''' </summary>
Public Class clsNewsFeed

    Public Property newsItemId As Integer

    Public Property newsItemName As String
    Public Property newsItemValue As String

    Public Enum NewsFormMode
        MODE_ADD
        MODE_VIEW
        MODE_EDIT
    End Enum

    ' events for the form
    Public Delegate Sub FormModified(ByVal bMod As Boolean)
    Public Event OnFormModified As FormModified

    Public Delegate Sub ItemChanged(ByVal id As Integer)
    Public Event OnItemChanged As ItemChanged


    Public Sub Initialize()

    End Sub

End Class
