' Stand-in for the engine's list of the overlays a feature container shows on.
Namespace QuavoFen.IQL.Features
    ''' <summary>The overlays a feature container shows on, and its master overlay.</summary>
    Public Class McFeatureOverlays
        Inherits List(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay)

        Public Shadows Sub Add(ByVal overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay)
            If Not Contains(overlay) Then MyBase.Add(overlay)
        End Sub

        Public Property MasterGraphOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay

        Private ReadOnly _templateIds As New Dictionary(Of Boolean, Integer)

        ''' <summary>The template id of the objects the features show with (for selected or other objects).</summary>
        Public Property AutoDisplayTemplateID(ByVal selected As Boolean) As Integer
            Get
                Dim v As Integer = 0
                _templateIds.TryGetValue(selected, v)
                Return v
            End Get
            Set(ByVal value As Integer)
                _templateIds(selected) = value
            End Set
        End Property
    End Class
End Namespace
