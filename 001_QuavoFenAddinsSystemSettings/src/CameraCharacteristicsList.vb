' Keeps a dictionary of camera characteristics keyed by camera name, built from the capture
' manager's device list, and tracks which entry is the active camera. Init saves the current
' entries, clears them, then rebuilds either a single placeholder entry or one entry per listed
' device, and finally picks the active camera. UpdateCameraList compares the current device list
' with the keys and calls Init only when they differ. Otherwise it re-picks the active camera when
' the active device changed. Save and Load forward to every entry.
Option Explicit On
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Capture.Manager

'''<summary> 
''' This class provides the list of cameras
''' </summary>
''' <remarks></remarks>
Public Class CameraCharacteristicsList
    Inherits Dictionary(Of String, CameraCharacteristics)
    Private _parent As McSystemSettings
    Private _app As McApplication
    Private _ActiveCamera As CameraCharacteristics
    Public Property ActiveCamera As CameraCharacteristics
        Get
            Return _ActiveCamera
        End Get
        Set(ByVal value As CameraCharacteristics)
            If _ActiveCamera IsNot value Then
                _ActiveCamera = value
            End If
        End Set
    End Property
    Public Sub New(ByVal app As McApplication)
        Me._app = app
        _parent = McSystemSettings.ThisAddin()
        Init()
    End Sub

    Private Function IsCaptureSupported() As Boolean
        ' Tests bit value 16 of the product tier, so a tier of 18 (16+2) gives True and a tier of
        ' 2 gives False.
        Return ((CInt(_app.Info.ProductTier) And 16) = 16)
    End Function

    Public Sub Save()
        For Each cameraCharacteristic As CameraCharacteristics In Values
            cameraCharacteristic.Save()
        Next
    End Sub

    Public Sub Load()
        For Each cameraCharacteristic As CameraCharacteristics In Values
            cameraCharacteristic.Load()
        Next
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so the result holds only the devices collected before the
    ''' failure and may be empty. activeDevice is set to the last kept device flagged active, or
    ''' left unchanged if none is.
    ''' </summary>
    Private Function FillCamerasList(ByRef activeDevice As IMcCaptureManagerDevice2) As List(Of IMcCaptureManagerDevice2)

        Dim l As IMcCaptureManagerDevices
        Dim list As New List(Of IMcCaptureManagerDevice2)
        Dim simulating As Boolean
        Dim simulationEnabled As Boolean

        Try
            l = McApplication.ThisApplication.GetOperator("CaptureManager").CaptureDevices

            ' If no camera is present and simulation is disabled -> skip the simulated camera
            Const simulatedCameraName As String = "Capture Simulation"
            For Each dev As IMcCaptureManagerDevice2 In l    ' VTx: use IMcCaptureManagerDevice2
                simulating = dev.Information.DeviceName.Contains(simulatedCameraName)
                simulationEnabled = McApplication.ThisApplication.Settings("QuavoFen.Addins.Capture", "Global").Get("EnableSimulation", False)
                ' A device whose name contains the simulation name is kept only when the
                ' EnableSimulation setting (default False) is on; all other devices are always
                ' kept.
                If simulationEnabled OrElse Not simulating Then
                    If dev.Information.ActiveDevice Then
                        activeDevice = dev
                    End If
                    list.Add(dev)
                End If
            Next
        Catch ex As Exception

        End Try

        Return list
    End Function
    ''' <summary>
    ''' Duplicate keys are ignored so the first entry wins, which avoids the exception
    ''' Dictionary.Add throws on an existing key.
    ''' </summary>
    Private Sub SafeAdd(ByVal key As String, ByVal camCharacteristics As CameraCharacteristics)
        'Protected to avoid multiple capability
        If Not ContainsKey(key) Then
            Add(key, camCharacteristics)
        End If
    End Sub
    Public Sub Init()

        ' Saving before Clear lets each entry persist its state before it is discarded.
        Save()
        Clear()

        If Not IsCaptureSupported() Then
            ' Add a fake camera
            Dim c As New CameraCharacteristics(Nothing)
            SafeAdd(c.CameraName, c)
        Else
            Dim activeDevice As IMcCaptureManagerDevice2 = Nothing
            Dim cameras As List(Of IMcCaptureManagerDevice2) = FillCamerasList(activeDevice)
            Dim cc As CameraCharacteristics

            For Each dev As IMcCaptureManagerDevice2 In cameras
                cc = New CameraCharacteristics(dev.Information)
                SafeAdd(cc.CameraName, cc)
            Next
        End If

        SetActiveCamera()
    End Sub

    ''' <summary>
    ''' Picks the first entry whose info reports an active device. An empty list gets a placeholder.
    ''' Otherwise a previous active camera whose name is still a key is re-bound to the current
    ''' instance, else the first entry in enumeration order is taken.
    ''' </summary>
    Public Sub SetActiveCamera()
        For Each cc As CameraCharacteristics In Values
            If Not cc.CameraInfo Is Nothing AndAlso cc.CameraInfo.ActiveDevice Then
                ActiveCamera = cc
                Return
            End If
        Next
        'No camera active? Set the first camera
        If Count = 0 Then
            ' Add a fake camera
            Dim c As New CameraCharacteristics(Nothing)
            SafeAdd(c.CameraName, c)
            ActiveCamera = c
            Return
        End If
        If ActiveCamera IsNot Nothing AndAlso ContainsKey(ActiveCamera.CameraName) Then
            ActiveCamera = Me(ActiveCamera.CameraName)
        Else
            For Each cc As CameraCharacteristics In Values
                ActiveCamera = cc
                Return
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns True if different from before
    ''' </summary>
    ''' <remarks></remarks>
    Public Function UpdateCameraList() As Boolean
        If Not IsCaptureSupported() Then
            Return False
        Else
            Dim activeDevice As IMcCaptureManagerDevice2 = Nothing
            Dim cameras As List(Of IMcCaptureManagerDevice2) = FillCamerasList(activeDevice)
            Dim bReset As Boolean = False
            ' A different count, or any device whose ExtendedName is not a key, forces a full
            ' rebuild.
            If cameras.Count = Count Then
                For Each dev As IMcCaptureManagerDevice2 In cameras
                    If Not ContainsKey(dev.Information.ExtendedName) Then
                        bReset = True
                        Exit For
                    End If
                Next
            Else
                bReset = True
            End If

            If bReset Then
                Init()
                Return True
            Else
                ' With no rebuild, True is still returned when the active device's name differs
                ' from the current ActiveCamera's name.
                If activeDevice IsNot Nothing AndAlso activeDevice.Information.ExtendedName <> ActiveCamera.CameraName Then
                    SetActiveCamera()
                    Return True
                End If
            End If
            Return False
        End If

    End Function
End Class
