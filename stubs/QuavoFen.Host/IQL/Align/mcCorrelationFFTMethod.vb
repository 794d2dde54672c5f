' Stand-in for the engine's FFT correlation methods.
Namespace QuavoFen.IQL.Align
    Public Enum mcCorrelationFFTMethod
        mcFFTFull = 1
        mcFFTPhase = 2
        mcCorrelationFFTPhaseOnly = 2
        mcCorrelationFFTMethod_POC = 2
    End Enum
End Namespace
