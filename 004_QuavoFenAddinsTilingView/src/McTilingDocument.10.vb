' Declares the event delegate signatures and option enums for McTilingDocument, plus gain math for
' a grid of tile frames. ComputeScalarH and ComputeScalarV each turn per-tile edge means, stored
' row-major at row*nCols+col, into one gain per tile with mean 1. AverageScales can blend two gain
' sets, and Apply_Equ_ScalingSub multiplies each frame in frList by its gain. The grid size comes
' from the shared nRows and nCols fields.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Operations

Partial Class McTilingDocument

#Region "Event Declarations"
    Public Delegate Sub BackgroundChangedEventHandler(sender As McTilingDocument)
    Public Delegate Sub OptionsChangedEventHandler(sender As McTilingDocument)
    Public Delegate Sub FontChangedEventHandler(sender As McTilingDocument)
    Public Delegate Sub ImagesChangedEventHandler(sender As McTilingDocument, autoZoom As Boolean)
#End Region

#Region "MosaicImageOptions"
    Public Enum eBackImageType
        eBackImageAverage
        eBackImageTile
    End Enum
#End Region

    Public Enum eLUT
        Reset
        BestFit
        Brighter
        Darker
    End Enum

    Public Enum eTilingResultType
        eTilingResultImage
        eTilingResultSet
        eTilingResultSetCopy
        eTilingResultSetTiled
    End Enum

    Partial Private Class IntensityNormalization

#Region " ScalarH Computation "

        Private Enum eSide
            esNorth
            esSouth
            esEast
            esWest
        End Enum


        ''' <summary>
        ''' Gains chain along each row so a tile's scaled west-edge mean matches its left
        ''' neighbour's scaled east-edge mean. For example, meanE 120, meanW 100 and a left gain of
        ''' 1 give the right tile 1.2. Where meanW is 0, the tile keeps gain 1 and the chain
        ''' restarts there.
        ''' </summary>
        Public Sub ComputeScalarH(ByVal meanN() As Double, ByVal meanS() As Double, ByVal meanE() As Double, ByVal meanW() As Double, ByRef scalar() As Double)

            Dim i As Integer
            Dim j As Integer
            Dim fm As Double
            Dim sc As Double
            Dim nColsLoc As Integer = nCols
            Dim nRowsLoc As Integer = nRows

            ' The upper bound nRows*nCols leaves one slot past the tiles; it stays 0 and no loop
            ' reads it.
            ReDim scalar(nRows * nCols)

            For i = 0 To nColsLoc - 1
                For j = 0 To nRowsLoc - 1
                    scalar(j * nColsLoc + i) = 1.0#
                Next
            Next
            For j = 0 To nRowsLoc - 1
                For i = 0 To nColsLoc - 2
                    fm = meanW(j * nColsLoc + (i + 1))
                    If fm <> 0 Then
                        scalar(j * nCols + (i + 1)) = (meanE(j * nColsLoc + i) / fm) * scalar(j * nColsLoc + i)
                    End If
                Next
            Next
            ' Rows are aligned through the middle column CInt(nCols/2), which uses banker's
            ' rounding, so both 3 and 5 columns give 2. All of row j+1 is scaled so its north edge
            ' at that column meets the already-scaled south edge of row j, cascading top to
            ' bottom. A zero denominator leaves the row unchanged.
            For j = 0 To nRowsLoc - 2
                fm = meanN((j + 1) * nColsLoc + CInt(nColsLoc / 2)) * scalar((j + 1) * nColsLoc + CInt(nColsLoc / 2))
                If fm <> 0 Then
                    sc = (meanS((j * nColsLoc + (CInt(nColsLoc / 2)))) * scalar((j * nColsLoc + (CInt(nColsLoc / 2))))) / fm
                Else
                    sc = 1.0#
                End If
                For i = 0 To nColsLoc - 1
                    scalar(((j + 1) * nColsLoc + i)) = scalar(((j + 1) * nColsLoc + i)) * sc
                Next
            Next
            ' Dividing by the mean gain keeps the average at 1; a zero sum skips the division.
            Dim n As Double = 0.0#
            For j = 0 To nRowsLoc - 1
                For i = 0 To nColsLoc - 1
                    n = n + scalar(j * nColsLoc + i)
                Next
            Next
            n = n / (nColsLoc * nRowsLoc)
            If n <> 0 Then
                For j = 0 To nRowsLoc - 1
                    For i = 0 To nColsLoc - 1
                        scalar(j * nColsLoc + i) = scalar(j * nColsLoc + i) / n
                    Next
                Next
            End If
        End Sub
