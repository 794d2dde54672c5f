' Provides shared, lazily created references to the application's lenses, dyes, lens library,
' spatial calibrations and camera list, plus helpers that turn lenses, dyes and calibrations into
' icons. Each shared property fills its private field from McApplication.ThisApplication on first
' read and loads its collection from an XML file whose path comes from the GetDefault functions.
' When reading, those functions prefer the user info folder and fall back to the application's
' Resources folder. Because each field is assigned before its file is opened, a failed load is not
' retried on later reads. The image, selection and script-variable helpers all work against these
' cached collections.
#Region "Imports"
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Reflection
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.Addins.SCalibration
Imports System.IO
Imports QuavoFen.Controls.Common.Vb
#End Region

Friend Module Globals

#Region "Declarations"
    ''' <summary>
    ''' Cached collections stay Nothing until the matching property below first reads them, and
    ''' nothing in this module sets them back to Nothing.
    ''' </summary>
    Private g_pLenses As McLenses
    Private g_pDyes As McDyes
    Private g_pLensLibrary As McLenses

#End Region


#Region "Defaults"
    Public Const cLensesFileName As String = "Lenses.xml"
    Public Const cDyesFileName As String = "Dyes.xml"

    ''' <summary>
    ''' Cache for SpatialCalibsGlobal; while it is Nothing, the next read repeats the add-in startup
    ''' call.
    ''' </summary>
    Private _spatialCalibsGlobal As McSpatialCalibs = Nothing

    ''' <summary>
    ''' Created on first read of CameraList, from the running application.
    ''' </summary>
    Private WithEvents _cameraList As CameraCharacteristicsList
    Public ReadOnly Property CameraList As CameraCharacteristicsList
        Get
            If _cameraList Is Nothing Then
                _cameraList = New CameraCharacteristicsList(McApplication.ThisApplication)
            End If
            Return _cameraList
        End Get
    End Property

    ''' <summary>
    ''' An empty CameraName, or one the camera list does not contain, falls back to the active
    ''' camera. A misspelled name therefore quietly returns the active camera's calibrations.
    ''' </summary>
    Public ReadOnly Property LensCals(Optional ByVal CameraName As String = "") As LensCalibrations
        Get
            If Not String.IsNullOrEmpty(CameraName) AndAlso CameraList.ContainsKey(CameraName) Then
                Return CameraList(CameraName).LensCalibrationList
            Else
                Return CameraList.ActiveCamera.LensCalibrationList
            End If

        End Get
    End Property

    Public ReadOnly Property SpatialCalibsGlobal() As McSpatialCalibs
        Get
            If _spatialCalibsGlobal Is Nothing Then
                ' The field is assigned before the startup call, so the startup call runs only on
                ' the first read.
                _spatialCalibsGlobal = McApplication.ThisApplication.SpatialCalibs
                'perform the SCalibration global setup so the  
                'SpatialCalibration.Commands.GetSystemCalibration command works without triggering another setup function on McSpatialCalibration.
                Call McSCalibration.ThisAddin.OnStartupComplete(Nothing)
            End If
            Return _spatialCalibsGlobal
        End Get
    End Property

    ''' <summary>
    ''' With bReadElseWrite True and no Dyes.xml in the user info folder, the Resources copy is
    ''' returned for reading. With False, the user path is always returned, so saves go to the user
    ''' folder.
    ''' </summary>
    Public Function GetDefaultDyesFileName(ByVal bReadElseWrite As Boolean) As String
        Dim app As McApplication = McApplication.ThisApplication
        Dim sFileName As String = Path.Combine(app.Path(mcPathType.mcUserInfoPath), cDyesFileName)
        If bReadElseWrite AndAlso Not File.Exists(sFileName) Then
            sFileName = System.IO.Path.Combine(System.IO.Path.Combine(app.Path(mcPathType.mcAppPath), "Resources"), cDyesFileName)
        End If
        Return sFileName
    End Function
    ''' <summary>
    ''' Same read/write path choice as GetDefaultDyesFileName, for Lenses.xml.
    ''' </summary>
    Public Function GetDefaultLensFileName(ByVal bReadElseWrite As Boolean) As String
        Dim app As McApplication = McApplication.ThisApplication
        Dim sFileName As String = System.IO.Path.Combine(app.Path(mcPathType.mcUserInfoPath), cLensesFileName)
        If bReadElseWrite AndAlso Not System.IO.File.Exists(sFileName) Then
            sFileName = System.IO.Path.Combine(System.IO.Path.Combine(app.Path(mcPathType.mcAppPath), "Resources"), cLensesFileName)
        End If
        Return sFileName
    End Function

    ''' <summary>
    ''' Always returns the Resources path, even when the file is missing; a missing file only
    ''' produces a log entry.
    ''' </summary>
    Public Function GetDefaultLensLibFileName() As String
        Dim app As McApplication = McApplication.ThisApplication
        Dim sFileName As String = System.IO.Path.Combine(System.IO.Path.Combine(app.Path(mcPathType.mcAppPath), "Resources"), "LensLibrary.xml")
        If Not System.IO.File.Exists(sFileName) Then
            app.Log.WriteEntry("Could not open " & sFileName)
        End If
        Return sFileName
    End Function
#End Region

    Public ReadOnly Property Lenses() As McLenses
        Get
            If g_pLenses Is Nothing Then
                g_pLenses = McApplication.ThisApplication.Lenses
                Try
                    ' Unlike Dyes and LensLibrary, this opens the file without first checking
                    ' Count.
                    g_pLenses.Open(GetDefaultLensFileName(True))
                Catch ex As Exception
                    ' On failure the exception is logged and the collection is still cached and
                    ' returned, as loaded so far.
                    My.Application.Log.WriteException(ex)
                End Try
            End If
            Return g_pLenses
        End Get
    End Property

    Public ReadOnly Property Dyes() As McDyes
        Get
            If g_pDyes Is Nothing Then
                g_pDyes = McApplication.ThisApplication.Dyes
                ' The file is opened only when the application's dye collection is still empty.
                If g_pDyes.Count = 0 Then
                    Try
                        g_pDyes.Open(GetDefaultDyesFileName(True))
                    Catch ex As Exception
                        My.Application.Log.WriteException(ex)
                    End Try
                End If
            End If
            Return g_pDyes
        End Get
    End Property

    Public ReadOnly Property LensLibrary() As McLenses
        Get
            If g_pLensLibrary Is Nothing Then
                g_pLensLibrary = McApplication.ThisApplication.LensLibrary
                If g_pLensLibrary.Count = 0 Then
                    ' There is no Try here, so an Open failure reaches the caller. The field is
                    ' already set, though, so the next read returns the collection without
                    ' reopening it.
                    g_pLensLibrary.Open(GetDefaultLensLibFileName)
                End If
            End If
            Return g_pLensLibrary
        End Get
    End Property

    Public Function GetLensColor(ByVal lens As McLens) As Color
        ' A negative ColorKey means the lens has no color. Any other value is read as an OLE
        ' color, so for example 255 gives red.
        If lens Is Nothing OrElse lens.ColorKey < 0 Then
            Return Color.Transparent
        Else
            Return ColorTranslator.FromOle(lens.ColorKey)
        End If
    End Function

    Public Function GetDyeIcon(ByVal dye As McDye, Optional ByVal bSmall As Boolean = True) As Bitmap
        Dim im As Image = My.Resources.Image_Tint_32

        If Not dye Is Nothing Then
            ' Dye.Tint is read as an OLE color value, the same way as a lens ColorKey.
            Dim col As Color = ColorTranslator.FromOle(dye.Tint)

            If Not col = Color.Transparent Then
                ' Draws a 24x24 square in the tint color inside a fresh 32x32 bitmap, leaving a
                ' 4-pixel margin. Without a dye, the resource tint image is used instead.
                im = New Bitmap(32, 32)
                Dim g As Graphics = Graphics.FromImage(im)
                With g
                    Using br As New SolidBrush(col)
                        .FillRectangle(br, New Rectangle(4, 4, 24, 24))
                    End Using
                End With
                g.Dispose()
            End If
        End If

        If bSmall Then
            ' The 32x32 image is scaled to 16x16 for small icons.
            Return Controls.Common.Vb.Common.ResizeBitmap(CType(im, Bitmap), 16, 16)
        Else
            Return CType(im, Bitmap)
        End If
    End Function

    Public Function GetLensIcon(ByVal lens As McLens, Optional ByVal bSmall As Boolean = True) As Bitmap
        Dim m_img As Image = My.Resources.lens_32

        Dim col As Color = GetLensColor(lens)

        If Not col = Color.Transparent Then
            ' Paints a 22x7 band at (5,8) of the lens image in the lens color. A lens with no
            ' color keeps the plain image.
            Dim g As Graphics = Graphics.FromImage(m_img)
            With g
                Using br As New SolidBrush(col)
                    .FillRectangle(br, New Rectangle(5, 8, 22, 7))
                End Using
            End With
            g.Dispose()
        End If
        If bSmall Then
            Return Common.ResizeBitmap(CType(m_img, Bitmap), 16, 16)
        Else
            Return CType(m_img, Bitmap)
        End If
    End Function

    ''' <summary>
    ''' Returns False (the Boolean default) when t is Nothing or the reference flag is clear. The
    ''' ByRef argument is never assigned.
    ''' </summary>
    Public Function IsRefCal(ByRef t As McSpatialCalib) As Boolean
        If Not t Is Nothing Then
            If (t.Flags And mcCalibrationFlags.mcCalibrationFlagRef) <> 0 Then
                Return True
            End If
        End If
    End Function

    Public Function IsSysCal(ByRef t As McSpatialCalib) As Boolean
        ' Compares by reference with the active camera's system calibration, because LensCals is
        ' read without a camera name.
        Return Globals.LensCals.SystemCameraCalib Is t
    End Function

    Public Function GetCalBitmap(ByRef t As McSpatialCalib) As Bitmap
        ' Chooses one of four icons: reference plus system, reference only, system only, or
        ' normal.
        If IsRefCal(t) Then
            If IsSysCal(t) Then
                Return My.Resources.sb_RefSys2
            Else
                Return My.Resources.sb_ref2
            End If
        ElseIf IsSysCal(t) Then
            Return My.Resources.sb_Sys2
        Else
            Return My.Resources.sb_normal2
        End If
    End Function

    Public Function IsLensSelected(ByVal Lens As McLens) As Boolean
        If Lens Is Nothing Then
            Return False
        Else
            ' Matching is by name through the shared Lenses collection, not by object identity, so
            ' a different lens with the same name counts as selected.
            Return Not Globals.Lenses(Lens.Name) Is Nothing
        End If
    End Function

    Public Function RemoveLensFromSelected(ByVal lens As QuavoFen.IQL.Microscopy.Info.McLens) As Boolean
        ' Returns True only when the lens was found by name and removed from the shared
        ' collection.
        If IsLensSelected(lens) Then
            Globals.Lenses.Remove(lens.Name)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' removes the lens properties from an image
    ''' </summary>
    Public Sub RemoveLens(ByVal im As McImage)
        If im Is Nothing Then
            Return
        End If
        ' A throwaway lens is made only so RemoveProperties can be called on the image; it is
        ' never added to the shared Lenses.
        Dim temp As New McLensesClass
        Dim templens As McLens = temp.Add("temp")
        templens.RemoveProperties(im)
    End Sub

    Public Sub RemoveDye(ByVal im As McImage)
        If im Is Nothing Then
            Return
        End If
        Dim temp As New McDyesClass
        ' Uses a throwaway dye the same way; the tint is removed from the image before the dye
        ' properties.
        Dim templens As McDye = temp.Add("temp")
        templens.RemoveTint(im)
        templens.RemoveProperties(im)

    End Sub

    Public Function CheckUniqueName(ByVal calibs As IQL.Calibrations.McSpatialCalibs, ByVal Ind As Short, ByVal sName As String) As String
        'this function is redundant.
        Return SCalibration.McSCalibration.CheckUniqueName(calibs, Ind, sName)
    End Function
    ' CheckLensVariable checks if the argument lens has a variable name in the active script scope. If not, it defines
    ' a new variable and returns true on success. If the variable name already exists, it does nothing and returns true.
    ' if creation of  a new lens variable under a name that is unique in the script's lens variable name space failed,
    ' it returns false.
    Public Function CheckLensVariable(ByVal app As McApplication, ByVal lens As McLens) As Boolean
        ' A missing lens needs no variable, so it counts as success.
        If lens Is Nothing Then
            Return True
        End If

        ' check if lens is in active script's variable space:
        If Not app.ActiveScript Is Nothing Then
            Dim existingLens As McVariable = Nothing
            ' Without an active script nothing is defined and the function returns True.
            Dim LensVars As McVariables = app.ActiveScript.GetVariables(McCommand.VariableScope.mcMicroscopyLens)
            ' Looks for an existing lens variable holding this lens object with type McLens.
            existingLens = LensVars.Find(lens, GetType(McLens))
            LensVars = Nothing
            If existingLens Is Nothing Then
                ' need to define lens var under a unique name:
                Dim DefLensVar As DefineLensVarCommand = New DefineLensVarCommand
                ' The command receives the lens name, and success is judged by the command
                ' returning a non-Nothing output.
                DefLensVar.Input.Value = lens.Name
                DefLensVar.Execute()
                Return Not DefLensVar.Output.Value Is Nothing
            End If
        End If
        Return True
    End Function
End Module
