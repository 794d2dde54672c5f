' Stand-in for the host capture manager's per-device settings: values by key, saved to and loaded
' from a capture settings file (.icq, XML here) together with the device's attribute values.
Imports System.Xml.Linq

Namespace QuavoFen.IQL.Capture
    Public Class McCaptSettings
        Private ReadOnly _device As McCaptDevice
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal device As McCaptDevice)
            _device = device
        End Sub

        Public Function [Get](ByVal key As String, Optional ByVal defaultValue As Object = Nothing) As Object
            Dim v As Object = Nothing
            Return If(_values.TryGetValue(key, v), v, defaultValue)
        End Function

        Public Sub [Set](ByVal key As String, ByVal value As Object)
            _values(key) = value
        End Sub

        Private Shared Function Text(ByVal v As Object) As String
            If TypeOf v Is Drawing.Color Then Return Drawing.ColorTranslator.ToHtml(CType(v, Drawing.Color))
            Dim a As Array = TryCast(v, Array)
            If a Is Nothing Then Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
            Return String.Join(";", a.Cast(Of Object).Select(Function(x) Convert.ToString(x, Globalization.CultureInfo.InvariantCulture)))
        End Function

        ''' <summary>A value of the type named (assembly-qualified) from its text; Nothing when the type is unknown here.</summary>
        Private Shared Function Typed(ByVal type As String, ByVal s As String) As Object
            Dim t As Type = System.Type.GetType(type)
            If t Is Nothing Then Return Nothing
            If t.IsArray Then
                Dim et As Type = t.GetElementType()
                Dim parts As String() = If(s = "", New String() {}, s.Split(";"c))
                Dim a As Array = Array.CreateInstance(et, parts.Length)
                For i As Integer = 0 To parts.Length - 1
                    a.SetValue(One(et, parts(i)), i)
                Next
                Return a
            End If
            Return One(t, s)
        End Function

        Private Shared Function One(ByVal t As Type, ByVal s As String) As Object
            If t.IsEnum Then Return [Enum].Parse(t, s)
            If t Is GetType(Drawing.Color) Then Return Drawing.ColorTranslator.FromHtml(s)
            Return Convert.ChangeType(s, t, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Writes the settings and the device's attribute values to a file.</summary>
        Public Sub Save(ByVal path As String)
            Dim root As New XElement("CaptureSettings", New XAttribute("device", _device.DevName))
            For Each a As McCaptDevAttribute In _device.Attributes
                If a.Value Is Nothing Then Continue For
                root.Add(New XElement("Attribute", New XAttribute("id", CInt(a.AttrID)), New XAttribute("type", a.Value.GetType().AssemblyQualifiedName),
                                      New XAttribute("value", Text(a.Value)), New XAttribute("pvw", Text(a.PvwValue))))
            Next
            For Each kv As KeyValuePair(Of String, Object) In _values
                If kv.Value Is Nothing Then Continue For
                root.Add(New XElement("Setting", New XAttribute("key", kv.Key), New XAttribute("type", kv.Value.GetType().AssemblyQualifiedName), New XAttribute("value", Text(kv.Value))))
            Next
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path)))
            Using f As System.IO.Stream = System.IO.File.Create(path)
                root.Save(f)
            End Using
        End Sub

        ''' <summary>Reads back what Save wrote: the settings and the attribute values.</summary>
        Public Sub Load(ByVal path As String)
            Dim root As XElement
            Using f As System.IO.Stream = System.IO.File.OpenRead(path)
                root = XElement.Load(f)
            End Using
            For Each e As XElement In root.Elements("Setting")
                Dim v As Object = Typed(e.@type, e.@value)
                If v IsNot Nothing Then _values(e.@key) = v
            Next
            For Each e As XElement In root.Elements("Attribute")
                Dim a As McCaptDevAttribute = _device.Attributes(CInt(e.@id))
                If a Is Nothing OrElse Typed(e.@type, e.@value) Is Nothing Then Continue For
                a.Value = Typed(e.@type, e.@value)
                a.PvwValue = Typed(e.@type, e.@pvw)
            Next
        End Sub
    End Class
End Namespace
