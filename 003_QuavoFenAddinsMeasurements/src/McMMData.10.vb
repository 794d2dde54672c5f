' Defines the bit flags the measurement operator uses to record which parts of its state have
' changed, and the slot order for a statistics summary. Single flags are distinct powers of two
' and masks are Or-combinations of them. Many names are aliases sharing a value, so different
' handlers can test the same change under their own names.
Option Strict On
Option Explicit On
Option Infer Off

Imports QuavoFen.IQL
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.MsgBoxResult

Partial Public Class McMMData
    Inherits QuavoFen.IQL.Framework.McOperator

    Public Enum enumSFDirtyFlags As Integer
        sfdfNone = 0
        sfdfShownRows = 1
        sfdfToolButtons = 2
        sfdfSelectedSubFeatures = 4
        sfdfLineProperties = 8
        sfdfFont = 16
        ''' <summary>
        ''' Equals sfdfLabelText Or sfdfLabelPosition Or sfdfLabelShowUnits: 32 + 131072 + 262144 =
        ''' 393248.
        ''' </summary>
        sfdfLabelProperties = 393248
        sfdfDecimalPlaces = 64
        sfdfActiveTool = 128
        sfdfLabelText = 32
        sfdfLabelPosition = 131072
        sfdfLabelShowUnits = 262144
        sfdfMeasurementsList = 256
        sfdfMeasurementsLabel = 512
        ''' <summary>
        ''' Adds sfdfLineProperties and sfdfFont to the label bits: 393248 + 8 + 16 = 393272.
        ''' </summary>
        sfdfFeaturesDisplay = 393272
        ''' <summary>
        ''' Sum of 262144, 32768, 4096, 256, 64 and 1, so a test with And reacts to unit, value,
        ''' list, decimal-place and shown-row changes, plus bit 32768.
        ''' </summary>
        sfdfMaskDataTableStale = 299329
        sfdfMaskDataTableSelectionStale = 4
        sfdfMaskMeas = 7
        sfdfFeatureMustRebuild = 1024
        sfdfMaskFeature = 1024
        sfdfValue = 4096
        sfdfLabelType = 8192
        sfdfShown = 16384
        sfdfHidden = 32769
        sfdfSelected = 65536
        ''' <summary>
        ''' 32768 + 16384 + 8192 + 4096 + 1 = 61441, which covers the sfdfShown, sfdfLabelType and
        ''' sfdfValue bits among others.
        ''' </summary>
        sfdfMaskSubFeature = 61441
        sfdfParentFeature = 524288
        sfdfOverlayProperty = 1048576
        ''' <summary>
        ''' With every bit set, a test with And against this value matches any flag.
        ''' </summary>
        sfdfAll = -1
        ''' <summary>
        ''' Names from here on may share a value with an earlier member, and Enum.ToString on a
        ''' shared value can return any of those names, so compare with And rather than by name.
        ''' </summary>
        sfdfData = sfdfValue
        sfdfClass = 1 << 21
        sfdfColor = 1 << 22
        sfdfStatistics = 1 << 23
        sfdfCatGroupsSort = 1 << 24
        sfdfFeatureBorderStyle = sfdfLineProperties
        sfdfFeatureBorderWidth = sfdfLineProperties
        sfdfFeaturePointShape = sfdfLineProperties
        sfdfFeaturesSelect = sfdfSelectedSubFeatures
        sfdfObjectsSelect = sfdfSelected
        sfdfObjectsList = sfdfShownRows
        sfdfMeasValues = sfdfValue
        sfdfNeedsDisplayObj = 1 << 25
        sfdfNeedsMMObj = 1 << 26
        sfdfPolyFormatSet = 1 << 27
        sfdfOverlayAdditional = 1 << 28
        sfdfOverlayMisc = sfdfOverlayProperty
        ' Names the views' handlers test: the same bits as the changes they stand for, or bits of their own.
        sfdfObjLabelText = sfdfLabelText
        sfdfMeasUnits = sfdfLabelShowUnits
        sfdfObjMeasUnits = sfdfLabelShowUnits
        sfdfDataChanged = sfdfValue
        sfdfSFClassChanged = sfdfClass
        sfdfGeneral = sfdfValue
        sfdfSelection = sfdfSelected
        sfdfCalibration = 1 << 29
        sfdfCustom = 1 << 30
    End Enum

    ''' <summary>
    ''' Each value is the slot of that statistic in the array that StatsClass reads.
    ''' </summary>
    Public Enum mcStatsTypes As Integer
        mcStatsMean = 0
        mcStatsStDev = 1
        mcStatsMin = 2
        mcStatsMax = 3
        mcStatsRange = 4
        mcStatsSum = 5
        mcStatsIMin = 6
        mcStatsIMax = 7
        mcStatsNItems = 8
    End Enum
End Class
