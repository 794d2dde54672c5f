' Stand-in for the display's list of views of an overlay: a viewer that joins shows the overlay.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McOverlayViews
        Inherits System.Collections.ObjectModel.Collection(Of Object)

        Private ReadOnly _overlay As McGraphOverlay

        Friend Sub New(ByVal overlay As McGraphOverlay)
            _overlay = overlay
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Object)
            MyBase.InsertItem(index, item)
            TryCast(item, QuavoFen.IQL.Display.AxViewer.AxMcView)?.Overlays.Add(_overlay)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            TryCast(Me(index), QuavoFen.IQL.Display.AxViewer.AxMcView)?.Overlays.Remove(_overlay)
            MyBase.RemoveItem(index)
        End Sub

        ''' <summary>Which viewer groups draw the overlay.</summary>
        Public Property ViewerGroupsToTrack As Integer

        Public Sub RemoveAll()
            Clear()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each v As Object In Me
                TryCast(v, QuavoFen.IQL.Display.AxViewer.AxMcView)?.Overlays.Remove(_overlay)
            Next
            MyBase.ClearItems()
        End Sub
    End Class
End Namespace
