' Holds the layout settings for an image of sorted objects: background, gaps, image and cell
' sizes, and object orientation. They are stored under keys prefixed "SortedObjects". The
' constructor keeps the owning McMMOptions and then calls Reset, so every new instance starts from
' the application's stored values or from the defaults in Load.
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application


Public Class SortedObjectImageOptions
    ''' <summary>
    ''' Key prefix, so for example GapSizeX is stored as "SortedObjectsGapSizeX".
    ''' </summary>
    Private spref As String = "SortedObjects"
    Private parent As McMMOptions

    Public Property BackgAuto() As Boolean
    Public Property BackgColor() As Color
    Public Property GapSizeX() As Integer
    Public Property GapSizeY() As Integer
    ''' <summary>
    ''' Each Auto flag is paired with an explicit size, and both are saved, so the explicit size is
    ''' kept even while its Auto flag is on.
    ''' </summary>
    Public Property ImageWidthAuto() As Boolean
    Public Property ImageWidth() As Integer
    Public Property ImageHeightAuto() As Boolean
    Public Property ImageHeight() As Integer
    Public Property CellSizeAuto() As Boolean
    Public Property CellSizeFixed() As Boolean
    Public Property CellWidth() As Integer
    Public Property CellHeight() As Integer
    ''' <summary>
    ''' Stored through Set as an enum value; Load falls back to AsIs.
    ''' </summary>
    Public Enum eObjectOrientation
        AsIs
        Vertical
        Horizontal
    End Enum
    Public Property ObjectOrientation() As eObjectOrientation

    ''' <summary>
    ''' The owner must be supplied at construction; Reset then fills every property before the
    ''' object is used.
    ''' </summary>
    Public Sub New(ByVal par As McMMOptions)
        parent = par
        Reset()
    End Sub
    ''' <summary>
    ''' Writes all thirteen values, and each key must match the one read in Load for the round trip
    ''' to hold.
    ''' </summary>
    Public Sub Save(ByVal MySettings As IQL.Application.McSettings)

        With MySettings
            .Set(spref & "BackgAuto", BackgAuto)
            .Set(spref & "GapSizeX", GapSizeX)
            .Set(spref & "GapSizeY", GapSizeY)
            .Set(spref & "BackgColor", BackgColor)

            .Set(spref & "ImageWidthAuto", ImageWidthAuto)
            .Set(spref & "ImageWidth", ImageWidth)
            .Set(spref & "ImageHeightAuto", ImageHeightAuto)
            .Set(spref & "ImageHeight", ImageHeight)

            .Set(spref & "CellSizeAuto", CellSizeAuto)
            .Set(spref & "CellWidth", CellWidth)
            .Set(spref & "CellHeight", CellHeight)
            .Set(spref & "CellSizeFixed", CellSizeFixed)
            .Set(spref & "ObjectOrientation", ObjectOrientation)
        End With
    End Sub
    ''' <summary>
    ''' Reloads from a new McSettings on the running application and discards any unsaved changes to
    ''' the properties.
    ''' </summary>
    Public Sub Reset()
        Dim ms = New IQL.Application.McSettings(McApplication.ThisApplication)
        Load(ms)
    End Sub
    ''' <summary>
    ''' Falls back to an automatic black background, 20-pixel gaps, an automatic 512 by 512 image,
    ''' automatic 32 by 32 cells that are not fixed, and AsIs orientation.
    ''' </summary>
    Public Sub Load(ByVal MySettings As IQL.Application.McSettings)
        With MySettings
            Me.BackgAuto = .Get(spref & "BackgAuto", True)
            Me.GapSizeX = .Get(spref & "GapSizeX", 20)
            Me.GapSizeY = .Get(spref & "GapSizeY", 20)
            Me.BackgColor = .Get(spref & "BackgColor", Color.Black)

            Me.ImageWidthAuto = .Get(spref & "ImageWidthAuto", True)
            Me.ImageWidth = .Get(spref & "ImageWidth", 512)
            Me.ImageHeightAuto = .Get(spref & "ImageHeightAuto", True)
            Me.ImageHeight = .Get(spref & "ImageHeight", 512)

            Me.CellSizeAuto = .Get(spref & "CellSizeAuto", True)
            Me.CellWidth = .Get(spref & "CellWidth", 32)
            Me.CellHeight = .Get(spref & "CellHeight", 32)
            Me.CellSizeFixed = .Get(spref & "CellSizeFixed", False)
            Me.ObjectOrientation = .Get(spref & "ObjectOrientation", eObjectOrientation.AsIs)

        End With
    End Sub

End Class
