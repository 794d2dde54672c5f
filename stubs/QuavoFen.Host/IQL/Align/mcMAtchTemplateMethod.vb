' Stand-in for the engine's template matching methods.
Namespace QuavoFen.IQL.Align
    Public Enum mcMAtchTemplateMethod
        mcMATchTemplateMethod_FFT_ALGORITHM_UD = 1
    End Enum
End Namespace
