' Stand-in for the WMI members (System.Management) that Common.GetUUID calls; Mono has no WMI.
' The query "SELECT UUID FROM Win32_ComputerSystemProduct" is answered with this machine's id:
' /sys/class/dmi/id/product_uuid when readable, else /etc/machine-id written as a UUID.
Imports System.Collections
Imports System.IO

Namespace System.Management

    ''' <summary>WMI のクエリ（Win32_ComputerSystemProduct の UUID のみ）</summary>
    Public Class ManagementObjectSearcher
        Implements IDisposable

        ''' <summary>
        ''' This stub ignores the query text and always answers with this machine's UUID, whereas
        ''' System.Management runs the WMI query it is given.
        ''' </summary>
        Public Sub New(queryString As String)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim items As New ArrayList
            Dim uuid As String = ReadMachineUuid()
            If Not String.IsNullOrEmpty(uuid) Then
                items.Add(New ManagementObject(uuid))
            End If
            Return New ManagementObjectCollection(items)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' WMI gives the UUID in upper case, 8-4-4-4-12.
        Private Shared Function ReadMachineUuid() As String
            Try
                Dim text As String = File.ReadAllText("/sys/class/dmi/id/product_uuid").Trim()
                If text.Length > 0 Then Return text.ToUpperInvariant()
            Catch ex As Exception
            End Try
            Try
                Dim hex As String = File.ReadAllText("/etc/machine-id").Trim()
                If hex.Length = 32 Then
                    Return New Guid(hex).ToString("D").ToUpperInvariant()
                End If
            Catch ex As Exception
            End Try
            Return String.Empty
        End Function
    End Class

    ''' <summary>クエリ結果の集合</summary>
    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private ReadOnly _items As ArrayList

        Friend Sub New(items As ArrayList)
            _items = items
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>WMI オブジェクト（プロパティ UUID のみ）</summary>
    Public Class ManagementBaseObject
        Private ReadOnly _uuid As String

        Friend Sub New(uuid As String)
            _uuid = uuid
        End Sub

        ''' <summary>
        ''' Any property other than UUID gives Nothing in this stub, whereas System.Management
        ''' throws a ManagementException for a property the object lacks.
        ''' </summary>
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                If String.Equals(propertyName, "UUID", StringComparison.OrdinalIgnoreCase) Then
                    Return _uuid
                End If
                Return Nothing
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Friend Sub New(uuid As String)
            MyBase.New(uuid)
        End Sub
    End Class

End Namespace
