' Shows and edits the display options of measurements, held in the shared options object
' m_OptionsLoc, through ribbon combos, toggles and pickers. The constructor fills the combos, and
' UpdateControls copies the options into the controls. Most handlers change one option, record it
' with OptionsCommandFromObject(...).RecordProperty, mark data windows dirty through
' UpdateDataWindowsIfNecessary, refresh the controls and, for font, label and outline changes,
' raise an event. The m_bIgnoreUpdates flag makes the handlers return early while the panel sets
' control values itself. When the application is attached, the count/size bar and the opacity menu
' are set up; when it is detached, they are torn down.
Imports System.Windows.Forms
Imports Janus.Windows.GridEX.EditControls
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.Controls
Imports QuavoFen.IQL.Filters

Partial Public Class AppearanceOptionsPanel
    Inherits Controls.Common.Vb.McUserControlPanel

    ''' <summary>
    ''' m_bIgnoreUpdates is set before InitializeComponent so that selection-change events raised
    ''' while the combos are filled, including the font selection below, return early and write
    ''' nothing back; it is cleared only after the position list is built.
    ''' </summary>
    Public Sub New()
        m_bIgnoreUpdates = True

        InitializeComponent()

        ' The label-measure button is hidden in the light version, and the ribbon bar of a new
        ' MeasureLabels control is hosted inside a container item.
        ButtonItemGrowFont.IsUp = True
        ButtonItemLabelMeas.Visible = Not IsLightVersion()
        ucMeasureLabels = New MeasureLabels
        ControlContainerItemMeasLabels.Control = ucMeasureLabels.RibbonBarMeasureLabels

        ' Builds eight line-end items tagged 0 to 7; SetLineEndsIndex compares these tags with
        ' LineEndsStyle - 1, so style 1 selects the first item.
        ComboBoxExLineEnds.Items.Clear()
        Dim item As ComboItem
        Dim i As Integer
        For i = 0 To 7
            item = New ComboItem
            item.ImageIndex = i
            item.Text = ""
            item.Tag = i
            ComboBoxExLineEnds.Items.Add(item)
        Next

        ' The point-shape list is only emptied here; it is refilled below, after its image list
        ' has been built.
        ComboBoxExPointShape.Items.Clear()
        comboFont.LoadFonts()
        ' Selects the font whose text exactly equals the stored font name; with no match the
        ' selection is left as it is.
        For Each fontItem As ComboItem In comboFont.Items
            If fontItem.Text = m_OptionsLoc.FontName Then
                comboFont.SelectedItem = fontItem
                Exit For
            End If
        Next

        ' Order matters: UpdateControls uses LabelPosition directly as the index into these
        ' thirteen entries, and cbPosition_SelectedIndexChanged casts the index back to
        ' mcmmlpTypes.
        Dim positions As String() = {My.Resources.Center, My.Resources.TopLeft, My.Resources.TopRight, _
                                     My.Resources.BottomLeft, My.Resources.BottomRight, My.Resources.FirstPoint, _
                                     My.Resources.LastPoint, My.Resources.TopLeftOutside, My.Resources.TopRightOutside, _
                                     My.Resources.BottomLeftOutside, My.Resources.BottomRightOutside, _
                                     My.Resources.FirstPointOutside, My.Resources.LastPointOutside}
        cbPosition.Items.Clear()
        For Each strPosition As String In positions
            cbPosition.Items.Add(strPosition)
        Next
        m_bIgnoreUpdates = False

        ' Cuts the PointShapes resource, a vertical strip, into nineteen 16x16 images; shape i is
        ' copied from the source rectangle at y = i * 16, so shape 3 comes from rows 48 to 63.
        Dim imgList As New ImageList
        imgList.ColorDepth = ColorDepth.Depth32Bit
        imgList.ImageSize = New Size(16, 16)
        Dim imgShapes As Image = My.Resources.PointShapes
        For i = 0 To 18
            Dim bmp As New Bitmap(16, 16, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim rcDest As New Rectangle(New Point(0, 0), bmp.Size)
            Dim g As Graphics = Graphics.FromImage(bmp)
            With g
                .DrawImage(imgShapes, rcDest, New Rectangle(New Point(0, i * 16), bmp.Size), GraphicsUnit.Pixel)
            End With
            ' Each Graphics is disposed once its bitmap is drawn, and the bitmap itself goes into
            ' the image list.
            g.Dispose()
            imgList.Images.Add(bmp)
        Next
        ComboBoxExPointShape.Images = imgList
        ' These items get no tag, so shapes are chosen by position only: UpdateControls selects
        ' index PointShape - 1.
        For i = 0 To 18
            item = New ComboItem
            item.ImageIndex = i
            item.Text = ""
            ComboBoxExPointShape.Items.Add(item)
        Next

        ComboBoxExStyle.Items.Clear()
        ' Five line-style items; index = LineStyle - 1, so style 1 shows the first image.
        For i = 0 To 4
            item = New ComboItem
            item.ImageIndex = i
            item.Text = ""
            ComboBoxExStyle.Items.Add(item)
        Next

        ' The count/size dialog shares m_OptionsLoc, and only its bar is docked inside the
        ' segmentation sub-panel; the dialog is disposed when the application is detached.
        m_CountSizeOptionsDlg = New CountSizeOptionsDlg
        m_CountSizeOptionsDlg.CountSizeOptionsBar.Text = ""
        m_CountSizeOptionsDlg.Options = m_OptionsLoc
        McSubPanelExpandableSegmentationOptions.Controls.Add(m_CountSizeOptionsDlg.CountSizeOptionsBar)
        m_CountSizeOptionsDlg.CountSizeOptionsBar.Dock = DockStyle.Top

        ' Shows the segmentation and count sub-panels and the pixel-tile checkbox only when the
        ' product tier has the flag with value 8.
        Dim bShowSegmentation As Boolean = g_pApp.Info.ProductTier.HasFlag(CType(8, QuavoFen.IQL.Application.McApplication.McInformation.ProductTiers))
        McSubPanelExpandableSegmentationOptions.Visible = bShowSegmentation
        McSubPanelExpandableCountOptions.Visible = bShowSegmentation
        CheckBoxItemOutlinePixelTiles.Visible = bShowSegmentation

        m_ComboBoxEx = ComboBoxItemClassName.ComboBoxEx
        Me.MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)
        Me.MySuperTooltip.Title(ButtonItemFilledOutlineOpacity) = My.Resources.FilledOutlinesOpacity
    End Sub

    ''' <summary>
    ''' Keeps the existing items when their count and their display names, in dictionary enumeration
    ''' order, match the classes; otherwise it rebuilds them, with the display name as text and the
    ''' class Value as tag. Then it selects the item whose tag equals ActiveClass and leaves the
    ''' selection unchanged if none does.
    ''' </summary>
    Private Sub SetClassNameCombo()
        Dim nClassesLoc As Integer = m_OptionsLoc.Classes.Items.Count
        Dim nItemCount As Integer = Me.ComboBoxItemClassName.Items.Count
        Dim bRefill As Boolean = True
        Dim item As ComboItem = Nothing
        Dim nIndex As Integer = 0
        If nClassesLoc = nItemCount Then
            bRefill = False
            For Each MMClassLoc As MMClassDescr In m_OptionsLoc.Classes.Items.Values
                item = DirectCast(Me.ComboBoxItemClassName.Items(nIndex), ComboItem)
                If item.Text <> MMClassLoc.DisplayName Then ' uggh the list order got all mixed up
                    bRefill = True
                    Exit For
                End If
                nIndex += 1
            Next
        End If

        If bRefill Then
            Me.ComboBoxItemClassName.Items.Clear()
            For Each MMClassLoc As MMClassDescr In m_OptionsLoc.Classes.Items.Values
                item = New ComboItem
                item.Text = MMClassLoc.DisplayName
                item.Tag = MMClassLoc.Value
                Me.ComboBoxItemClassName.Items.Add(item)
            Next
        End If

        ' After either branch the item count equals nClassesLoc, so this index loop stays in
        ' range.
        For nIndex = 0 To nClassesLoc - 1
            item = DirectCast(Me.ComboBoxItemClassName.Items(nIndex), ComboItem)
            If item.Tag = m_OptionsLoc.ActiveClass Then
                Me.ComboBoxItemClassName.SelectedIndex = nIndex
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Because items are tagged 0 to 7, a LineEndsStyle of 3 matches tag 2 and selects index 2;
    ''' with no match the selection stays as it was.
    ''' </summary>
    Private Sub SetLineEndsIndex()
        Dim nIndex As Integer = 0
        Dim item As ComboItem
        For Each item In Me.ComboBoxExLineEnds.Items
            If item.Tag = m_OptionsLoc.LineEndsStyle - 1 Then
                Me.ComboBoxExLineEnds.SelectedIndex = nIndex
            End If
            nIndex += 1
        Next
    End Sub
    ''' <summary>
    ''' Builds eleven items, "0%" to "100%" in steps of 10, each tagged with its integer value. With
    ''' bClear the click handlers are removed and the list is emptied instead; this path is used
    ''' when the application is detached.
    ''' </summary>
    Private Sub FillOpacityValues(Optional ByVal bClear As Boolean = False)
        Dim item As DevComponents.DotNetBar.ButtonItem
        If bClear Then
            For Each item In Me.ButtonItemFilledOutlineOpacity.SubItems
                RemoveHandler item.Click, AddressOf FilledOpacityClick
            Next
            Me.ButtonItemFilledOutlineOpacity.SubItems.Clear()
            Exit Sub
        End If

        Me.ButtonItemFilledOutlineOpacity.SubItems.Clear()
        For nValue As Integer = 0 To 100 Step 10
            Dim newItem As New DevComponents.DotNetBar.ButtonItem
            newItem.Text = String.Format("{0}%", nValue)
            newItem.Tag = nValue

            AddHandler newItem.Click, AddressOf FilledOpacityClick
            Me.ButtonItemFilledOutlineOpacity.SubItems.Add(newItem)
        Next
    End Sub
    ''' <summary>
    ''' The Tag of the clicked item (0 to 100) becomes the opacity; ApplyOutlineChanges then runs
    ''' UpdateControls, which moves the check mark to that item.
    ''' </summary>
    Private Sub FilledOpacityClick(ByVal sender As Object, ByVal e As System.EventArgs)
        m_OptionsLoc.FilledOutlinesOpacity = sender.Tag
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.FilledOutlinesOpacity)
        ApplyOutlineChanges()
    End Sub
    ''' <summary>
    ''' True copies every option into the controls with m_bIgnoreUpdates set, so the assignments do
    ''' not re-enter the handlers. False reads back only the two segmentation toggles. Exceptions
    ''' are swallowed, and the catch clears the flag again so the panel does not stay muted.
    ''' </summary>
    Public Sub UpdateControls(Optional ByVal bSetToDialogElseRead As Boolean = True)
        Try

            If m_OptionsLoc Is Nothing Then Return

            If bSetToDialogElseRead Then
                m_bIgnoreUpdates = True

                ' Combo indexes start at zero and the line-style enum starts at one: LineStyle 2
                ' selects index 1.
                Me.ComboBoxExStyle.SelectedIndex = m_OptionsLoc.LineStyle - 1
                SetLineEndsIndex()

                ' The point shape comes from the active class, not from the global options, just
                ' like the line colour below.
                Me.ComboBoxExPointShape.SelectedIndex = m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).PointShape - 1

                SetSelectionFont()

                Me.FontSize = m_OptionsLoc.TextSize
                buttonFontBold.Checked = m_OptionsLoc.FontBold
                buttonFontItalic.Checked = m_OptionsLoc.FontItalic
                buttonFontUnderline.Checked = m_OptionsLoc.FontUnderline
                buttonLblShadow.Checked = m_OptionsLoc.LabelShadow
                ButtonLblClassColor.Checked = m_OptionsLoc.LabelClassColor

                ' Label type and position are used directly as indexes, which relies on the order
                ' in which the combo items were added.
                cbLabel.SelectedIndex = m_OptionsLoc.LabelType
                cbPosition.SelectedIndex = m_OptionsLoc.LabelPosition

                SuperTooltip1.GetSuperTooltip(cbLabel).HeaderText = cbLabel.Text

                ColorPickerLine.SelectedColor = m_OptionsLoc.Classes(m_OptionsLoc.ActiveClass).LineColor
                ' The text colour picker is disabled while labels take the colour of their class.
                buttonTextColor.Enabled = Not m_OptionsLoc.LabelClassColor
                buttonTextColor.SelectedColor = m_OptionsLoc.TextColor

                Me.CheckBoxItemFill.Checked = m_OptionsLoc.FilledOutlines

                Me.ButtonItemFilledOutlineOpacity.Enabled = m_OptionsLoc.FilledOutlines
                Me.ButtonItemFilledOutlineOpacity.Text = String.Format(" {0}%", m_OptionsLoc.FilledOutlinesOpacity)

                ' Only the opacity item whose tag equals the stored value is checked; for example,
                ' 30 checks "30%".
                For Each item As ButtonItem In Me.ButtonItemFilledOutlineOpacity.SubItems
                    item.Checked = item.Tag = m_OptionsLoc.FilledOutlinesOpacity
                Next

                Me.CheckBoxItemSnapToPixelCenter.Checked = m_OptionsLoc.SnapToPixelCenter
                Me.Width_fpLongInteger.Value = m_OptionsLoc.LineWidth
                SetClassNameCombo()

                Me.fpDecimals.Value = m_OptionsLoc.NDecimals
                Me.chShowUnits.Checked = m_OptionsLoc.ShowUnits
                Me.chShowAbbrev.Checked = m_OptionsLoc.ShowAbbreviation
                Me.chDynamicLabelDensity.Checked = m_OptionsLoc.DynamicLabels
                Me.chLabelAutoSize.Checked = m_OptionsLoc.AutosizeLabels
                Me.chCrossBars.Checked = m_OptionsLoc.ShowPreviewCrossBars
                Me.chCrossHair.Checked = m_OptionsLoc.ShowCrosshair
                Me.chToolTips.Checked = m_OptionsLoc.ShowToolTips

                Me.ButtonItemCloseThresholdToolAfterCount.Checked = m_OptionsLoc.CloseThresholdToolAfterCount
                Me.ButtonItemAccumulate.Checked = m_OptionsLoc.Segmentation.Accumulate
                ' "Use as outlines" can be changed only while accumulate is on, and Reset is
                ' always shown as the opposite of Accumulate.
                ButtonItemUseAsOutlines.Enabled = m_OptionsLoc.Segmentation.Accumulate
                Me.ButtonItemUseAsOutlines.Checked = m_OptionsLoc.Segmentation.UseObjectsAsOutlines

                Me.ButtonItemReset.Checked = Not ButtonItemAccumulate.Checked
                Me.CheckBoxItemOutlinePixelTiles.Checked = m_OptionsLoc.Segmentation.OutlinePixelTiles
                SetCountButtons()
                EnableControls()
                m_bIgnoreUpdates = False
            Else
                m_OptionsLoc.Segmentation.Accumulate = Me.ButtonItemAccumulate.Checked
                m_OptionsLoc.Segmentation.UseObjectsAsOutlines = Me.ButtonItemUseAsOutlines.Checked
            End If
        Catch ex As Exception
            If bSetToDialogElseRead Then m_bIgnoreUpdates = False
        End Try
    End Sub
    ''' <summary>
    ''' Units, abbreviation and label-measure options are enabled only for label types that include
    ''' a measurement. The Set button follows the delete-selection button state of the GetMD result
    ''' and is disabled when GetMD returns Nothing. Remove-class needs at least two classes.
    ''' </summary>
    Private Sub EnableControls()
        Me.chShowUnits.Enabled = m_OptionsLoc.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement Or m_OptionsLoc.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement
        Me.chShowAbbrev.Enabled = Me.chShowUnits.Enabled
        Me.ButtonItemLabelMeas.Enabled = Me.chShowUnits.Enabled

        If Not GetMD(Nothing, False) Is Nothing Then
            Me.ButtonItemSet.Enabled = GetMD(Nothing, False).IsButtonEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteSel)
        Else
            Me.ButtonItemSet.Enabled = False
        End If

        Me.ButtonItemRemoveClass.Enabled = Me.ComboBoxItemClassName.Items.Count > 1

    End Sub

    ''' <summary>
    ''' On attach, the order is: take the local events, bind the dialog, build the opacity menu,
    ''' then refresh. On detach, the handlers are released and the dialog is disposed and set to
    ''' Nothing.
    ''' </summary>
    Private Sub AppearanceOptions_ApplicationChanged(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.ApplicationChanged

        If mcApplication IsNot Nothing Then
            mLocalEvents = gLocalEvents
            m_CountSizeOptionsDlg.Application = mcApplication
            FillOpacityValues()
            UpdateControls()

        Else
            mLocalEvents = Nothing

            FillOpacityValues(True)
            m_CountSizeOptionsDlg.Dispose()
            m_CountSizeOptionsDlg = Nothing
        End If
    End Sub

    Private Sub AppearanceOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UpdateControls()
    End Sub


#Region "Font Options"
    ''' <summary>
    ''' Shared end step of the font handlers: mark data windows dirty with the combined flag value,
    ''' refresh the controls, then notify listeners through ApplyFontChangesEvent.
    ''' </summary>
    Private Sub ApplyFontChanges()
        UpdateDataWindowsIfNecessary(m_OptionsLoc, CType(393264, McMMData.enumSFDirtyFlags))
        UpdateControls()
        RaiseEvent ApplyFontChangesEvent()
    End Sub
    ''' <summary>
    ''' Marks only the label text as dirty and refreshes, without raising an event.
    ''' </summary>
    Private Sub ApplyLabelChanges()
        UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfLabelText)
        UpdateControls()
    End Sub
    ''' <summary>
    ''' The font name is taken from the text of the selected item, and the Font property is recorded
    ''' before the change is applied.
    ''' </summary>
    Private Sub comboFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFont.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.FontName = comboFont.SelectedItem.ToString
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()
    End Sub

    Private Sub comboFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFontSize.Click
        If m_bIgnoreUpdates Then Return
        If comboFontSize.SelectedItem Is Nothing Then Return
        ' The size is parsed from the text of the selected item; Integer.Parse is not guarded
        ' here.
        m_OptionsLoc.TextSize = Integer.Parse(comboFontSize.SelectedItem.ToString)
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()
    End Sub
    ''' <summary>
    ''' Get parses the text of the selected item, and any exception is swallowed. Set exits early
    ''' when that size is already selected; otherwise it selects the item whose text matches, or
    ''' index -1, which clears the selection, when none does.
    ''' </summary>
    Public Property FontSize() As Integer
        Get
            Try
                Return Integer.Parse(comboFontSize.SelectedItem.ToString)
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal value As Integer)
            Try

                Dim strValue As String = value.ToString

                If comboFontSize Is Nothing Then Exit Property

                If comboFontSize.SelectedItem IsNot Nothing Then
                    If comboFontSize.SelectedItem.ToString = strValue Then
                        Exit Property
                    End If
                End If

                Dim iLoc As Integer = -1
                Dim i As Integer = 0
                For i = 0 To comboFontSize.Items.Count - 1
                    If comboFontSize.Items(i).ToString = strValue Then iLoc = i : Exit For
                Next
                comboFontSize.SelectedIndex = iLoc

            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' FindStringExact returns -1 for an unknown font name, so the selection is then cleared.
    ''' </summary>
    Public Sub SetSelectionFont()
        If comboFont.SelectedItem Is Nothing OrElse comboFont.SelectedItem.ToString <> m_OptionsLoc.FontName Then
            comboFont.SelectedIndex = comboFont.FindStringExact(m_OptionsLoc.FontName)
        End If
    End Sub
    ''' <summary>
    ''' The toggles flip the stored value rather than reading the button state; UpdateControls then
    ''' sets the button from the option.
    ''' </summary>
    Private Sub buttonFontBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonFontBold.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.FontBold = Not m_OptionsLoc.FontBold
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()
    End Sub
    Private Sub buttonFontItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonFontItalic.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.FontItalic = Not m_OptionsLoc.FontItalic
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()
    End Sub
    Private Sub buttonFontUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonFontUnderline.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.FontUnderline = Not m_OptionsLoc.FontUnderline
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()
    End Sub
    Private Sub buttonFontStrike_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.FontStrike = Not m_OptionsLoc.FontStrike
        ApplyFontChanges()
    End Sub

    Private Sub buttonTextColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonTextColor.SelectedColorChanged
        If m_bIgnoreUpdates Then Return
        ' The comparison skips recording and applying when the picker reports the colour already
        ' stored.
        If buttonTextColor.SelectedColor <> m_OptionsLoc.TextColor Then
            m_OptionsLoc.TextColor = Me.buttonTextColor.SelectedColor
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.TextColor)
            ApplyFontChanges()
        End If
    End Sub

    Private Sub chShowUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chShowUnits.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.ShowUnits = Not m_OptionsLoc.ShowUnits
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ShowUnits)
        ' Uses its own combined flag value, and raises no event.
        UpdateDataWindowsIfNecessary(m_OptionsLoc, CType(401440, McMMData.enumSFDirtyFlags))
        UpdateControls()
    End Sub

    Private Sub chShowAbbrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chShowAbbrev.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.ShowAbbreviation = Not m_OptionsLoc.ShowAbbreviation
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ShowAbbreviation)
        UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfLabelText)
        UpdateControls()
    End Sub
    Private Sub chCrossHair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chCrossHair.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.ShowCrosshair = Not m_OptionsLoc.ShowCrosshair
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ShowCrosshair)
        UpdateControls()
        ' After the toggle, the draw objects of the shared gManualMeasurements are removed.
        gManualMeasurements.RemoveDrawObjects(Nothing)
    End Sub

    Private Sub chToolTips_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chToolTips.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.ShowToolTips = Not m_OptionsLoc.ShowToolTips
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ShowToolTips)
        UpdateControls()
    End Sub
    Private Sub chCrossBars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chCrossBars.Click
        If m_bIgnoreUpdates Then Return
        m_OptionsLoc.ShowPreviewCrossBars = Not m_OptionsLoc.ShowPreviewCrossBars
        OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ShowPreviewCrossBars)
        ' Cross bars are treated as an outline change; afterwards the current tool is selected
        ' again when GetMD returns an object.
        ApplyOutlineChanges()
        If Not GetMD(Nothing, True) Is Nothing Then GetMD(Nothing, True).SelectCurrentTool()
    End Sub
