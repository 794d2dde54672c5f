' Stand-in for the engine's list of the overlays a feature container shows on.
Namespace QuavoFen.IQL.Features
    ''' <summary>The overlays a feature container shows on, and its master overlay.</summary>
    Public Class McFeatureOverlays
        Inherits List(Of QuavoFen.IQL.Display.Overlays.McGraphOverlay)

        Public Shadows Sub Add(ByVal overlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay)
            If Not Contains(overlay) Then MyBase.Add(overlay)
        End Sub

        ''' <summary>The overlay whose drawing tools make the container's features.</summary>
        Public Property MasterGraphOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
            Get
                Return _master
            End Get
            Set(ByVal value As QuavoFen.IQL.Display.Overlays.McGraphOverlay)
                If _master IsNot Nothing Then _master.FeatureContainers.Remove(Owner)
                _master = value
                If value IsNot Nothing AndAlso Owner IsNot Nothing AndAlso Not value.FeatureContainers.Contains(Owner) Then value.FeatureContainers.Add(Owner)
            End Set
        End Property
        Private _master As QuavoFen.IQL.Display.Overlays.McGraphOverlay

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

        ''' <summary>The feature container the overlays belong to.</summary>
        Friend Property Owner As McFeatures

        ''' <summary>An overlay by name (Nothing when none has it), or by position; the first position
        ''' is the container's own overlay on its image, made when first asked for.</summary>
        Default Public Shadows ReadOnly Property Item(ByVal index As Object) As QuavoFen.IQL.Display.Overlays.McGraphOverlay
            Get
                If TypeOf index Is String Then Return Me.FirstOrDefault(Function(o) o.Name = CStr(index))
                Dim i As Integer = CInt(index)
                If i = 0 AndAlso Count = 0 Then MyBase.Add(New QuavoFen.IQL.Display.Overlays.McGraphOverlay("Features", If(Owner Is Nothing, Nothing, Owner.Image)))
                Return MyBase.Item(i)
            End Get
        End Property
    End Class
End Namespace
