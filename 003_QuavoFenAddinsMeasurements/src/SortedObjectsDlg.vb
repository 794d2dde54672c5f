' Dialog that edits a SortedObjectImageOptions object tied to a McMMData and starts creation of
' the sorted-objects image. SetParent supplies the data and options, and EnableControls copies the
' option values into the controls. The m_Busy flag is set during that copy so the change handlers,
' which write control values back into m_Options, ignore changes the code makes itself. Picking a
' background colour goes through the image's annotation overlay: a button selects a picker tool,
' its AreaPicked event sets the colour from the image pixels, and CleanPickTool then deselects the
' tool.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Commands.Overlays
Imports QuavoFen.IQL.Filters
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.ObjectManager

Public Class SortedObjectsDlg

    Sub New()
        ' InitializeComponent sets designer values that fire the ValueChanged and Click handlers;
        ' with m_Busy set they return early instead of writing into m_Options, which is still
        ' Nothing here.
        m_Busy = True
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Busy = False

        MySuperTooltip.AddSuperTooltipToTree(Me, True, "")

    End Sub

    ''' <summary>
    ''' Drops the references to the overlay, picker tool, data and options.
    ''' </summary>
    Private Sub Cleanup()
        m_ToolOvl = Nothing
        m_mcZoomedPickerTool = Nothing

        m_MMData = Nothing
        m_Options = Nothing
    End Sub

    Private m_MMData As McMMData
    Private image As McImage
    Private m_Options As SortedObjectImageOptions
    Private m_Busy As Boolean

    ''' <summary>
    ''' The image is found by walking up from the measurement data, so a Nothing parent leaves image
    ''' Nothing, and the background pick and AddAreaToThresholds then return at once.
    ''' </summary>
    Public Sub SetParent(ByVal par As McMMData, ByVal opt As SortedObjectImageOptions)

        m_MMData = par
        If Not m_MMData Is Nothing Then
            image = m_MMData.GetParent(Of McImage)()
        Else : image = Nothing
        End If
        m_Options = opt
        EnableControls()
    End Sub


    Private Sub EnableControls()
        ' Without data only the create button is disabled; the other controls keep whatever state
        ' they had.
        If m_MMData Is Nothing Then
            ButtonItemCreateSortedImage.Enabled = False
            Return
        End If
        m_Busy = True
        With m_MMData
            ' The button is usable only when the save tool is enabled for this data and the
            ' selected document is an image; otherwise the option controls below are not
            ' refreshed.
            ButtonItemCreateSortedImage.Enabled = (.IsToolEnabled(McMeasurements.enumMMTypesButtons.mmtSave, Nothing, True) AndAlso g_pApp.SelectedData.DataType = mcDocumentType.mcImageDoc)
            If ButtonItemCreateSortedImage.Enabled Then
                With m_Options

                    ButtonItemAutoBackColor.Checked = .BackgAuto
                    ColorPickerDropDownBackColor.SelectedColor = .BackgColor
                    ' A manual colour can be chosen only while automatic background is off.
                    ColorPickerDropDownBackColor.Enabled = Not .BackgAuto

                    McNumericUpDownIntervalX.Value = .GapSizeX
                    McNumericUpDownIntervalY.Value = .GapSizeY

                    ButtonItemAutoWidth.Checked = .ImageWidthAuto
                    McNumericUpDownWidth.Enabled = Not .ImageWidthAuto
                    McNumericUpDownWidth.Value = .ImageWidth

                    ButtonItemAutoHeight.Checked = .ImageHeightAuto
                    McNumericUpDownHeight.Enabled = Not .ImageHeightAuto
                    McNumericUpDownHeight.Value = .ImageHeight

                    ButtonItemFixedCellSize.Checked = .CellSizeFixed
                    ' Auto cell size only applies to a fixed cell size, so the spinners are
                    ' enabled only for fixed and not auto: fixed True with auto False enables
                    ' them, while auto True or fixed False disables them.
                    ButtonItemAutoCellSize.Enabled = .CellSizeFixed
                    ButtonItemAutoCellSize.Checked = .CellSizeAuto
                    McNumericUpDownCellWidth.Enabled = (.CellSizeFixed And (Not .CellSizeAuto))
                    McNumericUpDownCellHeight.Enabled = McNumericUpDownCellWidth.Enabled
                    McNumericUpDownCellWidth.Value = .CellWidth
                    McNumericUpDownCellHeight.Value = .CellHeight

                    ' The combo index is used directly as the enum value, so the list items must
                    ' follow the enum order.
                    ComboBoxOrientation.SelectedIndex = m_Options.ObjectOrientation

                End With          'm_Options
            End If
        End With          'm_MMData
        m_Busy = False

    End Sub

    ''' <summary>
    ''' Both create buttons run the same command, and it takes no arguments from this dialog.
    ''' </summary>
    Private Sub ButtonItemCreateSortedImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCreateSortedImage.Click, ButtonItemCreateSortedImage2.Click
        Dim Cmd As New CreateSortedObjectsImageCommand
        Cmd.Execute()
        Cmd = Nothing
    End Sub

    Private Sub ColorPickerDropDownBackColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerDropDownBackColor.SelectedColorChanged
        If m_Busy Then Return
        m_Options.BackgColor = (Me.ColorPickerDropDownBackColor.SelectedColor)
    End Sub

    Private Sub ButtonItemAutoBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemAutoBackColor.Click
        If m_Busy Then Return
        ' EnableControls follows so the colour picker's enabled state matches the new auto flag.
        m_Options.BackgAuto = Me.ButtonItemAutoBackColor.Checked
        EnableControls()
    End Sub

    ''' <summary>
    ''' One handler serves both spinners and stores both values, whichever one changed.
    ''' </summary>
    Private Sub McNumericUpDownIntervalX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericUpDownIntervalX.ValueChanged, McNumericUpDownIntervalY.ValueChanged
        If m_Busy Then Return
        m_Options.GapSizeX = CInt(Me.McNumericUpDownIntervalX.Value)
        m_Options.GapSizeY = CInt(Me.McNumericUpDownIntervalY.Value)
    End Sub

    Private Sub ButtonItemBackgroundColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemBackgroundColor.Click
        ' Set pointer to show tool
        If image Is Nothing Then Return
        m_ToolOvl = image.AnnotationOverlay
        ' The tool is chosen by its type name on the overlay and cast back to McZoomedPickerTool
        ' so its AreaPicked event reaches this form through the WithEvents field.
        m_mcZoomedPickerTool = CType(CType(m_ToolOvl, IMcGraphOverlay2).SelectTool("QuavoFen.IQL.Display.Overlays.McZoomedPickerTool", "", mcToolLevel.Normal), McZoomedPickerTool)
        ' AreaPicked acts only when Size is 1, so this value and the check there must match.
        m_mcZoomedPickerTool.Size = 1
        m_mcZoomedPickerTool.ShowOverlay = False
    End Sub

    ' McZoomedPickerTool Event
    Private WithEvents m_mcZoomedPickerTool As McZoomedPickerTool = Nothing
    ' McZoomedPickerTool Event
    Private Sub m_mcZoomedPickerTool_AreaPicked(ByVal PickArea As System.Drawing.Rectangle) Handles m_mcZoomedPickerTool.AreaPicked
        Dim AllFrames As Boolean = False
        ' Turning automatic background off makes EnableControls show the picked colour and enable
        ' the picker.
        If m_mcZoomedPickerTool.Size = 1 Then
            AddAreaToThresholds(PickArea)
            m_Options.BackgAuto = False
        End If
        ' The tool is deselected only after its Size has been read, because CleanPickTool sets the
        ' field to Nothing and so unhooks the event.
        CleanPickTool()
        EnableControls()
    End Sub

    Private WithEvents m_ToolOvl As McGraphOverlay = Nothing
    Private Sub CleanPickTool()
        If Not m_ToolOvl Is Nothing Then
            ' Selecting an empty tool name leaves the overlay with no active tool.
            CType(m_ToolOvl, IMcGraphOverlay2).SelectTool("", "", mcToolLevel.Normal)
            m_mcZoomedPickerTool = Nothing
            m_ToolOvl = Nothing
        End If
    End Sub

#Region " OldCode"

    ''' <summary>
    ''' Opens an in-place writable RGB region over the picked area and scales each pixel to 0-255.
    ''' BackgColor is assigned on every pixel, so the value left is that of the last pixel read, at
    ''' the bottom-right corner.
    ''' </summary>
    Public Sub AddAreaToThresholds(ByVal Area As Rectangle)
        Dim x%
        If image Is Nothing Then Return
        ' The range is inclusive, so a rectangle at (10,20) that is 3 wide and 2 high gives {10,
        ' 20, 12, 21}.
        Dim Range() As Integer = {Area.Left, Area.Top, Area.Right - 1, Area.Bottom - 1}
        Dim reg As McRegionAccess = Nothing
        Dim StepToByte As Double = 1
        Try
            Dim imgtype As New McImageType
            With imgtype
                .BitsPerChannel = image.BitsPerChannel
                ' Three chunky integer RGB channels are requested at the image's own bit depth, so
                ' GetPixel returns three values per pixel.
                .NumberOfChannels = 3
                .Interpretation = mcInterpretation.mcRGB
                .PixelDataType = mcPixelDataType.mcInteger
                .Organization = mcOrganization.mcChunky       'non planare
                .MinCastingLuminance = image.RangeMin
                .MaxCastingLuminance = image.RangeMax
            End With      'imgtype
            reg = image.CreateRegionAccessEx(imgtype, -1, -2, Range, mcRegionAccessMode.mcInplaceRA Or mcRegionAccessMode.mcWriteRA)

        Catch ex As Exception
            ' If the region cannot be opened the colour stays unchanged, but the caller still
            ' turns automatic background off.
            Return
        End Try
        ' With RangeMax 4095 the step is about 15.996, so 4095 maps to 256 and is clamped to 255;
        ' with RangeMax 255 the step is about 0.996 and 255 is also clamped to 255.
        StepToByte = image.RangeMax / 256
        Dim Col As Object = Nothing
        Dim ColDbl() As Double
        Dim y%, dim3%
        ReDim ColDbl(2)
        ' Coordinates are relative to the region, so both loops start at 0 and not at the area's
        ' corner.
        For y = 0 To Area.Bottom - Area.Top - 1
            For x = 0 To Area.Width - 1
                reg.GetPixel(Col, x, y)
                For dim3 = 0 To 2
                    ColDbl(dim3) = CType(Col(dim3), Double)
                    ColDbl(dim3) = Math.Min(255, CInt(ColDbl(dim3) / StepToByte))
                Next
                m_Options.BackgColor = Color.FromArgb(CInt(ColDbl(0)), CInt(ColDbl(1)), CInt(ColDbl(2)))
            Next
        Next
        reg = Nothing
    End Sub

    ''' <summary>
    ''' The controls are refreshed when the drop-down opens, so the create button reflects the
    ''' selection current at that moment.
    ''' </summary>
    Private Sub ButtonItemCreateSortedImage_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemCreateSortedImage.ExpandChange
        If ButtonItemCreateSortedImage.Expanded Then
            EnableControls()
        End If
    End Sub

    Private Sub ButtonItemAutoWidth_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemAutoWidth.Click
        If m_Busy Then Return
        ' Toggling auto width changes whether the width spinner is enabled, hence the refresh.
        m_Options.ImageWidthAuto = Me.ButtonItemAutoWidth.Checked
        EnableControls()
    End Sub

    Private Sub McNumericUpDownWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericUpDownWidth.ValueChanged
        If m_Busy Then Return
        ' No refresh is needed because no enabled state depends on the value.
        m_Options.ImageWidth = CInt(Me.McNumericUpDownWidth.Value)
    End Sub

    Private Sub ButtonItemAutoHeight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemAutoHeight.Click
        If m_Busy Then Return
        m_Options.ImageHeightAuto = Me.ButtonItemAutoHeight.Checked
        EnableControls()
    End Sub

    Private Sub McNumericUpDownHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericUpDownHeight.ValueChanged
        If m_Busy Then Return
        m_Options.ImageHeight = CInt(Me.McNumericUpDownHeight.Value)
    End Sub

    Private Sub ButtonItemFixedCellSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemFixedCellSize.Click
        If m_Busy Then Return
        ' Fixed cell size controls whether the auto-cell button and cell spinners are enabled.
        m_Options.CellSizeFixed = Me.ButtonItemFixedCellSize.Checked
        EnableControls()
    End Sub

    Private Sub ButtonItemAutoCellSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonItemAutoCellSize.Click
        If m_Busy Then Return
        m_Options.CellSizeAuto = Me.ButtonItemAutoCellSize.Checked
        EnableControls()
    End Sub

    ''' <summary>
    ''' Shared by both cell spinners, so width and height are always stored together.
    ''' </summary>
    Private Sub McNumericUpDownCellWidth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles McNumericUpDownCellWidth.ValueChanged, McNumericUpDownCellHeight.ValueChanged
        If m_Busy Then Return
        m_Options.CellWidth = CInt(Me.McNumericUpDownCellWidth.Value)
        m_Options.CellHeight = CInt(Me.McNumericUpDownCellHeight.Value)
    End Sub

    Private Sub ComboBoxOrientation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxOrientation.SelectedIndexChanged
        If m_Busy Then Return
        ' Reverse of the mapping in EnableControls: the index is cast to the orientation enum.
        m_Options.ObjectOrientation = CType(ComboBoxOrientation.SelectedIndex, SortedObjectImageOptions.eObjectOrientation)
    End Sub

    ' focus
    Private Sub LabelItemObjects_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItemObjects.Click
        ' Clicking a caption label moves focus to the spinner it labels.
        Me.McNumericUpDownIntervalX.Focus()
    End Sub
    Private Sub LabelItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItem2.Click
        Me.McNumericUpDownIntervalY.Focus()
    End Sub
    Private Sub LabelItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItem5.Click
        Me.McNumericUpDownCellWidth.Focus()
    End Sub
    Private Sub LabelItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItem6.Click
        Me.McNumericUpDownCellHeight.Focus()
    End Sub
    Private Sub LabelItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItem11.Click
        Me.McNumericUpDownWidth.Focus()
    End Sub
    Private Sub LabelItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItem12.Click
        Me.McNumericUpDownHeight.Focus()
    End Sub

#End Region      'oldcode

End Class
