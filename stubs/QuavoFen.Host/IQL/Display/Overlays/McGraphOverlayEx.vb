' Stand-in for the host's extended graphic overlay: option flags.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McGraphOverlayEx
        Inherits McGraphOverlay

        Private _options As mcGraphOverlayOptionFlags

        Public Property OptionFlags(ByVal mask As mcGraphOverlayOptionFlags) As mcGraphOverlayOptionFlags
            Get
                Return _options And mask
            End Get
            Set(ByVal value As mcGraphOverlayOptionFlags)
                _options = (_options And Not mask) Or (value And mask)
            End Set
        End Property
    End Class
End Namespace
