' Stand-in for the engine's region features interface: the overlay that shows them on the views given,
' and the area of interest of an image (boxes that measurements are limited to).
Imports System.Drawing

Namespace QuavoFen.IQL.Features
    Public Interface IMcRegions2
        ReadOnly Property AutoDisplayOverlay As QuavoFen.IQL.Display.Overlays.McGraphOverlay
        Sub Reset()
        Sub SetBox(ByVal index As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        ReadOnly Property Boxes As List(Of Rectangle)
        Sub CopyFrom(ByVal source As Object)
        Function CreateFeatureMask(Optional ByVal flags As Object = Nothing, Optional ByVal selector As Object = Nothing) As Object
    End Interface
End Namespace
