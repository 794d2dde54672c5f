' Stand-in for the host's interface of a view that shows the frames of an image and hosts the
' sequence toolbars (a document view: its data provider is the view's).
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Application
    Public Interface IMcFramesHost
        Inherits IMcDocumentView
        Property ActiveFrameIndex As Long
        Property ActiveFrameRange As Object
        ReadOnly Property FrameCount As Long
        ReadOnly Property Image As McImage
        Property UseActiveFrameRange As Boolean
        Event PropertyChanged(ByVal Image As McImage, ByVal [Property] As Integer)
        ReadOnly Property View As McView
        ReadOnly Property VisibleButtons As McSeqToolbarVisibleButtons
        Sub UpdateToolbar(ByVal [Property] As Integer)
    End Interface
End Namespace
