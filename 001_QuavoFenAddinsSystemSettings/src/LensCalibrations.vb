' Maps objective lenses to spatial calibrations for one camera, along with a remembered active
' lens, active dye and system calibration. These are persisted as text lines, each holding a
' comma-separated pair. Save writes one lens,calibration line per entry, then marker lines whose
' second field is a fixed tag. Load reads them back, resolving names through the global Lenses,
' Dyes and SpatialCalibsGlobal collections. SetCal and RemoveCalibration raise
' LensCalibrationChanged, while Load and Validate change the table without raising it.
Option Explicit On
Imports System.Collections.Generic

Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations

''' <summary>
''' This class maintains a dictionary of objective lenses vs. calibrations. It acts mostly as a container.
''' </summary>
''' <remarks></remarks>
Public Class LensCalibrations
    Private _coll As Dictionary(Of McLens, McSpatialCalib)
    Private _SystemCameraCalib As McSpatialCalib = Nothing
    Private _ActiveCameraLens As McLens
    Private _ActiveCameraDye As McDye
    Public Delegate Sub LensCalibrationChangedEventHandler(ByVal lens As McLens, ByVal newCal As McSpatialCalib)
    Public Event LensCalibrationChanged As LensCalibrationChangedEventHandler

    Private Const sActiveCameraLensName As String = "ActiveCameraLensName"
    Private Const sActiveCameraDyeName As String = "ActiveCameraDyeName"
    Private Const sSystemCameraCalibName As String = "SystemCameraCalibName"
    Private Const cLensCalibrationsPrefix As String = "LensCalibrations"

    ''' <summary>
    ''' When an active lens is set, reads and writes go to that lens's table entry, and a write
    ''' raises LensCalibrationChanged through SetCal. Only without an active lens is the standalone
    ''' field used.
    ''' </summary>
    Public Property SystemCameraCalib() As McSpatialCalib
        Get
            If ActiveCameraLens Is Nothing Then
                Return _SystemCameraCalib
            Else
                Return ActiveCameraLensCalibration
            End If
        End Get
        Set(ByVal value As McSpatialCalib)
            If ActiveCameraLens Is Nothing Then
                _SystemCameraCalib = value
            Else
                SetCal(ActiveCameraLens, value)
            End If
        End Set
    End Property

    Public Property ActiveCameraLens() As McLens
        Get
            Return _ActiveCameraLens
        End Get
        Set(ByVal value As McLens)
            _ActiveCameraLens = value
        End Set
    End Property

    Public Property ActiveCameraDye() As McDye
        Get
            Return _ActiveCameraDye
        End Get
        Set(ByVal value As McDye)
            _ActiveCameraDye = value
        End Set
    End Property


    Public ReadOnly Property ActiveCameraLensCalibration() As McSpatialCalib
        Get
            If Not ActiveCameraLens Is Nothing Then
                Return GetCal(ActiveCameraLens)
            End If

            Return Nothing
        End Get
    End Property

    Sub New()
        _coll = New Dictionary(Of McLens, McSpatialCalib)
    End Sub

    ''' <summary>
    ''' Any existing entry is removed before the add, so cal Nothing simply deletes it. The event
    ''' fires for every non-Nothing lens, even when nothing changed, while a Nothing lens returns
    ''' without an event.
    ''' </summary>
    Public Sub SetCal(ByVal lens As McLens, ByVal cal As McSpatialCalib)
        If lens Is Nothing Then
            Return
        End If

        If _coll.ContainsKey(lens) Then
            _coll.Remove(lens)
        End If

        If Not cal Is Nothing Then
            _coll.Add(lens, cal)
        End If


        RaiseEvent LensCalibrationChanged(lens, cal)
    End Sub
    Public Function GetCal(ByVal lens As McLens) As McSpatialCalib
        If lens Is Nothing Then
            Return Nothing
        End If

        If _coll.ContainsKey(lens) Then
            Return _coll(lens)
        End If

        Return Nothing
    End Function

    Public Sub RemoveCalibration(ByVal calib As McSpatialCalib)
        ' Loops over a copy so entries can be removed without breaking the dictionary's
        ' enumerator. Every lens mapped to this same calibration instance is removed, with one
        ' event each.
        For Each kvp As KeyValuePair(Of McLens, McSpatialCalib) In New List(Of KeyValuePair(Of McLens, McSpatialCalib))(_coll)
            If kvp.Value Is calib Then
                _coll.Remove(kvp.Key)
                RaiseEvent LensCalibrationChanged(kvp.Key, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drops entries whose lens name the given collection no longer resolves. Removal happens in a
    ''' second pass because keys can't be removed while they are being enumerated.
    ''' </summary>
    Public Sub Validate(ByVal lenses As McLenses)
        If lenses Is Nothing Then
            Return
        End If

        Dim cnt As Integer = _coll.Count
        Dim toRemove As New List(Of McLens)
        Dim key As McLens
        For Each key In _coll.Keys
            If lenses(key.Name) Is Nothing Then
                'No longer valid
                toRemove.Add(key)
            End If
        Next
        Dim k2 As McLens
        For Each k2 In toRemove
            _coll.Remove(k2)
        Next

    End Sub
    Private Function GetDyeKey(ByVal d As McDye) As String
        ' Combines the name with the emission wavelength converted by CInt, which rounds; e.g. dye
        ' "X" at 519.6 gives "X_520".
        Dim s As String = String.Format("{0}_{1}", d.Name, CInt(d.EmissionWavelength))

        Return s
    End Function

    ''' <summary>
    ''' Commas separate the two fields of a line, so commas inside names are stored as "|". Reading
    ''' turns every "|" back into a comma, including any "|" that was in the original name.
    ''' </summary>
    Private Function ReplaceCommas(ByVal s As String) As String
        Return s.Replace(",", "|")
    End Function

    Private Function RestoreCommas(ByVal s As String) As String
        Return s.Replace("|", ",")
    End Function

    Private Function CreatePair(ByVal a As String, ByVal b As String) As String
        Return ReplaceCommas(a) & "," & ReplaceCommas(b)
    End Function

    ''' <summary>
    ''' Example: CreatePair("10x, Plan", "Cal") writes "10x| Plan,Cal", which splits into "10x|
    ''' Plan" and "Cal" and is restored to "10x, Plan".
    ''' </summary>
    Private Function SplitPair(ByVal str As String) As String()
        Dim arr As String()
        Dim upper As Integer
        Dim i As Integer

        arr = str.Split(","c)
        upper = arr.GetUpperBound(0)
        For i = 0 To upper
            arr(i) = RestoreCommas(arr(i))
        Next i

        Return arr
    End Function
    ''' <summary>
    ''' With bCameraElseFileName False the argument is used as the full path. CreateText overwrites
    ''' the file. Table entries come first, followed by the active-lens, dye and system-calibration
    ''' markers, each written only when set.
    ''' </summary>
    Public Sub Save(ByVal CameraName As String, Optional ByVal bCameraElseFileName As Boolean = True)
        Dim fileName As String = ""
        If bCameraElseFileName Then
            fileName = GetFileName(CameraName)
        Else
            fileName = CameraName
        End If
        Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(fileName)
        Dim s As String = ""
        For Each key As McLens In _coll.Keys
            Dim cal As McSpatialCalib = _coll(key)
            s = CreatePair(key.Name, cal.Name)
            sw.WriteLine(s)
        Next
        If Not ActiveCameraLens Is Nothing Then
            s = CreatePair(ActiveCameraLens.Name, sActiveCameraLensName)
            sw.WriteLine(s)
        End If

        If Not ActiveCameraDye Is Nothing Then
            s = CreatePair(GetDyeKey(ActiveCameraDye), sActiveCameraDyeName)
            sw.WriteLine(s)
        End If

        ' Goes through the property, so with an active lens this records that lens's table
        ' calibration rather than the standalone one.
        If Not SystemCameraCalib Is Nothing Then
            s = CreatePair(SystemCameraCalib.Name, sSystemCameraCalibName)
            sw.WriteLine(s)
        End If
        sw.Close()
    End Sub

    ''' <summary>
    ''' The prefix, name and ".txt" are joined, and each invalid file-name character becomes "_".
    ''' For example, "Cam:1" gives "LensCalibrationsCam_1.txt" on Windows, placed in the
    ''' application's calibrations folder.
    ''' </summary>
    Private Function GetFileName(ByVal CameraName As String) As String
        Dim app As McApplication = McApplication.ThisApplication
        Dim fileName As String = cLensCalibrationsPrefix & CameraName & ".txt"
        Dim usedName As String = fileName
        Dim c As Char
        For Each c In System.IO.Path.GetInvalidFileNameChars
            usedName = usedName.Replace(c.ToString(), "_")
        Next
        Dim full As String = System.IO.Path.Combine(app.Path(mcPathType.mcPathTypeCalibrations), usedName)
        Return full
    End Function
    ''' <summary>
    ''' Linear search returning the first dye whose key matches, or Nothing.
    ''' </summary>
    Private Function FindDye(ByVal key As String) As McDye
        For Each d As McDye In Dyes
            If GetDyeKey(d) = key Then
                Return d
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The active lens is cleared before SystemCameraCalib is set to Nothing, so the property
    ''' setter resets the standalone field rather than going to SetCal.
    ''' </summary>
    Public Sub Load(ByVal CameraName As String, Optional ByVal bCamElseFile As Boolean = True)
        _coll.Clear()

        ActiveCameraLens = Nothing
        ActiveCameraDye = Nothing
        SystemCameraCalib = Nothing

        Dim fileName As String = ""
        If bCamElseFile Then
            fileName = GetFileName(CameraName)
        Else
            fileName = CameraName
        End If

        ' A named camera without its own file falls back to the default unnamed file, so a new
        ' camera starts from the shared calibrations.
        If Not String.IsNullOrEmpty(CameraName) AndAlso Not System.IO.File.Exists(fileName) Then
            fileName = GetFileName("")
        End If
        If System.IO.File.Exists(fileName) Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(fileName)
            Dim s As String = sr.ReadLine
            ' Reading stops at end of file or at the first empty line.
            While Not s Is Nothing AndAlso s.Length > 0
                Dim cal As McSpatialCalib
                Dim lens As McLens
                Dim arr As String() = SplitPair(s)
                lens = Nothing
                cal = Nothing
                ' An exception from a lookup, or from a line with no comma (arr(1) out of range),
                ' leaves that line unused. Marker lines leave cal Nothing, so they never enter the
                ' table.
                Try
                    lens = Lenses.Item(arr(0))
                    If arr(1) = sActiveCameraLensName Then
                        ActiveCameraLens = Lenses.Item(arr(0))
                    ElseIf arr(1) = sActiveCameraDyeName Then
                        ActiveCameraDye = FindDye(arr(0))
                    ElseIf arr(1) = sSystemCameraCalibName Then
                        ' Save writes the active-lens line before this one, so when a lens is
                        ' already active this assignment goes through SetCal into that lens's
                        ' entry and raises the event.
                        SystemCameraCalib = SpatialCalibsGlobal.Item(arr(0))
                    Else
                        cal = SpatialCalibsGlobal.Item(arr(1))
                    End If
                Catch ex As Exception
                End Try
                ' When a lens appears more than once, the first calibration read for it is kept.
                If Not lens Is Nothing AndAlso Not cal Is Nothing Then
                    If Not _coll.ContainsKey(lens) Then
                        _coll.Add(lens, cal)
                    End If
                End If
                s = sr.ReadLine
            End While
            sr.Close()
        End If
    End Sub
End Class
