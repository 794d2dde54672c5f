' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System
Imports System.Collections.Generic
Imports System.Linq
Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>A setting: a value, either one of a table's values or a number in a range.</summary>
    Public Class McAutoDevAttribute
        Implements IMcAutoDevAttribute

        Private ReadOnly _id As Integer
        Private ReadOnly _name As String
        Private ReadOnly _flags As mcAutoDevAttributeFlags
        Private ReadOnly _desc As String()
        Private ReadOnly _values As Object()
        Private _value As Object
        Public Property Min As Double Implements IMcAutoDevAttribute.Min
        Public Property Max As Double Implements IMcAutoDevAttribute.Max
        Public Property [Step] As Double = 1 Implements IMcAutoDevAttribute.Step

        ''' <summary>A table attribute when desc is given (values default to the descriptions), else a plain value.</summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal flags As mcAutoDevAttributeFlags, ByVal value As Object, Optional ByVal desc As String() = Nothing, Optional ByVal values As Object() = Nothing)
            _id = id : _name = name : _flags = flags : _value = value : _desc = desc
            _values = If(values, If(desc Is Nothing, Nothing, CType(desc, Object())))
        End Sub

        Public ReadOnly Property ID As Integer Implements IMcAutoDevAttribute.ID
            Get
                Return _id
            End Get
        End Property
        Public ReadOnly Property Name As String Implements IMcAutoDevAttribute.Name
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Description As String Implements IMcAutoDevAttribute.Description
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Flags As mcAutoDevAttributeFlags Implements IMcAutoDevAttribute.Flags
            Get
                Return _flags
            End Get
        End Property
        Public Property Value As Object Implements IMcAutoDevAttribute.Value
            Get
                Return _value
            End Get
            Set(ByVal v As Object)
                _value = v
            End Set
        End Property
        Public Property Index As Integer Implements IMcAutoDevAttribute.Index
            Get
                If _values Is Nothing Then Return -1
                Return Array.FindIndex(_values, Function(x) Object.Equals(x, _value))
            End Get
            Set(ByVal i As Integer)
                _value = _values(i)
            End Set
        End Property
        Public ReadOnly Property TableDesc As String() Implements IMcAutoDevAttribute.TableDesc
            Get
                Return _desc
            End Get
        End Property
        Public ReadOnly Property TableValue(ByVal i As Integer) As Object Implements IMcAutoDevAttribute.TableValue
            Get
                Return _values(i)
            End Get
        End Property
    End Class
End Namespace
