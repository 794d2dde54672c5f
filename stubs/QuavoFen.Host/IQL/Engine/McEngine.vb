' Stand-in for the host's imaging engine: one per process; it holds the images, image sets, spatial calibrations, lenses and dyes.
Namespace QuavoFen.IQL.Engine
    Public Class McEngine
        Public Shared ReadOnly Property Instance As New McEngine()

        Public ReadOnly Property Images As New McImagesClass()
        Public ReadOnly Property ImageSets As New QuavoFen.IQL.Sets.McImageSets()
        Public ReadOnly Property SpatialCalibs As New QuavoFen.IQL.Calibrations.McSpatialCalibs()
        Public ReadOnly Property Lenses As QuavoFen.IQL.Microscopy.Info.McLenses = New QuavoFen.IQL.Microscopy.Info.McLensesClass()
        Public ReadOnly Property LensLibrary As QuavoFen.IQL.Microscopy.Info.McLenses = New QuavoFen.IQL.Microscopy.Info.McLensesClass()
        Public ReadOnly Property Dyes As QuavoFen.IQL.Microscopy.Info.McDyes = New QuavoFen.IQL.Microscopy.Info.McDyesClass()

        ''' <summary>Makes an engine object by class name; a new spatial calibration joins the engine's list.</summary>
        Public Function CreateObject(ByVal className As String) As Object
            Select Case className
                Case "McSpatialCalib"
                    Dim c As New QuavoFen.IQL.Calibrations.McSpatialCalib()
                    SpatialCalibs.Add(c)
                    Return c
                Case "McImage"
                    Return New McImage(New System.Drawing.Bitmap(1, 1))
                Case "McImageSetRegion"
                    Return New QuavoFen.IQL.Sets.McImageSetRegion()
            End Select
            Throw New ArgumentException("No engine class " & className)
        End Function

        Private ReadOnly _operators As New List(Of QuavoFen.IQL.ObjectManager.McObject)

        ''' <summary>Makes an operator of the class (McGraphOverlay) under a name, for a target object (Type.Missing: none).</summary>
        Public Function CreateOperator(ByVal className As String, Optional ByVal target As Object = Nothing, Optional ByVal name As String = "") As Object
            Dim o As Object = Nothing
            If className = "McGraphOverlay" Then o = New QuavoFen.IQL.Display.Overlays.McGraphOverlay(name, TryCast(target, McImage))
            If className = "McHistogram" Then Return New QuavoFen.IQL.Operations.McHistogram(TryCast(target, McImage))
            Dim img As McImage = TryCast(target, McImage)
            Select Case className
                Case "McRegions" : o = New QuavoFen.IQL.Features.McRegions With {.Image = img}
                Case "McLines" : o = New QuavoFen.IQL.Features.McLines With {.Image = img}
                Case "McPoints" : o = New QuavoFen.IQL.Features.McPoints With {.Image = img}
                Case "McOperations" : o = New QuavoFen.IQL.Operations.McOperations With {.Image = img}
                Case "McFilter3D" : o = New QuavoFen.IQL.Filters.Volume.McFilter3D(img)
                Case "McGeometry" : o = New QuavoFen.IQL.Operations.McGeometry With {.Image = img}
            End Select
            If o Is Nothing Then Throw New ArgumentException("No engine operator class " & className)
            _operators.Add(New QuavoFen.IQL.ObjectManager.McObject(o, name, If(TypeOf target Is System.Reflection.Missing, Nothing, target)))
            Return o
        End Function

        ''' <summary>The engine object of a value (an image).</summary>
        Public Function McObject(ByVal value As Object) As QuavoFen.IQL.ObjectManager.McObject
            Return New QuavoFen.IQL.ObjectManager.McObject(value, "", Nothing)
        End Function

        ''' <summary>The operator of that name made for the object's value or for no target, or Nothing.</summary>
        Public Function McObjects(ByVal name As String, ByVal parent As QuavoFen.IQL.ObjectManager.McObject) As QuavoFen.IQL.ObjectManager.McObject
            Dim v As Object = If(parent Is Nothing, Nothing, parent.Value)
            Return _operators.FirstOrDefault(Function(o) o.Name = name AndAlso (o.Target Is Nothing OrElse o.Target Is v))
        End Function

        Public Property ActiveImage As McImage

        ''' <summary>The engine's intensity calibrations.</summary>
        Public ReadOnly Property IntensityCalibs As New QuavoFen.IQL.Calibrations.McIntensityCalibs()
    End Class
End Namespace
