' Stand-in for the host's base of image views: a user control that shows a location of a set
' (ViewSetLocation), alone or as a colour composite, names the set dimensions it shows itself
' (ViewerDisplayDimensions) and can play through one of them.
Namespace QuavoFen.IQL.Application
    Public Class McDocumentViewTemplate
        Inherits System.Windows.Forms.UserControl

        ''' <summary>The dimensions of a set a view can show itself (same numbers as the set's dimensions).</summary>
        Public Enum mcViewDimension
            None = -1
            Frames = 0
            C = 1
            McChannels = 1
            T = 2
            Z = 3
            Site = 4
            XY = 5
        End Enum

        Public Event StartPlaying As EventHandler
        Public Event StopPlaying As EventHandler

        Public Overridable Property ColorCompositeView As Boolean
        Public Overridable Property ViewSetLocation As QuavoFen.IQL.Sets.McImageSetLocations
        Public ReadOnly Property ViewerDisplayDimensions As New McViewSetDimensions()
        Public ReadOnly Property ViewerAvailablePlayDimensions As New McViewSetDimensions()
        Public Property ViewerPlayDimension As mcViewDimension = mcViewDimension.None
        Public ReadOnly Property IsPlaying As Boolean

        Public Overridable ReadOnly Property DocumentViewFlags As mcDocumentViewFlags
            Get
                Return mcDocumentViewFlags.mcDocumentViewFlagHasImage
            End Get
        End Property

        Public Overridable Sub OnStartPlaying(ByVal sender As Object, ByVal e As EventArgs)
            _IsPlaying = True
            RaiseEvent StartPlaying(sender, e)
        End Sub

        Public Overridable Sub OnStopPlaying(ByVal sender As Object, ByVal e As EventArgs)
            _IsPlaying = False
            RaiseEvent StopPlaying(sender, e)
        End Sub
    End Class
End Namespace
