' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Linq

Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>
    ''' The microscope's hardware configuration: the controllers available, which components are
    ''' configured and their attribute values, saved to and opened from an XML file.
    ''' </summary>
    Public Class McAutoConfigurationClass
        Public Property DataFolder As String
        Public ReadOnly Property AvailableControllers As New McAutoControllers()

        Public ReadOnly Property ConfiguredControllers As McAutoControllers
            Get
                Dim list As New McAutoControllers()
                list.AddRange(AvailableControllers.Where(Function(c) c.IsConfigured))
                Return list
            End Get
        End Property

        ''' <summary>Lists the controllers offering components of the given types (the simulated one).</summary>
        Public Sub Initialize(ByVal types As mcAutoCompType)
            AvailableControllers.Clear()
            Dim ctl As McAutoController = McAutoController.Simulated()
            ctl.Components.RemoveAll(Function(c) (c.Type And types) = 0)
            AvailableControllers.Add(ctl)
        End Sub

        Public Sub Save(ByVal path As String, ByVal name As String, ByVal description As String)
            Dim doc As New XElement("Configuration", New XAttribute("Name", name), New XAttribute("Description", description),
                AvailableControllers.Select(Function(c) New XElement("Controller", New XAttribute("Name", c.Name), Values(c.Attributes),
                    c.Components.Select(Function(m) New XElement("Component", New XAttribute("Name", m.Name), New XAttribute("Configured", m.Configured), Values(m.Attributes))))))
            doc.Save(path)
        End Sub

        Public Sub Open(ByVal path As String)
            Dim doc As XElement = XElement.Load(path)
            For Each xc As XElement In doc.Elements("Controller")
                Dim ctl As McAutoController = AvailableControllers.Find(Function(c) c.Name = xc.@Name)
                If ctl Is Nothing Then Continue For
                Read(ctl.Attributes, xc)
                For Each xm As XElement In xc.Elements("Component")
                    Dim m As McAutoComponent = ctl.Components.Find(Function(c) c.Name = xm.@Name)
                    If m Is Nothing Then Continue For
                    m.Configured = CBool(xm.@Configured)
                    Read(m.Attributes, xm)
                Next
            Next
        End Sub

        Private Shared Function Values(ByVal attrs As McAutoDevAttributes) As IEnumerable(Of XElement)
            Return Enumerable.Range(0, attrs.Count).Select(Function(i) New XElement("Attribute", New XAttribute("ID", attrs(i).ID), New XAttribute("Value", attrs(i).Value)))
        End Function

        Private Shared Sub Read(ByVal attrs As McAutoDevAttributes, ByVal x As XElement)
            For Each xa As XElement In x.Elements("Attribute")
                Dim a As IMcAutoDevAttribute = attrs(CType(CInt(xa.@ID), mcAutoDevAttributeIDs))
                If a IsNot Nothing Then a.Value = Convert.ChangeType(xa.@Value, a.Value.GetType())
            Next
        End Sub
    End Class
End Namespace
