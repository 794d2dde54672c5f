''' <summary>
''' Holds the Voronoi map settings: map type, whether centres are shown, and which measurement to
''' take per object, all under keys prefixed "VoronoiMap". The constructor calls Reset, which loads
''' from a fresh McSettings on the running application, so a new instance holds the stored values or
''' the defaults CenterToCenter, shown centres and Area. Save writes the same three keys.
''' </summary>
Public Class VoronoiOptions
    Private spref As String = "VoronoiMap"
    Public Enum eMapType
        CenterToCenter
        EdgeToEdge
    End Enum
    Public Enum eMeasureType
        None
        Area
        MinDistance
    End Enum

    Public Property MapType As eMapType
    Public Property ShowCenters As Boolean
    Public Property MeasureObjects As eMeasureType

    Public Sub Reset()
        Dim MySettings As New IQL.Application.McSettings(IQL.Application.McApplication.ThisApplication)
        Load(MySettings)
    End Sub

    Public Sub New()
        Reset()
    End Sub

    Public Sub Load(ByVal MySettings As IQL.Application.McSettings)
        With MySettings
            MapType = .Get(spref & "MapType", eMapType.CenterToCenter)
            ShowCenters = .Get(spref & "ShowCenters", True)
            MeasureObjects = .Get(spref & "MeasureObjects", eMeasureType.Area)

        End With
    End Sub
    Public Sub Save(ByVal MySettings As IQL.Application.McSettings)

        With MySettings
            .Set(spref & "MapType", MapType)
            .Set(spref & "ShowCenters", ShowCenters)
            .Set(spref & "MeasureObjects", MeasureObjects)
        End With
    End Sub
End Class
