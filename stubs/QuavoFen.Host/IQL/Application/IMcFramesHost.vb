' Stand-in for the host's interface of a view that shows the frames of an image and hosts the
' sequence toolbars.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Viewer

Namespace QuavoFen.IQL.Application
    Public Interface IMcFramesHost
        Property ActiveFrameIndex As Long
        Property ActiveFrameRange As Object
        ReadOnly Property FrameCount As Long
        ReadOnly Property Image As McImage
        Property UseActiveFrameRange As Boolean
        Event PropertyChanged(ByVal Image As McImage, ByVal [Property] As Integer)
        ReadOnly Property DataProvider As IMcDataProvider
        ReadOnly Property View As McView
        ReadOnly Property ViewControl As McView
        ReadOnly Property VisibleButtons As McSeqToolbarVisibleButtons
        Property ToolbarType As mcseqToolbarType
        Sub UpdateToolbar(ByVal [Property] As Integer)
        Sub SetDocument(ByVal document As IMcDocument)
        Function Window3D() As IMcDocumentView
        ReadOnly Property OnScreenToolbar As System.Windows.Forms.Form
    End Interface
End Namespace
