' Declares the designer-maintained part of a document view that presents an image set as frames.
' It holds the ribbon and shape controls the view hosts, and the fields for the current document,
' image collections, frame selection and display options. It also declares the events raised to
' frame-host and view-settings listeners. Disposal releases the designer component container
' before handing off to the base view. Controls, document objects and frame state are instance
' fields shared by every member of the class, so any member that changes one changes what the
' others read.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Sets
Imports DevComponents.DotNetBar
Imports System.ComponentModel

''' <summary>Image document view class.</summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class McGalleryView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate
    Implements IMcDocumentView, IMcDocumentViewContextBar, ISupportInitialize, IMcFramesHost

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base disposal run even if disposing the component container
        ' throws, so the base view is never left undisposed.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components can also be Nothing when no component was ever placed in the
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents, so Handles clauses bind to its events, and
    ''' assigning a new instance moves those handlers to the new object automatically.
    ''' </summary>
    Friend WithEvents biAddBlank As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' without marshaling calls.
    ''' </summary>
    Friend WithEvents CleanupTimer As System.Windows.Forms.Timer
    Friend WithEvents biCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCBCut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rbClipboard As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents icCutCopy As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents biCrop As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCrop2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCBExtract As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCBAddBlank As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The ShapeContainer hosts the PowerPacks line shape below; a LineShape draws only when placed
    ''' inside such a container.
    ''' </summary>
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents lsFramePosition As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents cbAddActiveFrameOnly As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbDimension As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents icOptions03 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents icOptions04 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents liDimension As DevComponents.DotNetBar.LabelItem
    Friend WithEvents cbiShowEmpty As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents biAverage As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biDifference As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biDifference2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cbiDifference As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ciDifferenceWrap As DevComponents.Editors.ComboItem
    Friend WithEvents ciDifferenceDiffOnly As DevComponents.Editors.ComboItem
    Friend WithEvents ciDifferencePadFirst As DevComponents.Editors.ComboItem
    Friend WithEvents ciDifferencePadLast As DevComponents.Editors.ComboItem
    Friend WithEvents rbmcEdit As DevComponents.DotNetBar.RibbonBarMergeContainer
    Friend WithEvents rbEdit As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents biEdit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rbClose As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents biClose As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rbExtract As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents biExtract As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biExtract2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biExtractByFrame As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cbiAddLocation As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents ciAddLocationFirst As DevComponents.Editors.ComboItem
    Friend WithEvents ciAddLocationCurrent As DevComponents.Editors.ComboItem
    Friend WithEvents ciAddLocationNextCurrent As DevComponents.Editors.ComboItem
    Friend WithEvents ciAddLocationEnd As DevComponents.Editors.ComboItem
    Friend WithEvents icAdd As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents icBestFocusPlane As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbiBestFocusPlane As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbiNormalizeIllumination As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbiBottomUp As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbiPrefilter As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents udVarianceThreshold As QuavoFen.Controls.Common.Vb.McUpDownItem

#Region "Instance Data"
#Region "Control Data"
    ''' <summary>Initialization flag.</summary>
    Protected m_bInit As Boolean
#End Region 'Control Data

#Region ".NET Framework Disposal Data"
#End Region '.NET Framework Disposal Data

#Region "Application Data"
    ''' <summary>Interface to the QuavoFen.application instance.</summary>
    Private m_mcApplication As McApplication
    ''' <summary>Interface to the .NET Framework ribbon control instance.</summary>
    Private WithEvents m_rControl As RibbonControl

    ''' <summary>Storage for the interface to the IMcDocument instance.</summary>
    Private m_mcDocument As IMcDocument
#End Region 'Application Data 

#Region "Document Data"
    ''' <summary>Interface to the QuavoFen.images instance.</summary>
    Private WithEvents m_mcImages As McImages
    ''' <summary>
    ''' Declared WithEvents like m_mcImages, so replacing either reference unhooks handlers from the
    ''' old collection and hooks them to the new one.
    ''' </summary>
    Private WithEvents m_mcImageSets As McImageSets
    ''' <summary>Interface to the access image instance.</summary>
    Private m_mcImage As McImage
    Private m_mcImageSet As McImageSet
    ''' <summary>
    ''' Size is a structure, so this field holds its own copy rather than a shared reference, and it
    ''' starts as 0 by 0.
    ''' </summary>
    Private m_sImageSize As Size
    Private m_dStartDate As Date
    ''' <summary>
    ''' ArrayList is untyped, so items read from it must be cast back to their frame type before
    ''' use.
    ''' </summary>
    Private m_alFrames As ArrayList
    Private m_iFramesCount As Integer
    Private m_mcActiveFrame As McFrame
    ''' <summary>
    ''' Also an untyped ArrayList; it stays Nothing until a list is assigned, so members must create
    ''' it before adding to it.
    ''' </summary>
    Private m_alSelectedFrames As ArrayList
    Private m_bAddActiveFrameOnly As Boolean
    Private m_iAddLocation As Integer
    Private m_mcDiffSeqOpt As QuavoFen.IQL.Operations.mcDiffSeqOpt
    Private m_bShowRange As Boolean
    ''' <summary>
    ''' Integer fields start at zero and Boolean flags at False until assigned, which holds for
    ''' every range, step and display option declared here.
    ''' </summary>
    Private m_iRangeStart As Integer
    Private m_iRangeEnd As Integer
    Private m_bShowEvery As Boolean
    Private m_iShowEvery As Integer
    Private m_bFrameNumber As Boolean
    Private m_bFrameAbsTime As Boolean
    Private m_bFrameRelTime As Boolean
    Private m_mcDimension As QuavoFen.IQL.Sets.mcImageSetDimensions
    Private m_bShowEmpty As Boolean
    Private m_sFrameSize As Size

#End Region 'Document Data

#Region "View Data"
    Private m_ViewSettings As ViewSettingsChangedEventArgs
    Private m_sLastTab As String
    Private m_mcContextBar As McContextBar
    Private m_bActive As Boolean
    Private m_dFrameCollector As Double
#End Region 'View Data
#End Region 'Instance Data

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so these events can be raised without
    ''' first checking for subscribers.
    ''' </summary>
    Public Event ActiveFrameChanged As ActiveFrameChangedEventHandler
    Public Event SelectedFramesChanged As SelectedFramesChangedEventHandler


    ''' <summary>IMcDocumentView interface event. Sent when view settings change.</summary>
    Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged
    Public Event OptionsChanged As OptionsChangedEventHandler
    ''' <summary>
    ''' This PropertyChanged belongs to IMcFramesHost and uses its own delegate type, not the
    ''' System.ComponentModel notification interface, so listeners must subscribe through
    ''' IMcFramesHost.
    ''' </summary>
    Public Event PropertyChanged As IMcFramesHost.PropertyChangedEventHandler Implements IMcFramesHost.PropertyChanged
End Class
