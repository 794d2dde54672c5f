' Stand-in for the measurement data the host keeps with an image: its XML form.
Namespace QuavoFen.IQL.Engine
    Public Class McImageMeasurementsData
        Private _xml As String = ""

        Public Function GetMeasurementsXMLString() As String
            Return _xml
        End Function

        Public Sub SetMeasurementsFromXMLString(ByVal xml As String)
            _xml = If(xml, "")
        End Sub

        ''' <summary>The measurements as XML (the name the measurement add-in's data uses).</summary>
        Public Function GetMeasurementsAsXMLStr() As String
            Return _xml
        End Function
    End Class
End Namespace
