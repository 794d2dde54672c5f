' Applies measurement range filters to feature sets and derives intensity threshold ranges from
' histograms. ApplyFiltersToFeatures enables the measures named in the segmentation filter ranges,
' then filters and prunes the features. When the features belong to another image, it works on a
' shifted copy bound to the source image and copies the result back. GetAutoThresholdRange picks a
' dark or bright range for a channel, either from the histogram's own thresholds or from a
' statistic such as mean, mode, median or best fit, and passes it to GetBiasedThresholdRange when
' a bias is set. ApplyThresholdAndBias configures a histogram and either lets it threshold itself
' or writes the computed range into a threshold operator.
Option Strict Off
Option Explicit On

Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Display.Overlays.Tools
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Engine.Framework
Imports QuavoFen.IQL.Engine.IO
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Display
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Framework
Imports QuavoFen.Utilities
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Overlays.Tools.IObjectMode
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Filters.Hough
Imports QuavoFen.IQL.Filters.Volume

Partial Module modGlobals


    ''' <summary>
    ''' Returns the image whose masked data the features expose, or Nothing when there is none or
    ''' when the access call throws, so callers can treat an inaccessible image like a missing one.
    ''' </summary>
    Private Function GetFeaturesImage(ByVal features As McFeatures) As McImage
        Dim imageAccess As McRegionAccess = Nothing
        Try
            imageAccess = CType(features, IMcFeatures).AccessMaskedImageData()
        Catch ex As Exception
        End Try
        If imageAccess Is Nothing Then Return Nothing Else Return imageAccess.AccessedImage
    End Function

    Public Function ApplyFiltersToFeatures(ByVal features As McFeatures,
                                            ByVal opt As McMMOptions,
                                            ByVal srcImage As McImage,
                                            Optional ByVal meas As MeasEntry = Nothing,
                                            Optional ByVal OffsetX As Long = 0,
                                            Optional ByVal OffsetY As Long = 0) As Boolean

        ' The count taken before filtering is compared at the end, so the return value is True
        ' exactly when the feature count changed.
        Dim prevCount As Long = CType(features, IMcFeatures).Count

        Dim featuresParent As mcMeasurementParent = Nothing

        ' The parent kind is matched against each measurement's allowed parent below; feature
        ' types other than these three leave it at its default.
        If TypeOf features Is McRegions Then featuresParent = mcMeasurementParent.mcMeasurementParentRegion
        If TypeOf features Is McLines Then featuresParent = mcMeasurementParent.mcMeasurementParentLine
        If TypeOf features Is McPoints Then featuresParent = mcMeasurementParent.mcMeasurementParentPoint

        Dim bRemoveTemp As Boolean = False
        Dim imageTemp As McImage = GetFeaturesImage(features)
        Dim featuresTemp As McFeatures = features
        ' A working copy is needed only when both images are known and differ, so the measures are
        ' computed against the source image's pixels; with offsets the copy is shifted into that
        ' image's coordinates.
        If imageTemp IsNot Nothing AndAlso srcImage IsNot Nothing AndAlso imageTemp IsNot srcImage Then
            bRemoveTemp = True
            If TypeOf features Is McRegions Then featuresTemp = CType(g_pApp.CreateOperator("McRegions", srcImage), McRegions)
            If TypeOf features Is McLines Then featuresTemp = CType(g_pApp.CreateOperator("McLines", srcImage), McLines)
            If TypeOf features Is McPoints Then featuresTemp = CType(g_pApp.CreateOperator("McPoints", srcImage), McPoints)
            CType(featuresTemp, IMcFeatures).CopyFrom(features)
            If OffsetX <> 0 OrElse OffsetY <> 0 Then
                CType(featuresTemp, IMcFeatures).Move(CType(OffsetX, Single), CType(OffsetY, Single))
            End If
        End If

        ' All measures are unselected first, so only the filter ranges enabled in the loop take
        ' part in Filter.
        featuresTemp.Measures.Unselect()
        For Each rng As MeasFilterEntry In opt.Segmentation.FilterRanges.Values
            ' The measurement passed in as meas is left out of filtering, so its own range is not
            ' applied twice.
            If meas IsNot Nothing AndAlso rng.MeasName.MeasDBName = meas.MeasDBName Then
                Continue For
            End If

            Dim measName As String = rng.MeasName.MeasDBName
            If Not opt.AllMeasurements.ContainsKey(measName) Then Continue For

            Dim measDesc As MeasDescriptor = opt.AllMeasurements(measName)
            ' An allowed parent of 0 or 10 puts no restriction on the feature type; any other
            ' value must equal the kind found above, or the range is skipped.
            If measDesc.AllowedParent <> 0 AndAlso measDesc.AllowedParent <> CType(10, mcMeasurementParent) AndAlso featuresParent <> measDesc.AllowedParent Then Continue For

            Dim measTemp As McMeasure = Nothing
            ' A measure name the feature set does not recognise throws here and is ignored, so one
            ' bad entry does not stop the remaining ranges.
            Try
                measTemp = featuresTemp.Measures.Item(measDesc.NameForDB)
                measTemp.Enabled = True
                measTemp.RangeMin = rng.FilterRange.start
                measTemp.RangeMax = rng.FilterRange.end
            Catch ex As Exception

            End Try
        Next

        ' AllInRange is passed straight to Filter to decide how the enabled ranges combine.
        featuresTemp.Measures.Filter(opt.Segmentation.AllInRange)

        featuresTemp.RemoveFeature()

        If bRemoveTemp Then

            ' The shift is undone before copying back, so the caller's features keep their
            ' original coordinates.
            If OffsetX <> 0 OrElse OffsetY <> 0 Then
                CType(featuresTemp, IMcFeatures).Move(-OffsetX, -OffsetY)
            End If

            CType(features, IMcFeatures).CopyFrom(featuresTemp)
            featuresTemp = Nothing
        End If

        Return CType(features, IMcFeatures).Count <> prevCount

    End Function

    ''' <summary>
    ''' Returns a dark range (bBrightElseDark False) or a bright range (True) for the given channel,
    ''' optionally biased; outBias receives the bias actually applied.
    ''' </summary>
    Public Function GetAutoThresholdRange(ByVal histogram As McHistogram,
                                           ByVal bBrightElseDark As Boolean,
                                           ByVal Channel As Integer,
                                           ByVal opt As McMMOptions,
                                           Optional ByRef outBias As Double = 0) As DOUBLERANGE
        'The statistics is computed using the full image
        CType(histogram, IMcHistogram2).SamplingCoverage = 10R

        ' The skip flag is combined with Or, so mode bits already set on the histogram stay in
        ' place.
        CType(histogram, IMcHistogram2).Mode = CType(histogram, IMcHistogram2).Mode Or mcHistogramMode.mcHistogramModeSkipPBC

        Dim range As New DOUBLERANGE
        ' Thresholds returns a two-dimensional array indexed by channel, with column 0 holding the
        ' dark range and column 1 the bright range; the total range spans channel 0 from the dark
        ' start to the bright end.
        Dim ranges As Object = (CType(histogram, IMcHistogram2)).Thresholds(mcHistWhichThreshold.mcBoth)
        Dim totalRange As DOUBLERANGE
        totalRange.start = ranges(0, 0).Start
        totalRange.end = ranges(0, 1).End

        ' A negative channel, as ApplyThresholdAndBias passes, falls back to channel 0; a channel
        ' above the array's upper bound leaves range at its default value.
        If Channel < 0 Then Channel = 0

        If Channel <= UBound(ranges, 1) Then

            ' For methods at or above eAutoTraceMask, a single statistic becomes the cut point,
            ' and the histogram's own range supplies the other end.
            If opt.Segmentation.AutoThresholdMethod >= eAutoTraceMask Then
                Dim dRangeMaxRes As Double = 0
                Select Case opt.Segmentation.AutoThresholdMethod
                Case eAutoThresholdMethod.Mean
                    dRangeMaxRes = CType(CType(histogram, IMcHistogram2).Mean(Channel), Double)
                Case eAutoThresholdMethod.Minimum
                    dRangeMaxRes = CType(CType(histogram, IMcHistogram2).Min(Channel), Double)
                Case eAutoThresholdMethod.Maximum
                    dRangeMaxRes = CType(CType(histogram, IMcHistogram2).Max(Channel), Double)
                Case eAutoThresholdMethod.Mode
                    ' The first bin with the largest count wins, since the comparison is strict;
                    ' for example, counts 4, 9, 9 pick bin 1.
                    Dim maxVal As Long = -1
                    Dim maxBin As Long = -1
                    For n As Long = 0 To (CType(histogram, IMcHistogram2).BinCount - 1L)
                        Dim newV As Long = CType(CType(histogram, IMcHistogram2).Values(CInt(n), Channel), Long)
                        If newV > maxVal Then
                            maxVal = newV
                            maxBin = n
                        End If
                    Next
                    If maxBin >= 0 Then dRangeMaxRes = CType(CType(histogram, IMcHistogram2).BinXValues(CInt(maxBin)), Double)
                Case eAutoThresholdMethod.Median
                    Dim sum As Long = 0
                    For n As Long = 0 To (CType(histogram, IMcHistogram2).BinCount - 1L)
                        sum += CType(CType(histogram, IMcHistogram2).Values(CInt(n), Channel), Long)
                    Next
                    ' The median bin is the first whose running total reaches half the total;
                    ' counts 2, 3, 5 give half 5 and running totals 2, 5, so bin 1 is chosen, and
                    ' an empty histogram stops at bin 0.
                    Dim half As Long = CLng(sum / 2.0)
                    sum = 0
                    Dim medbin As Long = -1
                    For n As Long = 0 To (CType(histogram, IMcHistogram2).BinCount - 1L)
                        sum += CType(CType(histogram, IMcHistogram2).Values(CInt(n), Channel), Long)
                        If sum >= half Then
                            medbin = n
                            Exit For
                        End If
                    Next
                    If medbin >= 0 Then dRangeMaxRes = CType(CType(histogram, IMcHistogram2).BinXValues(CInt(medbin)), Double)
                Case eAutoThresholdMethod.BestFitMin, eAutoThresholdMethod.BestFitMax
                    Dim bf As BestFit = CType(g_pApp.Commands("Adjust.LookupTable.BestFit").Instantiate, BestFit)
                    ' The balance puts the midpoint of the best-fit low and high relative to the
                    ' low end; low 20 and high 220 give mid 120 and balance 100/120, about 0.83.
                    Dim mid As Double = (bf.Low + bf.High) / 2
                    Dim balance As Double = 0
                    If mid <> 0 Then
                        balance = (mid - bf.Low) / mid
                    End If
                    histogram.BestFitBalance = balance
                    Dim values As Double() = CType(CType(histogram, IMcHistogram2).BestFitRange(mid, Channel), Double())
                    If opt.Segmentation.AutoThresholdMethod = eAutoThresholdMethod.BestFitMin Then
                        dRangeMaxRes = values(0)
                    Else
                        dRangeMaxRes = values(1)
                    End If
                End Select
                ' A dark range runs from the channel's dark start up to the cut point, and a
                ' bright range runs from the cut point to the channel's bright end.
                If Not bBrightElseDark Then
                    range.start = ranges(Channel, 0).Start
                    range.end = dRangeMaxRes
                Else
                    range.start = dRangeMaxRes
                    range.end = ranges(Channel, 1).End
                End If
            Else
                ' The remaining methods use the histogram's own dark or bright threshold range for
                ' the channel unchanged.
                If Not bBrightElseDark Then
                    range.start = ranges(Channel, 0).Start
                    range.end = ranges(Channel, 0).End
                Else
                    range.start = ranges(Channel, 1).Start
                    range.end = ranges(Channel, 1).End
                End If
            End If
        End If

        ' The bias phase follows the range side: bright ranges shift their start and dark ranges
        ' shift their end.
        If opt.Segmentation.AutoThresholdBias <> 0 Then
            range = GetBiasedThresholdRange(histogram, totalRange, range, opt.Segmentation.AutoThresholdBias, _
                                                  opt.Segmentation.AutoThresholdBiasMethod, _
                                                  CType(IIf(bBrightElseDark, mcFindPhase.mcFindPhaseMax, mcFindPhase.mcFindPhaseMin), mcFindPhase), _
                                                  outBias)
        End If

        Return range
    End Function

    ''' <summary>
    ''' Converts Bias, a percentage, into an intensity offset by the chosen method and moves one end
    ''' of inRange by it, clamped to totalRange.
    ''' </summary>
    Public Function GetBiasedThresholdRange(ByVal histogram As McHistogram,
                                           ByVal totalRange As DOUBLERANGE,
                                           ByVal inRange As DOUBLERANGE,
                                            ByVal Bias As Double,
                                            ByVal method As eBiasMethod,
                                            ByVal FindPhase As mcFindPhase,
                                            Optional ByRef outBias As Double = 0) As DOUBLERANGE


        ' An unknown method leaves the offset at 0, so only the clamping below can change the
        ' range.
        Dim dBias As Double = 0
        Select Case method
            Case eBiasMethod.RangeMax
                ' For example, a bias of 10 with a total range ending at 255 gives an offset of
                ' 25.5.
                dBias = Bias * totalRange.end / 100
            Case eBiasMethod.BestFitRange
                Dim bf As BestFit = CType(g_pApp.Commands("Adjust.LookupTable.BestFit").Instantiate, BestFit)
                Dim mid As Double = (bf.Low + bf.High) / 2
                Dim balance As Double = 0
                If mid <> 0 Then
                    balance = (mid - bf.Low) / mid
                End If
                histogram.BestFitBalance = balance
                ' Both this best-fit range and the standard deviation below are taken from channel
                ' 0, whatever channel produced inRange.
                Dim values As Double() = CType(CType(histogram, IMcHistogram2).BestFitRange(mid, 0), Double())
                dBias = Bias * (values(1) - values(0)) / 100
            Case eBiasMethod.StdDeviation
                Dim stdDev As Double = CType(CType(histogram, IMcHistogram2).StdDev(0), Double)
                dBias = Bias * stdDev / 100
        End Select

        outBias = dBias

        Dim newRange As DOUBLERANGE
        If FindPhase = mcFindPhase.mcFindPhaseMin Then
            newRange = inRange
            ' The moved end is kept within the total range; a dark end of 240 plus 25.5 with total
            ' end 255 becomes 255.
            newRange.end = Math.Max(totalRange.start, Math.Min(totalRange.end, newRange.end + dBias))
        Else
            newRange = inRange
            newRange.start = Math.Min(totalRange.end, Math.Max(totalRange.start, newRange.start + dBias))
        End If

        Return newRange
    End Function

    ''' <summary>
    ''' Prepares the histogram and sets the threshold either through the histogram's built-in
    ''' automatic method or through an explicitly computed range.
    ''' </summary>
    Private Sub ApplyThresholdAndBias(ByVal hist As McHistogram,
                                    ByVal FindPhase As mcFindPhase,
                                    ByVal threshold As IQL.Features.McThreshold,
                                    ByVal opt As McMMOptions,
                                    ByVal bIgnoreROI As Boolean)

        'The statistics is computed using the full image
        CType(hist, IMcHistogram2).SamplingCoverage = 10R
        'used to speed up histogram computation in case of frame image
        CType(hist, IMcHistogram2).Mode = CType(hist, IMcHistogram2).Mode Or mcHistogramMode.mcHistogramModeSkipPBC
        ' With bIgnoreROI, the region of interest is excluded from the histogram statistics.
        If bIgnoreROI Then
            CType(hist, IMcHistogram2).Mode = CType(hist, IMcHistogram2).Mode Or mcHistogramMode.mcHistogramModeSkipROI
        End If

        ' Built-in methods with no bias are handed to the histogram directly; any statistic-based
        ' method or a non-zero bias needs the explicit range path.
        If CType(opt.Segmentation.AutoThresholdMethod, Integer) < eAutoTraceMask AndAlso _
            opt.Segmentation.AutoThresholdBias = 0 Then

            CType(hist, IMcHistogram2).SetThresholdParameters(opt.Segmentation.AutoThresholdMethod, _
                                                  mcAutoThresholdMultiplier.mcAutoThresholdMultiplierAuto, 0R, 0R, 0R)
        Else

            ' The histogram is treated as bright when FindPhase is the maximum phase, and channel
            ' -1 resolves to channel 0 inside GetAutoThresholdRange.
            Dim rng As DOUBLERANGE = GetAutoThresholdRange(threshold.Histogram, _
                            FindPhase = mcFindPhase.mcFindPhaseMax, _
                                                  -1, opt)

            ' Automatic phase finding is turned off before the computed range is assigned to the
            ' threshold.
            CType(threshold, IMcThreshold).AutoFindPhase = mcFindPhase.mcFindPhaseNone
            CType(threshold, IMcThreshold).IntensityRange(-1) = rng

        End If

    End Sub



End Module
