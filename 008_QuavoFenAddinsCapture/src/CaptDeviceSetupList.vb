Imports System.IO
Imports System.Xml.Linq

''' <summary>
''' The known camera setups: every camera seen so far, with the name and the enabled state the
''' user gave it, kept in CaptureDevices.xml in the current-settings folder. Each count marks
''' which of the known cameras are present now (the add-in's device list, refilled as devices
''' change) and adds the new ones.
''' </summary>
Public Class CaptDeviceSetupList
    Public Const cFileName As String = "CaptureDevices.xml"

    Private ReadOnly m_Elements As New List(Of CaptureDeviceListElement)
    Private ReadOnly m_FilePath As String
    Private ReadOnly m_CurrentDevices As IEnumerable

    ''' <summary>The setups saved in the folder, joined with the devices present now (CaptureDeviceInfo).</summary>
    Public Sub New(ByVal sFolder As String, ByVal CurrentDevices As IEnumerable)
        m_FilePath = Path.Combine(sFolder, cFileName)
        If File.Exists(m_FilePath) Then
            For Each e As XElement In XElement.Load(m_FilePath).Elements("Camera")
                m_Elements.Add(New CaptureDeviceListElement With {.DeviceName = e.@Device, .CameraName = e.@Camera, .Name = e.@Name,
                                                                 .Enabled = CBool(If(e.@Enabled, "True"))})
            Next
        End If
        m_CurrentDevices = CurrentDevices
    End Sub

    Public Function GetCount() As Integer
        If m_CurrentDevices Is Nothing Then Return m_Elements.Count
        m_Elements.ForEach(Sub(x) x.Available = False)
        For Each info As CaptureDeviceInfo In m_CurrentDevices
            Dim elem As CaptureDeviceListElement = m_Elements.FirstOrDefault(Function(x) x.DeviceName = info.DeviceName AndAlso x.CameraName = info.CameraName)
            If elem Is Nothing Then
                elem = New CaptureDeviceListElement With {.DeviceName = info.DeviceName, .CameraName = info.CameraName, .Name = info.ExtendedName}
                m_Elements.Add(elem)
            End If
            elem.Available = True
        Next
        Return m_Elements.Count
    End Function

    Public Function GetDeviceInfo(ByVal index As Integer) As CaptureDeviceListElement
        Return m_Elements(index)
    End Function

    Public Sub Remove(ByVal elem As CaptureDeviceListElement)
        m_Elements.Remove(elem)
    End Sub

    ''' <summary>Writes the setups back to CaptureDevices.xml.</summary>
    Public Sub Save()
        Dim root As New XElement("CaptureDevices")
        For Each elem As CaptureDeviceListElement In m_Elements
            root.Add(New XElement("Camera", New XAttribute("Device", elem.DeviceName), New XAttribute("Camera", elem.CameraName),
                                  New XAttribute("Name", elem.Name), New XAttribute("Enabled", elem.Enabled)))
        Next
        root.Save(m_FilePath)
    End Sub
End Class
