' Stand-in for the engine's access to a region of a frame's pixels.
Namespace QuavoFen.IQL.Engine
    Public Interface IMcRegionAccess
        ''' <summary>The pixel at x, y of the region (its channel values); returns their number.</summary>
        Function GetPixel(ByRef value As Object, ByVal x As Integer, ByVal y As Integer) As Integer
        ''' <summary>Releases the pixels (the stand-in holds no lock).</summary>
        Sub UnlockPixelPointer()
    End Interface
End Namespace
