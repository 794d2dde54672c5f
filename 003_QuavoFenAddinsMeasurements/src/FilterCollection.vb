''' <summary>The filter ranges of the segmentation, by the combined name of their measurement.</summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class FilterCollection
    Inherits Dictionary(Of String, MeasFilterEntry)
End Class
