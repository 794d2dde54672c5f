' A Start and End pair that ActiveFrameIndices treats as an inclusive frame range; the converter
' lets it be expanded in a property grid.
Imports System.ComponentModel

<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class RangeL
    Public Property Start As Long = 0
    Public Property [End] As Long = 0

    Public Sub New()
    End Sub

    Public Sub New(ByVal low As Long, ByVal high As Long)
        Start = low
        [End] = high
    End Sub
End Class
