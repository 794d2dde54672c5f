' Stand-in for the overlay commands' cross bars: the line ending of measurement lines with bars across their ends.
Namespace QuavoFen.Commands.Overlays
    Public NotInheritable Class CrossBars
        ''' <summary>The cross-bar line ending (its size follows the line width when drawn).</summary>
        Public Shared Function GetScaledCrossBarEnding() As QuavoFen.IQL.Display.Overlays.mcGraphObjLineEnding
            Return CType(16, QuavoFen.IQL.Display.Overlays.mcGraphObjLineEnding)
        End Function
    End Class
End Namespace
