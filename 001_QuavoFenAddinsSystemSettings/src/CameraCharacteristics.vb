' Holds one capture device's information together with its lens-to-calibration table, which is
' loaded from disk as soon as the object is built and written back by Save. Both Load and Save key
' the table's file on the device's extended name. A missing device (Nothing) is treated as the
' empty name, so CameraName, Load and Save all agree on "".
Option Explicit On
Imports QuavoFen.IQL.Capture.Manager

'''<summary> 
''' This class collects information relative to one camera, lens and dye
''' </summary>
''' <remarks></remarks>
Public Class CameraCharacteristics
    Public LensCalibrationList As LensCalibrations
    Public CameraInfo As McCaptureManagerDeviceInfo

    Public ReadOnly Property CameraName As String
        Get
            If CameraInfo Is Nothing Then
                Return ""
            Else
                Return CameraInfo.ExtendedName
            End If
        End Get
    End Property

    Public Sub New(ByVal Info As McCaptureManagerDeviceInfo)
        CameraInfo = Info
        LensCalibrationList = New LensCalibrations
        Load()
    End Sub


    ''' <summary>
    ''' Replaces the table's current contents with what is on disk; with no device the empty name
    ''' selects the shared default calibration file.
    ''' </summary>
    Public Sub Load()
        Dim camName As String = ""
        If Not CameraInfo Is Nothing Then
            camName = CameraInfo.ExtendedName
        End If
        LensCalibrationList.Load(camName)
    End Sub
    Public Sub Save()
        Dim camName As String = ""
        If Not CameraInfo Is Nothing Then
            camName = CameraInfo.ExtendedName
        End If
        LensCalibrationList.Save(camName)
    End Sub


End Class
