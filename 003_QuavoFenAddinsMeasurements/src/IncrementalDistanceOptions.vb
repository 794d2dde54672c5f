' Holds the settings for incremental distance measurement under keys prefixed
' "IncrementalDistance". An instance can be filled from the application's current settings,
' rebuilt from a byte buffer, or copied from another instance. ToArray and the byte-buffer
' constructor form a round trip: Save fills a fresh McSettings, which is serialized through a
' MemoryStream and later loaded back the same way.
Imports QuavoFen.IQL.Application

Public Class IncrementalDistanceOptions
    ''' <summary>
    ''' Prefix added to every key, so StepSize is stored as "IncrementalDistanceStepSize" and does
    ''' not clash with other options in the same store.
    ''' </summary>
    Private spref As String = "IncrementalDistance"

    Public Property StepSize As Double
    Public Property DistanceType As eIncrDistType
    Public Property AutoAngle As Boolean
    Public Property Angle As Double
    Public Property HideBaseLines As Boolean
    Public Property CalibratedStepSize As Boolean

    ''' <summary>
    ''' Builds a new McSettings on the running application and loads from it, overwriting all six
    ''' properties with stored values or defaults.
    ''' </summary>
    Public Sub Reset()
        Dim MySettings As New IQL.Application.McSettings(McApplication.ThisApplication)
        Load(MySettings)
    End Sub

    Public Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' Rebuilds the options from bytes produced by ToArray. GetUpperBound(0) + 1 equals the buffer
    ''' length, so the whole buffer is written to the stream.
    ''' </summary>
    Public Sub New(ByVal buffer() As Byte)
        Dim MySettings As New IQL.Application.McSettings(McApplication.ThisApplication)

        Dim mo As New IO.MemoryStream
        mo.Write(buffer, 0, buffer.GetUpperBound(0) + 1)
        ' Rewinds the stream, because after Write the position is at the end and McSettings.Load
        ' would otherwise start reading there.
        mo.Position = 0
        MySettings.Load(mo)
        Load(MySettings)

    End Sub

    ''' <summary>
    ''' Copies the six values from another instance directly, without calling Reset, so no settings
    ''' store is read.
    ''' </summary>
    Public Sub New(ByVal opt As IncrementalDistanceOptions)

        With opt
            StepSize = .StepSize
            Angle = .Angle
            AutoAngle = .AutoAngle
            DistanceType = .DistanceType
            HideBaseLines = .HideBaseLines
            CalibratedStepSize = .CalibratedStepSize
        End With
    End Sub

    Public Sub Load(ByVal MySettings As IQL.Application.McSettings)

        With MySettings
            ' Falls back to step size 3, automatic angle, hidden base lines, BaseToPerim distance
            ' type and an uncalibrated step size.
            StepSize = .Get(spref & "StepSize", 3)
            AutoAngle = .Get(spref & "AutoAngle", True)
            Angle = .Get(spref & "Angle", 0)
            HideBaseLines = .Get(spref & "HideBaseLines", True)
            DistanceType = .Get(spref & "DistanceType", eIncrDistType.BaseToPerim)
            CalibratedStepSize = .Get(spref & "CalibratedStepSize", False)
        End With
    End Sub

    Public Sub Save(ByVal MySettings As IQL.Application.McSettings)

        With MySettings
            .Set(spref & "StepSize", StepSize)
            .Set(spref & "AutoAngle", AutoAngle)
            .Set(spref & "Angle", Angle)
            .Set(spref & "DistanceType", DistanceType)
            .Set(spref & "HideBaseLines", HideBaseLines)
            .Set(spref & "CalibratedStepSize", CalibratedStepSize)
        End With
    End Sub

    ''' <summary>
    ''' Serializes the current values by saving them into a fresh McSettings and writing that to a
    ''' memory stream; the result is meant for the byte-buffer constructor.
    ''' </summary>
    Public Shadows Function ToArray() As Byte()
        Dim MySettings As New IQL.Application.McSettings(McApplication.ThisApplication)
        Save(MySettings)
        Dim mo As New IO.MemoryStream
        MySettings.Save(mo)
        Return mo.ToArray
    End Function


End Class
