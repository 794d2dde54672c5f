' Holds an image size and its measurements as XML text, which starts as empty.
Imports QuavoFen.IQL.Microscopy.Info


'===============================================================================================================================================
Public Class PreviewBackup
    Public ImageSize As System.Drawing.Size
    Public MeasurementsXML As String = ""
End Class
