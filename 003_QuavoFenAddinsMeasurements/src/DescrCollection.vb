''' <summary>The measurements that can be chosen, by database name.</summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class DescrCollection
    Inherits Dictionary(Of String, MeasDescriptor)
End Class
