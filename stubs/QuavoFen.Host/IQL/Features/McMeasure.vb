' Stand-in for one measurement of a feature container: its name and attributes, its value a
' feature computed from the feature's points, and statistics over all features.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McMeasure
        ''' <summary>What a measurement is: its database name, display name, description and formula.</summary>
        Public Class Definition
            Public ReadOnly Name As String
            Public ReadOnly DisplayName As String
            Public ReadOnly Description As String
            Public ReadOnly Compute As Func(Of List(Of PointF), Double)

            Public Sub New(ByVal name As String, ByVal displayName As String, ByVal description As String, ByVal compute As Func(Of List(Of PointF), Double))
                Me.Name = name
                Me.DisplayName = displayName
                Me.Description = description
                Me.Compute = compute
            End Sub
        End Class

        Private ReadOnly _owner As McFeatures
        Private ReadOnly _def As Definition

        Friend Sub New(ByVal owner As McFeatures, ByVal def As Definition)
            _owner = owner
            _def = def
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _def.Name
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return _def.DisplayName
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return _def.Description
            End Get
        End Property

        Public Property Enabled As Boolean = True

        ''' <summary>
        ''' The attributes: the name, an id, all categories, one dimension, result type 0 (one
        ''' number a feature) and no default range.
        ''' </summary>
        Public ReadOnly Property Attributes(ByVal id As mcMeasurementAttributeID) As Object
            Get
                Select Case id
                    Case mcMeasurementAttributeID.mcMsrAttributeName : Return _def.Name
                    Case mcMeasurementAttributeID.mcMsrAttributeMeasID : Return _owner.MeasureDefinitions().FindIndex(Function(d) d.Name = _def.Name) + 1
                    Case mcMeasurementAttributeID.mcMsrAttributeCategories, mcMeasurementAttributeID.mcMeasurementCategories : Return -1
                    Case mcMeasurementAttributeID.mcMeasurementNumberOfDimensions : Return 1
                    Case mcMeasurementAttributeID.mcMeasurementDefaultRangeAvailable : Return False
                    Case mcMeasurementAttributeID.mcMeasurementAttributeIDAbbreviation : Return _def.DisplayName
                    Case mcMeasurementAttributeID.mcMsrAttributeCartoonVarName : Return Nothing
                    Case Else : Return 0
                End Select
            End Get
        End Property

        ''' <summary>The value of the feature at an index; with no index, the values of all.</summary>
        Public ReadOnly Property Value(Optional ByVal index As Integer = -1) As Object
            Get
                If index >= 0 Then Return _def.Compute(_owner.FeaturePoints(index))
                Return Values()
            End Get
        End Property

        Private Function Values() As Double()
            Dim v(_owner.Count - 1) As Double
            For i As Integer = 0 To _owner.Count - 1
                v(i) = _def.Compute(_owner.FeaturePoints(i))
            Next
            Return v
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return _owner.Count
            End Get
        End Property

        Public ReadOnly Property Min As Double
            Get
                Return If(Count = 0, 0, Values().Min())
            End Get
        End Property

        Public ReadOnly Property Max As Double
            Get
                Return If(Count = 0, 0, Values().Max())
            End Get
        End Property

        Public ReadOnly Property Sum As Double
            Get
                Return Values().Sum()
            End Get
        End Property

        Public ReadOnly Property Mean As Double
            Get
                Return If(Count = 0, 0, Values().Average())
            End Get
        End Property

        Public ReadOnly Property Range As Double
            Get
                Return Max - Min
            End Get
        End Property

        Public ReadOnly Property StdDev As Double
            Get
                If Count < 2 Then Return 0
                Dim v As Double() = Values(), m As Double = v.Average()
                Return Math.Sqrt(v.Sum(Function(x) (x - m) ^ 2) / (v.Length - 1))
            End Get
        End Property

        Public ReadOnly Property MinFeatureIndex As Integer
            Get
                Return If(Count = 0, -1, Array.IndexOf(Values(), Min))
            End Get
        End Property

        Public ReadOnly Property MaxFeatureIndex As Integer
            Get
                Return If(Count = 0, -1, Array.IndexOf(Values(), Max))
            End Get
        End Property

        ''' <summary>The range a filter keeps (Nothing: open).</summary>
        Public Property RangeMin As Double?
        Public Property RangeMax As Double?

        ''' <summary>The values of all features as an object with a shape (an array of values).</summary>
        Public ReadOnly Property ValueMcObject As QuavoFen.IQL.ObjectManager.McObject
            Get
                Return New QuavoFen.IQL.ObjectManager.McObject(Values(), Name, _owner)
            End Get
        End Property

        ''' <summary>The value of a feature, or (Missing or Nothing) the values of all.</summary>
        Public ReadOnly Property Value(ByVal index As Object) As Object
            Get
                If index Is Nothing OrElse TypeOf index Is Reflection.Missing Then Return Values()
                Return Value(CInt(index))
            End Get
        End Property
    End Class
End Namespace