#End Region


#Region "Label Options"
    Private Sub cbLabel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLabel.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        ' This guard stops an unchanged type from being recorded; listeners get the label-text
        ' flag.
        If cbLabel.SelectedIndex <> m_OptionsLoc.LabelType Then

            m_OptionsLoc.LabelType = cbLabel.SelectedIndex
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LabelType)
            UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfLabelText)
            UpdateControls()
            RaiseEvent ApplyLabelChangesEvent(McMMData.enumSFDirtyFlags.sfdfLabelText)

        End If
    End Sub
    Private Sub cbPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPosition.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return

        ' Same pattern as the label type, but with the label-position dirty flag.
        If cbPosition.SelectedIndex <> CInt(m_OptionsLoc.LabelPosition) Then
            m_OptionsLoc.LabelPosition = CType(cbPosition.SelectedIndex, McMMOptions.mcmmlpTypes)
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LabelPosition)
            UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfLabelPosition)
            UpdateControls()
            RaiseEvent ApplyLabelChangesEvent(McMMData.enumSFDirtyFlags.sfdfLabelPosition)
        End If

    End Sub
#End Region

#Region "Outline Options"

    Private Sub ApplyOutlineChanges()
        ' Class information is updated only when the options belong to McMMData, checked by
        ' comparing type-name strings; then line properties are marked dirty, the controls are
        ' refreshed and the outline event is raised.
        If m_OptionsLoc.ParentClassName = GetType(McMMData).ToString Then
            UpdateClassInfoIfChanged()
        End If
        UpdateDataWindowsIfNecessary(m_OptionsLoc, McMMData.enumSFDirtyFlags.sfdfLineProperties)
        UpdateControls()
        RaiseEvent ApplyOutlineChangesEvent()

    End Sub
    Private Sub ComboBoxExStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxExStyle.SelectedIndexChanged
        If m_bIgnoreUpdates Then Return
        ' Adding one turns the zero-based index back into the enum: index 0 stores style 1.
        If ComboBoxExStyle.SelectedIndex <> CInt(m_OptionsLoc.LineStyle) - 1 Then
            m_OptionsLoc.LineStyle = CType(ComboBoxExStyle.SelectedIndex + 1, McMMOptions.mcmmlsTypes)
            OptionsCommandFromObject(m_OptionsLoc).RecordProperty(OptionsCommand.Properties.LineStyle)

            ApplyOutlineChanges()
        End If
    End Sub
#End Region

End Class
