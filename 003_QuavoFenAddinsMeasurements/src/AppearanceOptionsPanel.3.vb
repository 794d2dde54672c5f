' Declares the ribbon bars, combo boxes, group panels and check and button items of an appearance
' options panel, and exposes the measurement options object the panel works with. On first read,
' the Options getter takes that object from the global manual measurements instance and then
' reuses it. The setter replaces it and hands the same object to the count/size options dialog
' when one exists, so the panel and dialog share one instance.
Imports DevComponents.DotNetBar
Imports QuavoFen.Addins.Measurements.My.Resources
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Framework
Imports System.Drawing.Drawing2D
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.IQL.Features

Partial Public Class AppearanceOptionsPanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

    Public WithEvents RibbonBarOutlines As DevComponents.DotNetBar.RibbonBar
    Public WithEvents RibbonBarLabels As DevComponents.DotNetBar.RibbonBar
    Public WithEvents RibbonBarCursor As DevComponents.DotNetBar.RibbonBar
    Public WithEvents RibbonBarFont As DevComponents.DotNetBar.RibbonBar
    Public WithEvents RibbonBarClass As DevComponents.DotNetBar.RibbonBar
    Public WithEvents cbPosition As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public WithEvents GroupPanelLabels As DevComponents.DotNetBar.Controls.GroupPanel
    Public WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Public WithEvents ButtonItemCount3 As DevComponents.DotNetBar.ButtonItem
    Public WithEvents ComboBoxExStyle As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public WithEvents GroupPanelSegmentationOptions As DevComponents.DotNetBar.Controls.GroupPanel
    Public WithEvents McSubPanelExpandableSegmentationOptions As QuavoFen.Controls.Common.Vb.McSubPanelExpandable
    Public WithEvents CheckBoxItemSnapToPixelCenter As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents ItemContainerDecimals As DevComponents.DotNetBar.ItemContainer
    Public WithEvents ButtonItemLabelMeas As DevComponents.DotNetBar.ButtonItem
    Public WithEvents chDynamicLabelDensity As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents CheckBoxItemOutlinePixelTiles As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents ButtonLblClassColor As DevComponents.DotNetBar.ButtonItem
    Public WithEvents chLabelAutoSize As DevComponents.DotNetBar.CheckBoxItem

#Region " Fields "
    ''' <summary>
    ''' Declared WithEvents so handlers in this class can subscribe to its events.
    ''' </summary>
    Dim WithEvents mLocalEvents As LocalEvents
    Dim WithEvents m_ComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
#End Region

#Region " Properties "
    ''' <summary>
    ''' Private alias that returns the public Options property, so reading it also triggers the
    ''' first-read fetch.
    ''' </summary>
    Private ReadOnly Property m_OptionsLoc() As McMMOptions
        Get
            Return Options
        End Get
    End Property

    Public Property Options() As McMMOptions
        Get
            ' Stop pauses in the debugger when the global instance is missing; the fetch below
            ' reads its Options.
            If (gManualMeasurements Is Nothing) = True Then Stop
            ' Fetches only while unset, so later reassignments of the global Options reference are
            ' not seen here.
            If (_Options Is Nothing) = True _
            Then _Options = gManualMeasurements.Options
            Return _Options
        End Get
        Set(ByVal value As McMMOptions)
            _Options = value
            ' When no dialog exists yet, only the local field changes.
            If (Not m_CountSizeOptionsDlg Is Nothing) Then
                m_CountSizeOptionsDlg.Options = _Options
            End If
        End Set
    End Property
#End Region

End Class
