' Stand-in for the host's base of image views: a user control that shows a location of a set,
' alone or as a colour composite, and can play through it.
Namespace QuavoFen.IQL.Application
    Public Class McDocumentViewTemplate
        Inherits System.Windows.Forms.UserControl

        Public Overridable Property ColorCompositeView As Boolean
        Public Overridable Property ViewSetLocation As QuavoFen.IQL.Sets.McImageSetLocations
        Public Overridable ReadOnly Property DocumentViewFlags As mcDocumentViewFlags
            Get
                Return mcDocumentViewFlags.mcDocumentViewFlagHasImage
            End Get
        End Property
        Public ReadOnly Property IsPlaying As Boolean

        Public Overridable Sub OnStartPlaying()
            _IsPlaying = True
        End Sub

        Public Overridable Sub OnStopPlaying()
            _IsPlaying = False
        End Sub
    End Class
End Namespace
