' Stand-in for the host's type converter that shows an object as its text (ToString), as property
' grids and lists display it.
Imports System.ComponentModel
Imports System.Globalization

Namespace QuavoFen.IQL.Application
    Public Class MMToStringTypeConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return destinationType Is GetType(String) OrElse MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            If destinationType Is GetType(String) Then Return If(value Is Nothing, "", value.ToString())
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
End Namespace
