' Finds the pixel offset between a selected bitmap and a nearby one, either by FFT pattern
' matching of two given rectangles or by running a two-tile tiling operator whose layout follows
' the pair of reference points. A caller first calls SetVaribles, which stores the bitmaps,
' reference points, correlation settings and match rectangles, and then calls FindOffset or
' Calculate. Calculate takes the pattern-matching path when the first match rectangle is non-empty
' and the tiling path otherwise. Both paths store a found offset in m_iOffsetX and m_iOffsetY and
' pass it to listeners through the Done event.
Imports System.ComponentModel
Imports QuavoFen.Utilities.Types
Imports QuavoFen.Utilities.SystemEx
Imports QuavoFen.Ribbon.Adjust.ShFns


Imports QuavoFen.IQL.Align
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.ObjectManager

Public Class McOffsetCalculator
    Private m_mcApplication As McApplication
    Private m_mcCorrelationMethod As mcCorrelationFFTMethod
    Private m_iOverlapX As Integer
    Private m_iOverlapY As Integer
    Private m_mcPreFilterType As mcTilingPreFilterType


    ''' <summary>
    ''' The two bitmaps to align, each with a reference point number from 0 to 3; the tiling path
    ''' only handles certain pairs of these numbers.
    ''' </summary>
    Private m_mcSelectedBitmap As McGraphObj
    Private m_iSelectedRefPoint As Integer
    Private m_mcNearBitmap As McGraphObj
    Private m_iNearRefPoint As Integer

    ''' <summary>
    ''' Calculate reads element 0 to choose the path and, when that element is non-empty, element 1
    ''' as the target rectangle, so the array needs two entries in that case.
    ''' </summary>
    Private m_matchRect() As RectangleF

    ''' <summary>
    ''' Last computed offset, read through OffsetX and OffsetY; the matching path leaves the
    ''' previous values in place when it finds no match.
    ''' </summary>
    Private m_iOffsetX As Integer
    Private m_iOffsetY As Integer

    Public Sub New(ByVal mcApplication As McApplication)
        m_mcApplication = mcApplication

        ' Defaults that stay in effect until SetVaribles replaces them.
        m_mcCorrelationMethod = mcCorrelationFFTMethod.mcCorrelationFFTMethod_POC
        m_iOverlapX = 50
        m_iOverlapY = 50
        m_mcPreFilterType = mcTilingPreFilterType.mcTilingPreFilterType_HighPass

        m_mcSelectedBitmap = Nothing
        m_iSelectedRefPoint = 0
        m_mcNearBitmap = Nothing
        m_iNearRefPoint = 0
        m_iOffsetX = 0
        m_iOffsetY = 0
    End Sub

    Public Event Done( _
        ByVal sender As McOffsetCalculator, _
        ByVal bResult As Boolean, _
        ByVal mcSelectedBitmap As McGraphObj, ByVal iSelectedRefPoint As Integer, _
        ByVal mcNearBitmap As McGraphObj, ByVal iNearRefPoint As Integer, _
        ByVal iOffsetX As Integer, ByVal iOffsetY As Integer)

    Public ReadOnly Property NearBitmap() As McGraphObj
        Get
            Return m_mcNearBitmap
        End Get
    End Property
    Public ReadOnly Property OffsetX() As Integer
        Get
            Return m_iOffsetX
        End Get
    End Property
    Public ReadOnly Property OffsetY() As Integer
        Get
            Return m_iOffsetY
        End Get
    End Property

    Public Sub SetVaribles( _
        ByVal mcCorrelationMethod As mcCorrelationFFTMethod, _
        ByVal iOverlapX As Integer, ByVal iOverlapY As Integer, _
        ByVal mcPreFilterType As mcTilingPreFilterType, _
        ByVal mcSelectedBitmap As McGraphObj, ByVal iSelectedRefPoint As Integer, _
        ByVal mcNearBitmap As McGraphObj, ByVal iNearRefPoint As Integer, ByVal matchRect() As RectangleF)

        m_mcCorrelationMethod = mcCorrelationMethod
        ' The overlap is capped at half the width of each bitmap, with the halves floored by Int;
        ' for a request of 50 with widths 64 and 81 the caps are 32 and 40, so 32 is stored. Both
        ' bitmaps must be set here, since their UserData is read.
        m_iOverlapX = Min(iOverlapX, CInt(Int(CType(CType(mcSelectedBitmap, IMcGraphObj2).UserData, McUserData).Image.Width / 2)), CInt(Int(CType(CType(mcNearBitmap, IMcGraphObj2).UserData, McUserData).Image.Width / 2)))
        m_iOverlapY = Min(iOverlapY, CInt(Int(CType(CType(mcSelectedBitmap, IMcGraphObj2).UserData, McUserData).Image.Height / 2)), CInt(Int(CType(CType(mcNearBitmap, IMcGraphObj2).UserData, McUserData).Image.Height / 2)))

        m_mcPreFilterType = mcPreFilterType

        m_mcSelectedBitmap = mcSelectedBitmap
        m_iSelectedRefPoint = iSelectedRefPoint
        m_mcNearBitmap = mcNearBitmap
        m_iNearRefPoint = iNearRefPoint

        m_matchRect = matchRect
    End Sub

    ''' <summary>
    ''' The thread start of a calculation started by the document: the result comes through Done.
    ''' </summary>
    Public Sub FindOffset()
        Calculate()
    End Sub

    Public Function Calculate() As Boolean
        ' An empty first rectangle means no region was given, so the whole-image tiling
        ' correlation is used instead.
        If (m_matchRect(0).IsEmpty) Then Return CalculateTiling()

        Return CalculateMatch( _
                    m_matchRect(0), m_matchRect(1), _
                    CType(CType(m_mcSelectedBitmap, IMcGraphObj2).UserData, McUserData), _
                    CType(CType(m_mcNearBitmap, IMcGraphObj2).UserData, McUserData))
    End Function

    Private Function CalculateMatch( _
        ByVal searchRect As RectangleF, ByVal targetRect As RectangleF, _
        ByVal searchUD As McUserData, ByVal targetUD As McUserData) As Boolean

        ' Each rectangle is clipped to its image bounds, and Right - 1 and Bottom - 1 are passed
        ' as the last column and row of the region.
        Dim rectImage As New RectangleF(0, 0, searchUD.Image.Width, searchUD.Image.Height)
        Dim rectSearch As RectangleF = RectangleF.Intersect(searchRect, rectImage)
        Dim mcSearchRegion As McRegionAccess = searchUD.Frame.CreateRegionAccess( _
            Nothing, -1, rectSearch.Left, rectSearch.Top, rectSearch.Right - 1, rectSearch.Bottom - 1, mcRegionAccessMode.mcRegionAccessMode_R)

        rectImage = New RectangleF(0, 0, targetUD.Image.Width, targetUD.Image.Height)
        Dim rectTarget As RectangleF = RectangleF.Intersect(targetRect, rectImage)
        Dim mcTargetRegion As McRegionAccess = targetUD.Frame.CreateRegionAccess( _
             Nothing, -1, rectTarget.Left, rectTarget.Top, rectTarget.Right - 1, rectTarget.Bottom - 1, mcRegionAccessMode.mcRegionAccessMode_R)

        Dim mcMatch As McPatternMatching = CType(m_mcApplication.CreateOperator("McPatternMatching"), McPatternMatching)
        Dim result As AFFINE_TRANSFORM
        Dim matchState As Object = Nothing
        ' Only translation is searched, so the match yields a pure shift between the two regions.
        With mcMatch.CorrelationMethodFFT
            .DoRotation = False
            .DoScaling = False
            .DoTranslation = True
            .CorrelationMethod = m_mcCorrelationMethod
        End With
        mcMatch.DoApodization = False
        Dim aTransform As Object = mcMatch.FindPattern(mcSearchRegion, mcMAtchTemplateMethod.mcMATchTemplateMethod_FFT_ALGORITHM_UD, 0, _
                                                       mcTargetRegion, matchState)
        ' Anything other than an array is treated as no match, and False is returned without
        ' raising Done.
        If IsArray(aTransform) Then
            result = CType(aTransform(0), AFFINE_TRANSFORM)
            ' The offset is the match position minus the search rectangle's left edge and about
            ' half its width; with dx 120, Left 40 and Width 60 this gives 120 - 40 - 30.25 =
            ' 49.75, which becomes 50 when it is stored in the Integer.
            Dim dOffsetX As Integer = result.dx - searchRect.Left - (searchRect.Width + 0.5) / 2
            Dim dOffsetY As Integer = result.dy - searchRect.Top - (searchRect.Height + 0.5) / 2
            m_iOffsetX = dOffsetX
            m_iOffsetY = dOffsetY
            ' In this path Done is raised only on success.
            RaiseEvent Done(Me, True, m_mcSelectedBitmap, m_iSelectedRefPoint, m_mcNearBitmap, m_iNearRefPoint, dOffsetX, dOffsetY)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function CalculateTiling() As Boolean
        ' Returns False without raising Done when either bitmap is unset, for example when
        ' SetVaribles has not been called.
        If m_mcSelectedBitmap Is Nothing Or m_mcNearBitmap Is Nothing Then Return False

        Dim mcTiling As McTiling = Nothing
        ' Each branch covers two reference-point pairs that share one layout. The mirrored pairs
        ' in the later branches reuse the same layouts but put the near frame first, so the sign
        ' of the offset depends on which frame is first.
        If (m_iSelectedRefPoint = 1 And m_iNearRefPoint = 0) Or (m_iSelectedRefPoint = 2 And m_iNearRefPoint = 3) Then
            mcTiling = CType(m_mcApplication.CreateOperator("McTiling"), McTiling)
            mcTiling.SetTilingLayout(2, 1, mcTilingOrder.mcTilingOrder_NW)
            With mcTiling
                .SetSourceForTiling(New McFrame() { _
                                   CType(CType(m_mcSelectedBitmap, IMcGraphObj2).UserData, McUserData).Frame, _
                                   CType(CType(m_mcNearBitmap, IMcGraphObj2).UserData, McUserData).Frame _
                    })
            End With
            Return Calculate(mcTiling)
        ElseIf (m_iSelectedRefPoint = 3 And m_iNearRefPoint = 0) Or (m_iSelectedRefPoint = 2 And m_iNearRefPoint = 1) Then
            mcTiling = CType(m_mcApplication.CreateOperator("McTiling"), McTiling)
            mcTiling.SetTilingLayout(1, 2, mcTilingOrder.mcTilingOrder_NW)
            With mcTiling
                .SetSourceForTiling(New McFrame() { _
                                   CType(CType(m_mcSelectedBitmap, IMcGraphObj2).UserData, McUserData).Frame, _
                                   CType(CType(m_mcNearBitmap, IMcGraphObj2).UserData, McUserData).Frame _
                    })
            End With
            Return Calculate(mcTiling)
        ElseIf (m_iSelectedRefPoint = 0 And m_iNearRefPoint = 1) Or (m_iSelectedRefPoint = 3 And m_iNearRefPoint = 2) Then
            mcTiling = CType(m_mcApplication.CreateOperator("McTiling"), McTiling)
            mcTiling.SetTilingLayout(2, 1, mcTilingOrder.mcTilingOrder_NW)
            With mcTiling
                .SetSourceForTiling(New McFrame() { _
                                    CType(CType(m_mcNearBitmap, IMcGraphObj2).UserData, McUserData).Frame, _
                                    CType(CType(m_mcSelectedBitmap, IMcGraphObj2).UserData, McUserData).Frame _
                    })
            End With
            Return Calculate(mcTiling)
        ElseIf (m_iSelectedRefPoint = 0 And m_iNearRefPoint = 3) Or (m_iSelectedRefPoint = 1 And m_iNearRefPoint = 2) Then
            mcTiling = CType(m_mcApplication.CreateOperator("McTiling"), McTiling)
            mcTiling.SetTilingLayout(1, 2, mcTilingOrder.mcTilingOrder_NW)
            With mcTiling
                .SetSourceForTiling(New McFrame() { _
                                    CType(CType(m_mcNearBitmap, IMcGraphObj2).UserData, McUserData).Frame, _
                                    CType(CType(m_mcSelectedBitmap, IMcGraphObj2).UserData, McUserData).Frame _
                    })
            End With
            Return Calculate(mcTiling)
        End If

        ' Any other reference-point pair has no layout, so False is returned and Done is not
        ' raised.
        Return False
    End Function
    Private Function Calculate(ByVal mcTiling As McTiling) As Boolean
        Dim aTilingOffsets(1) As LONGPOINT
        Dim bResult As Boolean = False
        ' The offsets are cleared first, so a failed or thrown run reports (0, 0) through Done.
        m_iOffsetX = 0
        m_iOffsetY = 0
        Try
            With CType(mcTiling.TilingMethodFFT, IMcTileAlgFFT)
                .CorrelationMethod = m_mcCorrelationMethod
                .OverlapX = m_iOverlapX
                .OverlapY = m_iOverlapY
                .Prefilter = m_mcPreFilterType
            End With
            ' The operator is seeded with two zeroed positions, one for each frame in tiling
            ' order.
            mcTiling.SetTilingOffsets(aTilingOffsets)
            mcTiling.CalculateTiling()
            aTilingOffsets = CType(mcTiling.GetTilingOffsets(), LONGPOINT())

            ' Success means the second tile has moved from its seeded zero. For offsets (0,0) and
            ' (310,-4) the result is (310,-4); a computed position of exactly (0,0) counts as
            ' failure.
            If (aTilingOffsets(1).x <> 0) Or (aTilingOffsets(1).y <> 0) Then
                m_iOffsetX = -aTilingOffsets(0).x + aTilingOffsets(1).x
                m_iOffsetY = -aTilingOffsets(0).y + aTilingOffsets(1).y
                bResult = True
            End If
        Catch ex As Exception

        End Try

        ' Unlike the matching path, this path raises Done on both success and failure.
        RaiseEvent Done(Me, bResult, m_mcSelectedBitmap, m_iSelectedRefPoint, m_mcNearBitmap, m_iNearRefPoint, m_iOffsetX, m_iOffsetY)

        Return bResult

    End Function
End Class
