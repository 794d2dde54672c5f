' Stand-in for the host's engine side of the application: the operators it makes for objects
' (an image's graphic overlay, a colour-composite host).
Namespace QuavoFen.IQL.Application

    Public Class McEngineWrapper

        Private ReadOnly _operators As New Dictionary(Of Tuple(Of Object, String), Object)

        ''' <summary>The operator of that name made for the object (an image's overlay), or Nothing.</summary>
        Public Function GetOperator(ByVal name As String, ByVal target As Object) As Object
            Dim o As Object = Nothing
            _operators.TryGetValue(Tuple.Create(target, name), o)
            Return o
        End Function

        ''' <summary>Makes an operator of the class (McGraphOverlay) for the object under a name.</summary>
        Public Function CreateOperator(ByVal className As String, ByVal target As Object, ByVal name As String) As Object
            Dim o As Object = Nothing
            Select Case className
                Case "McGraphOverlay" : o = New Display.Overlays.McGraphOverlay(name)
                Case "McCompositeHost" : o = New Operations.McCompositeHost()
            End Select
            If o IsNot Nothing Then _operators(Tuple.Create(target, name)) = o
            Return o
        End Function
    End Class

End Namespace
