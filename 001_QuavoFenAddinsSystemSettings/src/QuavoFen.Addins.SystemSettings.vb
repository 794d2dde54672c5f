Imports System.Runtime.InteropServices
Imports System.IO
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Microscopy.Info
Imports System.Drawing

''' <summary>
''' Add-in that keeps the lenses, dyes and lens calibrations of the imaging system.
''' </summary>
Public Class McSystemSettings
    Implements Extensibility.IDTExtensibility2
    Implements QuavoFen.IQL.Application.IRibbonExtensibility


    '\ Internal Variables
    ''' <summary>
    ''' The instance of this add-in while it is connected.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _thisAddin As McSystemSettings = Nothing

    '\ Properties
    ''' <summary>
    ''' Spatial calibrations of the application. When one of them is closed, it is removed from the lens calibrations.
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents l_SpatialCalibs As McSpatialCalibs

    ''' <summary>
    ''' Required by IDTExtensibility2; nothing to do here.
    ''' </summary>
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    ''' <summary>
    ''' Returns the instance of this add-in, or Nothing if it is not connected.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function ThisAddin() As McSystemSettings
        ' Nothing before OnConnection and after OnDisconnection.
        Return _thisAddin
    End Function

    Public Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As Extensibility.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        _thisAddin = Me
        AddHandler McApplication.ThisApplication.BeforeImportSettings, AddressOf BeforeImportSettings
        AddHandler McApplication.ThisApplication.ImportSettings, AddressOf ImportSettings
        ' Throws InvalidCastException if the application is not an McEngineWrapper. Assigning
        ' this WithEvents field is what connects the Close handler below.
        l_SpatialCalibs = CType(McApplication.ThisApplication, McEngineWrapper).SpatialCalibs
        ' The lens panel runs "Microscopy.Lens.DeleteAll" by name; this add-in's handler does the work.
        Dim deleteAll As New McCommand()
        AddHandler deleteAll.Executed, AddressOf OnDeleteAllLenses
        McApplication.ThisApplication.Commands.Register("Microscopy.Lens.DeleteAll", deleteAll)
    End Sub

    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' Lenses and dyes are written on every disconnect, before the instance is cleared, so
        ' edits made during the session are kept.
        Globals.Lenses.Save(Globals.GetDefaultLensFileName(False))
        Globals.Dyes.Save(Globals.GetDefaultDyesFileName(False))
        RemoveHandler McApplication.ThisApplication.BeforeImportSettings, AddressOf BeforeImportSettings
        RemoveHandler McApplication.ThisApplication.ImportSettings, AddressOf ImportSettings
        _thisAddin = Nothing
        ' Setting the WithEvents field to Nothing detaches the Close handler.
        l_SpatialCalibs = Nothing
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        ' Count is read only for the side effect of touching Lenses and Dyes at startup. The
        ' value is discarded.
        Dim count As Integer = Globals.Lenses.Count
        count = Globals.Dyes.Count
    End Sub

    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements QuavoFen.IQL.Application.IRibbonExtensibility.GetCustomUI
        Return My.Resources.Ribbon
    End Function

    Public Function GetLensIcon(ByVal lens As McLens, Optional ByVal bSmall As Boolean = True) As Bitmap
        Return Globals.GetLensIcon(lens, bSmall)
    End Function

    'Sent when Active Lens is activated
    Public Event ActivateLens As ActivateLensEventHandler
    Public Delegate Sub _
    ActivateLensEventHandler(ByVal lens As McLens)

    'For sending requests for getting the active lens through event 
    Public Event GetActiveLens As GetActiveLensEventHandler
    ''' <summary>
    ''' ByRef so that a handler can fill in the lens. If no handler sets it, the caller gets
    ''' back the value it passed in.
    ''' </summary>
    Public Delegate Sub _
    GetActiveLensEventHandler(ByRef lens As McLens)

    'Sent when lens has changed, e.g new created, copied, deleted etc..
    Public Event UpdateControls As UpdateControlsEventHandler
    Public Delegate Sub _
    UpdateControlsEventHandler()


    Public Event LensListChanged As LensListChangedEventHandler
    Public Delegate Sub _
     LensListChangedEventHandler()

    ''' <summary>
    ''' Raises the ActivateLens event, invoked when the Active Lens has been changed.
    ''' </summary>
    ''' <param name="lens"></param>
    ''' <remarks></remarks>
    Public Sub OnActivateLens(ByVal lens As McLens)
        RaiseEvent ActivateLens(lens)
    End Sub
    ''' <summary>
    ''' Event that can be raised if the contents of property grids should be retrieved because
    ''' of changes that are not necessarily caused by this Add-in.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnUpdateControls()
        RaiseEvent UpdateControls()
    End Sub

    ''' <summary>
    '''  Raises the LensListChanged event, e.g new created, copied, deleted etc.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnLensListChanged()
        RaiseEvent LensListChanged()
    End Sub


    ''' <summary>
    '''  Raises the GetActiveLens event to request the Active Lens.
    ''' </summary>
    ''' <param name="lens"></param>
    ''' <remarks></remarks>
    Public Sub OnGetActiveLens(ByRef lens As McLens)
        RaiseEvent GetActiveLens(lens)
    End Sub

    ''' <summary>
    ''' Lens Calibrations of the given camera (the system camera if CameraName is "").
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LensCalibs(Optional ByVal CameraName As String = "") As LensCalibrations
        Get
            Return Globals.LensCals(CameraName)
        End Get
    End Property


    ''' <summary>
    ''' Deletes all lenses and deactivates the active lens.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnDeleteAllLenses(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Globals.Lenses Is Nothing Then
            'delete all lenses from file
            Globals.Lenses.RemoveAll()
            ' Subscribers to ActivateLens must accept Nothing, which is how this deactivates
            ' the lens and dye.
            OnActivateLens(Nothing) 'inactivate dye and lens

        End If
    End Sub


    ''' <summary>
    ''' If a spatial calibration is removed, remove the calibration from the LensCalibrations of the system camera.
    ''' </summary>
    ''' <param name="Calib">The <see cref="T:McSpatialCalib"></see> that will be removed.</param>
    ''' <remarks></remarks>
    Private Sub l_SpatialCalibs_Close(ByVal Calib As QuavoFen.IQL.Calibrations.McSpatialCalib) Handles l_SpatialCalibs.Close
        ' Always removes the calibration from the system camera's calibrations, whichever
        ' camera used it.
        LensCalibs("").RemoveCalibration(Calib)
    End Sub

    Public Event ActiveCameraChanged()

    ''' <summary>
    ''' Update the camera list and sends an event, if the list was changed on an active camera.
    '''
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateCameras()
        ' The event fires only when UpdateCameraList reports a change.
        If Globals.CameraList.UpdateCameraList Then
            RaiseEvent ActiveCameraChanged()
        End If
    End Sub
    Private Sub BeforeImportSettings(ByVal sender As Object, ByVal args As McApplication.ImportSettingsArgs)
        ' The file name is appended directly, so OldPath must end with a path separator.
        Dim oldFilePath As String = args.OldPath(mcPathType.Settings) & "Lenses.xml"
        If My.Computer.FileSystem.FileExists(oldFilePath) Then
            ' The category is offered only when the old Lenses.xml exists. LensCalibrations
            ' files alone do not make it appear.
            args.Categories.Add(My.Resources.Lenses)
        End If
    End Sub

    Private Sub ImportSettings(ByVal sender As Object, ByVal args As McApplication.ImportSettingsArgs)
        If args.Categories.Contains(My.Resources.Lenses) Then
            Try
                Dim oldFilePath As String = args.OldPath(mcPathType.Settings) & "Lenses.xml"
                If My.Computer.FileSystem.FileExists(oldFilePath) Then
                    ' Overwrites any Lenses.xml already at the new location.
                    My.Computer.FileSystem.CopyFile(oldFilePath, args.NewPath(mcPathType.Settings) & "Lenses.xml", True)
                    ' The running list takes the imported lenses, so they show now and are not written over on exit.
                    Globals.Lenses.RemoveAll()
                    Globals.Lenses.Open(args.NewPath(mcPathType.Settings) & "Lenses.xml")
                End If
                ' LensCalibrations files are copied even when Lenses.xml was absent. GetFiles
                ' throws if the old folder is missing.
                Dim oldFiles() As String = Directory.GetFiles(args.OldPath(mcPathType.Settings), "LensCalibrations*")
                For Each oldFile As String In oldFiles
                    Dim fileName As String = IO.Path.GetFileName(oldFile)
                    My.Computer.FileSystem.CopyFile(oldFile, args.NewPath(mcPathType.Settings) & fileName, True)
                Next
                Globals.CameraList.Load()
                RaiseEvent ActiveCameraChanged()

            Catch ex As Exception
                ' Any failure is logged and swallowed. Files copied before the failure stay
                ' copied.
                My.Application.Log.WriteException(ex)
            End Try
        End If
    End Sub
End Class
