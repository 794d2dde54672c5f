' Stand-in for the host's font conversion between .NET fonts and OLE fonts.
Imports System.Drawing

Namespace QuavoFen.Utilities.Interop
    Public Class McCOMFontSupport
        Public Shared Function GetCOMFont(ByVal font As Font) As stdole.IFontDisp
            If font Is Nothing Then Return Nothing
            Return New QuavoFen.IQL.Display.Overlays.McStdFont With {.Name = font.Name, .Size = CDec(font.SizeInPoints), .Bold = font.Bold, .Italic = font.Italic, .Underline = font.Underline}
        End Function

        Public Shared Function GetFont(ByVal font As stdole.IFontDisp) As Font
            If font Is Nothing OrElse font.Name Is Nothing Then Return Nothing
            Dim st As FontStyle = If(font.Bold, FontStyle.Bold, 0) Or If(font.Italic, FontStyle.Italic, 0) Or If(font.Underline, FontStyle.Underline, 0)
            Return New Font(font.Name, CSng(font.Size), st)
        End Function
    End Class
End Namespace
