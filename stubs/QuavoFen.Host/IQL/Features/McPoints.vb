' Stand-in for the engine's point features: one point a feature, measured by its position.
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Class McPoints
        Inherits McFeatures

        Protected Friend Overrides Function MeasureDefinitions() As List(Of McMeasure.Definition)
            Return New List(Of McMeasure.Definition) From {
                New McMeasure.Definition("mPtLocationX", "Location X", "X coordinate of the point", Function(p) p(0).X),
                New McMeasure.Definition("mPtLocationY", "Location Y", "Y coordinate of the point", Function(p) p(0).Y)}
        End Function
    End Class
End Namespace
