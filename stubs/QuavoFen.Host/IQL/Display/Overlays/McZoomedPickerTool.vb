' Stand-in for the display's McZoomedPickerTool: an overlay tool that picks an area of the image (a square of
' Size pixels around the click) and raises AreaPicked with it.
Namespace QuavoFen.IQL.Display.Overlays
    Public Class McZoomedPickerTool
        Public Event AreaPicked(ByVal PickArea As System.Drawing.Rectangle)

        ''' <summary>The side of the picked square, in image pixels.</summary>
        Public Property Size As Integer = 1
        Public Property ShowOverlay As Boolean = True

        ''' <summary>Picks the area around an image point, as a click of the tool does.</summary>
        Public Sub Pick(ByVal x As Integer, ByVal y As Integer)
            Dim half As Integer = (Size - 1) \ 2
            RaiseEvent AreaPicked(New System.Drawing.Rectangle(x - half, y - half, Size, Size))
        End Sub
    End Class
End Namespace