#End Region
#Region " ScalarV Computation "

        ''' <summary>
        ''' Mirrors ComputeScalarH: gains chain down each column by matching meanS above to meanN
        ''' below, then columns are aligned through the middle row CInt(nRows/2), cascading left to
        ''' right.
        ''' </summary>
        Public Sub ComputeScalarV(ByVal meanN() As Double, ByVal meanS() As Double, ByVal meanE() As Double, ByVal meanW() As Double, ByRef scalar() As Double)

            Dim i As Integer
            Dim j As Integer
            Dim fm As Double
            Dim sc As Double
            Dim nColsLoc As Integer = nCols
            Dim nRowsLoc As Integer = nRows

            ReDim scalar(nRows * nCols)

            For j = 0 To nRowsLoc - 1
                For i = 0 To nColsLoc - 1
                    scalar(j * nColsLoc + i) = 1.0#
                Next
            Next
            For i = 0 To nColsLoc - 1
                For j = 0 To nRowsLoc - 2
                    fm = meanN((j + 1) * nColsLoc + i)
                    If fm <> 0 Then
                        scalar((j + 1) * nColsLoc + i) = (meanS(j * nColsLoc + i) / fm) * scalar(j * nColsLoc + i)
                    End If
                Next
            Next
            ' Here j walks columns and i walks rows, the reverse of the loops above.
            For j = 0 To nColsLoc - 2
                fm = meanW(nColsLoc * CInt(nRowsLoc / 2) + j + 1) * scalar(nColsLoc * CInt(nRowsLoc / 2) + j + 1)
                If fm <> 0 Then
                    sc = (meanE((nColsLoc * CInt(nRowsLoc / 2) + j)) * scalar((nColsLoc * CInt(nRowsLoc / 2) + j))) / fm
                Else
                    sc = 1.0#
                End If
                For i = 0 To nRowsLoc - 1
                    scalar(i * nColsLoc + j + 1) = scalar(i * nColsLoc + j + 1) * sc
                Next
            Next
            Dim n As Double = 0.0#
            For j = 0 To nRowsLoc - 1
                For i = 0 To nColsLoc - 1
                    n = n + scalar(j * nColsLoc + i)
                Next
            Next
            n = n / (nColsLoc * nRowsLoc)
            If n <> 0 Then
                For j = 0 To nRowsLoc - 1
                    For i = 0 To nColsLoc - 1
                        scalar(j * nColsLoc + i) = scalar(j * nColsLoc + i) / n
                    Next
                Next
            End If
        End Sub
#End Region
#Region " Average Scale Values "
        ''' <summary>
        ''' Averages two gain grids element by element and then rescales so the mean is 1. Both
        ''' inputs need at least nRows*nCols entries.
        ''' </summary>
        Public Sub AverageScales(ByVal scale1() As Double, ByVal scale2() As Double, ByRef scaleOut() As Double)

            Dim i As Integer
            Dim n As Double = 0

            ReDim scaleOut(nRows * nCols - 1)

            For i = 0 To (nRows * nCols - 1)
                scaleOut(i) = (scale1(i) + scale2(i)) / 2.0#
                n = n + scaleOut(i)
            Next
            n = n / (nRows * nCols)
            For i = 0 To (nRows * nCols - 1)
                scaleOut(i) = scaleOut(i) / n
            Next
        End Sub
#End Region
#Region " Apply_Equ_ScalingSub "

        ''' <summary>
        ''' Frames are paired with gains only by enumeration order, so frList must follow the same
        ''' row-major order as scalar. ProgressValue reports the index of the frame being scaled.
        ''' </summary>
        Public Sub Apply_Equ_ScalingSub(ByVal scalar() As Double)
            Dim i As Integer
            Dim op As IMcOperations2 = New McOperations
            Dim fr As McFrame

            i = 0
            For Each fr In frList
                ProgressValue = i
                op.Mult(scalar(i), fr)
                i = i + 1
            Next
        End Sub
#End Region

    End Class

End Class
