' Stand-in for the host's descriptor of a command parameter: a property descriptor that also says
' whether the parameter is shown and recorded.
Imports System.ComponentModel

Namespace QuavoFen.IQL.Application
    Public Class McPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly _inner As PropertyDescriptor

        Public Sub New(ByVal inner As PropertyDescriptor)
            MyBase.New(inner)
            _inner = inner
        End Sub

        Public Property Visible As Boolean = True
        Public Property Recordable As Boolean = True

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return _inner.ComponentType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return _inner.IsReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return _inner.PropertyType
            End Get
        End Property

        Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
            Return _inner.CanResetValue(component)
        End Function

        Public Overrides Function GetValue(ByVal component As Object) As Object
            Return _inner.GetValue(component)
        End Function

        Public Overrides Sub ResetValue(ByVal component As Object)
            _inner.ResetValue(component)
        End Sub

        Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
            _inner.SetValue(component, value)
        End Sub

        Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
            Return _inner.ShouldSerializeValue(component)
        End Function
    End Class
End Namespace
