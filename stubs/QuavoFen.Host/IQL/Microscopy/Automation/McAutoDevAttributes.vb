' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System.Collections.Generic
Imports System.Linq
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>The settings of a controller or component, by position or by ID (Nothing when absent).</summary>
    Public Class McAutoDevAttributes
        Implements IMcAutoDevAttributes

        Private ReadOnly _items As New List(Of IMcAutoDevAttribute)

        Public Sub Add(ByVal attr As IMcAutoDevAttribute)
            _items.Add(attr)
        End Sub
        Public ReadOnly Property Count As Integer Implements IMcAutoDevAttributes.Count
            Get
                Return _items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As IMcAutoDevAttribute Implements IMcAutoDevAttributes.Item
            Get
                Return _items(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal id As mcAutoDevAttributeIDs) As IMcAutoDevAttribute
            Get
                Return _items.Find(Function(a) a.ID = id)
            End Get
        End Property
    End Class
End Namespace
