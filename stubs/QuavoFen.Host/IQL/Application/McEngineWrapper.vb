' Stand-in for the host's McEngineWrapper (the application's engine side): the engine's collections, the active
' document, and the operators it makes for objects (an image's graphic overlay, a colour-composite host).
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

        Public ReadOnly Property Images As McImagesClass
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

        Private ReadOnly _operators As New Dictionary(Of Tuple(Of Object, String), Object)

        ''' <summary>The operator of that name made for the object (an image's overlay), or Nothing.</summary>
        Public Function GetOperator(ByVal name As String, ByVal target As Object) As Object
            If target Is Nothing AndAlso String.Equals(name, "SCalibration", StringComparison.OrdinalIgnoreCase) Then Return QuavoFen.Addins.SCalibration.McSCalibration.ThisAddin()
            If String.Equals(name, "Geometry", StringComparison.OrdinalIgnoreCase) AndAlso TypeOf target Is McImage Then Return New Operations.McGeometry(CType(target, McImage))
            Dim o As Object = Nothing
            _operators.TryGetValue(Tuple.Create(target, name), o)
            Return o
        End Function

        ''' <summary>Makes an operator of the class (an overlay of an image, tiling, pattern matching, histogram) for the object under a name.</summary>
        Public Function CreateOperator(ByVal className As String, Optional ByVal target As Object = Nothing, Optional ByVal name As String = "") As Object
            Dim o As Object = Nothing
            Select Case className
                Case "McGraphOverlay" : o = New Display.Overlays.McGraphOverlay(name, TryCast(target, McImage))
                Case "McCompositeHost" : o = New Operations.McCompositeHost()
                Case "McTiling" : Return New QuavoFen.IQL.Align.McTiling()
                Case "McPatternMatching" : Return New QuavoFen.IQL.Align.McPatternMatching()
                Case "McPickPointsTool" : Return New Display.Overlays.McPickPointsTool(Nothing)
                Case "McHistogram" : Return New QuavoFen.IQL.Operations.McHistogram(TryCast(target, McImage))
                Case "McRegions", "McLines", "McPoints", "McOperations", "McFilter3D", "McGeometry" : o = McEngine.Instance.CreateOperator(className, target, name)
            End Select
            If o IsNot Nothing Then _operators(Tuple.Create(target, name)) = o
            Return o
        End Function
    End Class
End Namespace
