' Stand-in for the host's McEngineWrapper (the application's engine side): the engine's collections and the active document.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Application
    Public Class McEngineWrapper
        Private _activeDocument As IMcDocument

        ''' <summary>The engine's spatial calibrations (the engine is one per process, as the host's).</summary>
        Public ReadOnly Property SpatialCalibs As QuavoFen.IQL.Calibrations.McSpatialCalibs
            Get
                Return McEngine.Instance.SpatialCalibs
            End Get
        End Property

        Public ReadOnly Property Images As McImages
            Get
                Return McEngine.Instance.Images
            End Get
        End Property

        ''' <summary>The document of the active window; setting it announces the change.</summary>
        Public Property ActiveDocument As IMcDocument
            Get
                Return _activeDocument
            End Get
            Set(ByVal value As IMcDocument)
                If _activeDocument Is value Then Return
                _activeDocument = value
                OnActiveDocumentChanged()
            End Set
        End Property

        ''' <summary>The image of the active document; setting an image makes it the active document.</summary>
        Public Property ActiveImage As McImage
            Get
                If _activeDocument Is Nothing Then Return Nothing
                Return TryCast(_activeDocument.Data, McImage)
            End Get
            Set(ByVal value As McImage)
                If value IsNot Nothing Then ActiveDocument = value
            End Set
        End Property

        Protected Overridable Sub OnActiveDocumentChanged()
        End Sub
    End Class
End Namespace
