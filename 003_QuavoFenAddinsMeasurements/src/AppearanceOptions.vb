' Ribbon panel for editing the measurement appearance options held in m_Options: line style, line
' ends, per-class point shape and line colour, label font and colour, label type, decimals,
' display toggles and the list of measurement classes. Data moves in two directions.
' UpdateControls copies option values into the controls while m_bIgnoreUpdates is set. Each
' control handler writes its value back to m_Options, records the property on the options command,
' pushes dirty flags through UpdateDataWindowsIfNecessary and then reloads the controls. A typed
' class rename is marked pending in the class combo's Tag and committed later by
' UpdateClassInfoIfChanged.
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine

Partial Public Class AppearanceOptions

    ''' <summary>
    ''' Re-entrancy guard. While True, every handler that checks it returns at once, so setting
    ''' controls from code does not write values back into m_Options. It starts True so that events
    ''' raised during construction are ignored.
    ''' </summary>
    Private m_bIgnoreUpdates As Boolean = True
    ''' <summary>
    ''' Shared application event source, attached when an application is set and detached when it is
    ''' cleared; its UpdateData event drives reloads of the panel.
    ''' </summary>
    Private WithEvents mLocalEvents As LocalEvents

    ''' <summary>
    ''' Builds the image-only pick lists and hosts the measure-labels ribbon before clearing the
    ''' guard, so control setup never reaches the option handlers.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        m_bIgnoreUpdates = True

        InitializeComponent()

        ' The measure-labels user control is created here, and its ribbon bar is embedded in the
        ' container item on this panel.
        ucMeasureLabels = New MeasureLabels()
        '... This code is called from your constructor
        Me.ControlContainerItemMeasLabels.Control = Me.ucMeasureLabels.RibbonBarMeasureLabels

        ButtonItemGrowFont.IsUp = True


        ' Eight line-end entries that show images 0 to 7 from the combo's image list with no text.
        ' A selected index maps to LineEndsStyle as index + 1.
        ComboBoxExLineEnds.Items.Clear()
        Dim itm As DevComponents.Editors.ComboItem
        For i As Integer = 0 To 7
            itm = New DevComponents.Editors.ComboItem()
            itm.ImageIndex = i
            itm.Text = ""
            Me.ComboBoxExLineEnds.Items.Add(itm)
        Next

        Me.ComboBoxExPointShape.Items.Clear()

        Dim ilMain As ImageList = New ImageList()
        ' A 32-bit depth keeps the alpha channel of the shape tiles cut out below.
        ilMain.ColorDepth = ColorDepth.Depth32Bit
        ilMain.ImageSize = New Size(16, 16)
        Dim bmpMain As Bitmap
        Dim gr As Graphics
        Dim rend As Rectangle
        Dim bmPointShapes As Image = My.Resources.PointShapes

        ' The PointShapes resource is read as a vertical strip of 16x16 tiles, and row nRow is
        ' copied from y = nRow * 16. For example, row 2 comes from y 32 to 47. The 19 rows reach
        ' down to y = 304.
        For nRow As Integer = 0 To 18
            bmpMain = New Bitmap(16, 16, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            rend = New Rectangle(New Point(0, 0), bmpMain.Size)
            gr = Graphics.FromImage(bmpMain)
            gr.DrawImage(bmPointShapes, rend, New Rectangle(New Point(0, nRow * 16), bmpMain.Size), GraphicsUnit.Pixel)
            ' Each Graphics is disposed inside the loop, so only the bitmap is kept in the image
            ' list.
            gr.Dispose()
            ilMain.Images.Add(bmpMain)
        Next

        ' One combo item for each point-shape tile, in strip order. A selected index maps to the
        ' class's PointShape as index + 1.
        For iImage As Integer = 0 To 18
            itm = New DevComponents.Editors.ComboItem()
            itm.Image = ilMain.Images.Item(iImage)
            itm.Text = ""
            Me.ComboBoxExPointShape.Items.Add(itm)
        Next iImage


        ' Five line-style entries. LineStyle is stored 1-based, so LineStyle 3 is shown as index
        ' 2.
        ComboBoxExStyle.Items.Clear()
        For i As Integer = 0 To 4
            itm = New DevComponents.Editors.ComboItem()
            itm.ImageIndex = i
            itm.Text = ""
            Me.ComboBoxExStyle.Items.Add(itm)
        Next


        Dim sList As String = ""
        Dim alist As String() = sList.Split(",")
        Dim sitem As String
        Me.cbPosition.Items.Clear()
        For Each sitem In alist
            Me.cbPosition.Items.Add(sitem)
        Next


        ' From this point, user changes to the controls reach the handlers.
        m_bIgnoreUpdates = False

        ' Attaches the inner editor of the class-name item so that Enter key-up and Validating can
        ' commit a typed class name.
        m_ComboBoxEx = ComboBoxItemClassName.ComboBoxEx

        MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)

        ' The Set button is bound to the application's ApplyClass command, so its enabled state
        ' follows the command state that EnableControls sets.
        ButtonItemSet.Command = g_pApp.Commands.Item("Measure.Measurements.ApplyClass").Command

    End Sub

    ''' <summary>
    ''' Rebuilds the class combo from the class collection, in enumeration order. Each item shows
    ''' the display name and keeps the class value in Tag, which the selection, removal and lookup
    ''' code all read back.
    ''' </summary>
    Private Sub FillClassesCombo()
        Dim itm As DevComponents.Editors.ComboItem = Nothing
        ComboBoxItemClassName.Items.Clear()
        For Each clsdesc As MMClassDescr In m_Options.Classes.Items.Values
            itm = New DevComponents.Editors.ComboItem()
            itm.Text = clsdesc.DisplayName
            itm.Tag = clsdesc.Value
            Me.ComboBoxItemClassName.Items.Add(itm)
        Next
    End Sub
    ''' <summary>
    ''' Fires when the class collection assigned in SetClassNameCombo reports a change, so the combo
    ''' is rebuilt even when the change did not come from this panel.
    ''' </summary>
    Private Sub m_Classes_ClassesChanged() Handles m_Classes.ClassesChanged
        FillClassesCombo()
    End Sub
    Private WithEvents m_Classes As MMClasses
    ''' <summary>
    ''' Syncs the class combo with the active class. The combo is rebuilt only when the item count
    ''' differs from the collection count or a displayed name differs at the same position. Then the
    ''' item whose Tag equals ActiveClass is selected.
    ''' </summary>
    Private Sub SetClassNameCombo()
        ' Assigning the WithEvents field moves the ClassesChanged subscription to the current
        ' collection.
        m_Classes = m_Options.Classes
        ' Reached from UpdateControls while the guard is set, so the spin box's ValueChanged
        ' handler does not write ActiveClass back.
        Class_fpLong.Value = m_Options.ActiveClass
        Dim bmarc As Boolean = True
        Dim itm As DevComponents.Editors.ComboItem = Nothing
        Dim ii As Integer
        Dim nCount As Integer = m_Options.Classes.Items.Count
        Dim nCC As Integer = ComboBoxItemClassName.Items.Count
        bmarc = True
        ii = 0
        ' Positions are compared in the same enumeration order that FillClassesCombo uses. With
        ' equal counts, an unchanged list is not rebuilt, and the user's current selection and
        ' text survive.
        If nCount = nCC Then
            bmarc = False
            For Each clsdesc As MMClassDescr In m_Options.Classes.Items.Values
                itm = ComboBoxItemClassName.Items.Item(ii)
                If itm.Text <> clsdesc.DisplayName Then
                    bmarc = True
                    Exit For
                End If
                ii = ii + 1
            Next
        End If
        If bmarc Then
            FillClassesCombo()
        End If

        For ii = 0 To nCount - 1
            itm = ComboBoxItemClassName.Items.Item(ii)
            If itm.Tag = m_Options.ActiveClass AndAlso ii < ComboBoxItemClassName.Items.Count Then
                ' The previous guard value is saved and restored, not forced to False, because
                ' this method also runs inside UpdateControls, which expects the guard to stay set
                ' until it finishes.
                Dim bia As Boolean = m_bIgnoreUpdates
                m_bIgnoreUpdates = True
                Try
                    ComboBoxItemClassName.SelectedIndex = ii
                Catch ex As Exception

                End Try
                m_bIgnoreUpdates = bia
                Exit For
            End If
        Next


    End Sub

    ''' <summary>
    ''' With the default True, every option is copied into its control while the guard is set, and
    ''' the enabled states are then refreshed. It returns at once when no options object is
    ''' attached, for example before an application is set.
    ''' </summary>
    Private Sub UpdateControls(Optional ByVal bSetToDialogElseRead As Boolean = True)

        Try
            If m_Options Is Nothing Then
                Exit Sub
            End If


            If bSetToDialogElseRead Then

                m_bIgnoreUpdates = True

                ' Combo indexes are 0-based and the stored styles are 1-based, hence the - 1. The
                ' point shape and the line colour come from the active class, not from the global
                ' options.
                ComboBoxExStyle.SelectedIndex = m_Options.LineStyle - 1
                Me.ComboBoxExLineEnds.SelectedIndex = m_Options.LineEndsStyle - 1
                Me.ComboBoxExPointShape.SelectedIndex = m_Options.Classes.Item(m_Options.ActiveClass).PointShape - 1
                SetSelectionFont()
                ' Goes through the FontSize property, which matches the size text against the list
                ' entries.
                Me.FontSize = m_Options.TextSize
                Me.buttonFontBold.Checked = m_Options.FontBold
                Me.buttonFontItalic.Checked = m_Options.FontItalic
                Me.buttonFontUnderline.Checked = m_Options.FontUnderline
                ' LabelType is used directly as the index, with no offset, unlike the style
                ' combos.
                Me.cbLabel.SelectedIndex = m_Options.LabelType
                ' The tooltip header is made to show the chosen label text.
                Me.SuperTooltip1.GetSuperTooltip(Me.cbLabel).HeaderText = Me.cbLabel.Text
                Me.ColorPickerLine.SelectedColor = m_Options.Classes.Item(m_Options.ActiveClass).LineColor
                Me.buttonTextColor.SelectedColor = m_Options.TextColor
                Me.CheckBoxItemFill.Checked = m_Options.FilledOutlines
                Me.Width_fpLongInteger.Value = m_Options.LineWidth

                ' Runs after the per-class controls are filled, and keeps the class combo and the
                ' spin box on the same active class.
                SetClassNameCombo()


                fpDecimals.Value = m_Options.NDecimals
                chShowUnits.Checked = m_Options.ShowUnits
                chShowAbbrev.Checked = m_Options.ShowAbbreviation
                chCrossBars.Checked = m_Options.ShowPreviewCrossBars
                chCrossHair.Checked = m_Options.ShowCrosshair
                chToolTips.Checked = m_Options.ShowToolTips

                EnableControls()

                ' The guard is cleared only after every control is set, because each assignment
                ' above can raise a change event.
                m_bIgnoreUpdates = False

            End If
        Catch ex As Exception
            ' On failure the error is shown and the guard is still cleared; otherwise every
            ' handler would stay disabled.
            MsgBox(Err.Description)
            m_bIgnoreUpdates = False
        End Try

    End Sub

    ' Enable/disable controls to avoid confusion
    Private Sub EnableControls()
        chShowUnits.Enabled = (m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement Or _
            m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement)
        chShowAbbrev.Enabled = (chShowUnits.Enabled)
        ButtonItemLabelMeas.Enabled = (chShowUnits.Enabled)
        ' The ApplyClass command takes the enabled state of the delete-selection button from the
        ' object returned by GetMD. When there is no such object, the command is disabled.
        If Not GetMD(Nothing) Is Nothing Then
            g_pApp.Commands.Item("Measure.Measurements.ApplyClass").Enabled = GetMD(Nothing).IsButtonEnabled(McMeasurements.enumMMTypesButtons.mmtDeleteSel)
        Else
            g_pApp.Commands.Item("Measure.Measurements.ApplyClass").Enabled = False
        End If
        ButtonItemRemoveClass.Enabled = True

    End Sub

    ''' <summary>
    ''' Attaches the global event source and reloads when an application is supplied. Clearing the
    ''' WithEvents field removes the UpdateData handler when the application goes away.
    ''' </summary>
    Private Sub AppearanceOptions_ApplicationChanged(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles Me.ApplicationChanged
        If Not mcApplication Is Nothing Then
            Me.mLocalEvents = gLocalEvents
            UpdateControls(True)
        Else
            Me.mLocalEvents = Nothing
        End If
    End Sub


    Private Sub AppearanceOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UpdateControls()


    End Sub
   
    ''' <summary>
    ''' The three Apply helpers differ only in the dirty flag they push. The outline variant first
    ''' commits any pending class rename, so the rename is not lost when another outline property
    ''' changes.
    ''' </summary>
    Private Sub ApplyFontChanges()
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfFont)
        UpdateControls()
    End Sub

    Private Sub ApplyLabelChanges()
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfLabelText)
        UpdateControls()
    End Sub

    Private Sub ApplyOutlineChanges()
        UpdateClassInfoIfChanged()
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfLineProperties)
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Font name handler. Like the other font handlers, it updates the option, records the Font
    ''' property on the options command and lets ApplyFontChanges redraw and reload.
    ''' </summary>
    Private Sub comboFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFont.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.FontName = comboFont.SelectedItem.ToString
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()

    End Sub
    Private Sub comboFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboFontSize.Click
        If m_bIgnoreUpdates Then Exit Sub
        ' The selected size text must parse as an integer. A non-numeric entry throws here.
        m_Options.TextSize = Integer.Parse(comboFontSize.SelectedItem.ToString)
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()

    End Sub


    ''' <summary>
    ''' Font size taken from the size combo's selected text. The getter returns 0 when nothing is
    ''' selected or the text does not parse.
    ''' </summary>
    Public Property FontSize() As Integer
        Get
            Dim val As Integer
            Try
                val = Integer.Parse(comboFontSize.SelectedItem.ToString)
            Catch ex As Exception

            End Try

            Return val
        End Get
        Set(ByVal Value As Integer)
            Dim sValue As String
            Try
                sValue = Value.ToString

                Dim i As Integer
                If comboFontSize Is Nothing Then
                    Exit Property
                End If
                If Not comboFontSize.SelectedItem Is Nothing Then
                    If comboFontSize.SelectedItem.ToString = sValue Then
                        Exit Property
                    End If
                End If

                Dim nIndex As Integer = -1
                i = 0
                For i = 0 To comboFontSize.Items.Count - 1
                    If comboFontSize.Items(i).ToString = sValue Then
                        nIndex = i
                        Exit For
                    End If
                Next
                comboFontSize.SelectedIndex = nIndex

            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Selects the entry whose text exactly matches FontName. If no entry matches, FindStringExact
    ''' returns -1 and the selection is cleared.
    ''' </summary>
    Public Sub SetSelectionFont()
        If comboFont.SelectedItem Is Nothing OrElse (Not comboFont.SelectedItem.ToString = m_Options.FontName) Then
            comboFont.SelectedIndex = comboFont.ComboBoxEx.FindStringExact(m_Options.FontName)
        End If
    End Sub

    Private Sub buttonFontBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonFontBold.Click
        If m_bIgnoreUpdates Then Exit Sub
        ' Toggles are flipped from the stored option, not from the button state, so the stored
        ' option is always the value that is inverted.
        m_Options.FontBold = Not m_Options.FontBold
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()

    End Sub

    Private Sub buttonFontItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonFontItalic.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.FontItalic = Not m_Options.FontItalic
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()

    End Sub

    Private Sub buttonFontUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonFontUnderline.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.FontUnderline = Not m_Options.FontUnderline
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
        ApplyFontChanges()

    End Sub

    Private Sub buttonFontStrike_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.FontStrike = Not m_Options.FontStrike
        ApplyFontChanges()
    End Sub

    Private Sub buttonTextColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonTextColor.SelectedColorChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The colour is written only when it differs, so a programmatic reselection of the same
        ' colour records nothing.
        If buttonTextColor.SelectedColor <> m_Options.TextColor Then
            m_Options.TextColor = buttonTextColor.SelectedColor
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.TextColor)
            ApplyFontChanges()
        End If

    End Sub

    Private Sub chShowUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chShowUnits.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.ShowUnits = Not m_Options.ShowUnits
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowUnits)
        ' Showing units changes both label text and unit display, so all four flags are pushed
        ' together.
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfLabelText Or _
                                McMMData.enumSFDirtyFlags.sfdfObjLabelText Or _
                                        McMMData.enumSFDirtyFlags.sfdfMeasUnits Or McMMData.enumSFDirtyFlags.sfdfObjMeasUnits)
        UpdateControls()

    End Sub

    Private Sub chShowAbbrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chShowAbbrev.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.ShowAbbreviation = Not m_Options.ShowAbbreviation
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowAbbreviation)
        UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfLabelText)
        UpdateControls()

    End Sub

    Private Sub chCrossHair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chCrossHair.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.ShowCrosshair = Not m_Options.ShowCrosshair
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowCrosshair)
        UpdateControls()
        ' After the crosshair setting changes, drawn objects are removed through
        ' gManualMeasurements, with Nothing passed as the argument.
        gManualMeasurements.RemoveDrawObjects(Nothing)
    End Sub

    Private Sub chToolTips_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chToolTips.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.ShowToolTips = Not m_Options.ShowToolTips
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowToolTips)
        UpdateControls()
    End Sub

    Private Sub chCrossBars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chCrossBars.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.ShowPreviewCrossBars = Not m_Options.ShowPreviewCrossBars
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ShowPreviewCrossBars)
        ApplyOutlineChanges()
        '
        ' reset mouse tool
        '
        If Not GetMD(Nothing, True) Is Nothing Then
            ' Reselecting the current tool makes it pick up the changed cross-bar setting.
            GetMD(Nothing, True).SelectCurrentTool()
        End If
    End Sub

    Private Sub cbLabel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLabel.SelectedIndexChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The combo index and LabelType share one numbering, so a change is recorded only when
        ' they differ. Reloading also refreshes the enabled units controls through EnableControls.
        If cbLabel.SelectedIndex <> m_Options.LabelType Then
            m_Options.LabelType = cbLabel.SelectedIndex
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.LabelType)
            UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfLabelText)
            UpdateControls()
        End If
    End Sub

    Private Sub cbPosition_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPosition.SelectedIndexChanged


    End Sub
   
    Private Sub ComboBoxExStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExStyle.SelectedIndexChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' Index 0 corresponds to LineStyle 1. A change is written only when the shown index
        ' differs from the stored style.
        If ComboBoxExStyle.SelectedIndex <> m_Options.LineStyle - 1 Then
            m_Options.LineStyle = ComboBoxExStyle.SelectedIndex + 1
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.LineStyle)
            ApplyOutlineChanges()
        End If

    End Sub

    Private Sub ComboBoxExLineEnds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExLineEnds.SelectedIndexChanged
        If m_bIgnoreUpdates Then Exit Sub
        If ComboBoxExLineEnds.SelectedIndex <> m_Options.LineEndsStyle - 1 Then
            m_Options.LineEndsStyle = ComboBoxExLineEnds.SelectedIndex + 1
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.LineEndsStyle)
            ApplyOutlineChanges()
        End If
    End Sub

    Private Sub ComboBoxExPointShape_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxExPointShape.SelectedIndexChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The point shape belongs to the active class, so the change is recorded as a Classes
        ' property, not as a global one.
        If ComboBoxExPointShape.SelectedIndex <> m_Options.Classes.Item(m_Options.ActiveClass).PointShape - 1 Then
            m_Options.Classes.Item(m_Options.ActiveClass).PointShape = ComboBoxExPointShape.SelectedIndex + 1
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Classes)
            ApplyOutlineChanges()
        End If

    End Sub

    Private Sub Width_fpLongInteger_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Width_fpLongInteger.ValueChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The equality check keeps reloads from recording an unchanged width.
        If Width_fpLongInteger.Value <> m_Options.LineWidth Then
            m_Options.LineWidth = Width_fpLongInteger.Value
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.LineWidth)
            ApplyOutlineChanges()
        End If
    End Sub

    Private Sub ColorPickerLine_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerLine.SelectedColorChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The line colour is per class, as with the point shape, and is recorded under Classes.
        If ColorPickerLine.SelectedColor <> m_Options.Classes.Item(m_Options.ActiveClass).LineColor Then
            m_Options.Classes.Item(m_Options.ActiveClass).LineColor = ColorPickerLine.SelectedColor
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Classes)
            ApplyOutlineChanges()
        End If
   
    End Sub

    Private Sub fpDecimals_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fpDecimals.ValueChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The decimals change pushes only the decimal-places flag, so data windows refresh their
        ' number formatting.
        If fpDecimals.Value <> m_Options.NDecimals Then
            m_Options.NDecimals = fpDecimals.Value
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.NDecimals)
            UpdateDataWindowsIfNecessary(m_Options, McMMData.enumSFDirtyFlags.sfdfDecimalPlaces)
            UpdateControls()
        End If

    End Sub

    Private Sub AppearanceOptions_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Reloads every time the panel is shown, so the panel reflects options changed while it
        ' was hidden.
        If Me.Visible Then
            UpdateControls(True)
        End If
    End Sub

    Private Sub mLocalEvents_UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags) Handles mLocalEvents.UpdateData
        ' Reloads only when Flag has at least one of the application, properties-dialog or window
        ' bits. This handler does not check the guard.
        If (Flag And (Globals.eChangeFlags.eApplication Or Globals.eChangeFlags.ePropertiesDialogBox Or Globals.eChangeFlags.eWindow)) Then
            UpdateControls()
        End If
    End Sub

    Private Sub CheckBoxItemFill_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles CheckBoxItemFill.CheckedChanged
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.FilledOutlines = Me.CheckBoxItemFill.Checked
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.FilledOutlines)
        ApplyOutlineChanges()
    End Sub

    ''' <summary>
    ''' Spin-box path to the active class. It changes ActiveClass and reloads the panel, but records
    ''' no property, unlike the combo path.
    ''' </summary>
    Private Sub Class_fpLong_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Class_fpLong.ValueChanged
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.ActiveClass = Me.Class_fpLong.Value
        UpdateControls()

    End Sub

    ''' <summary>
    ''' Runs an automatic threshold on all phases of the active image, with region overlays
    ''' displayed, and reads the resulting region count. It returns when no image is active.
    ''' </summary>
    Private Sub RunTestCount()
        Dim mcimg As McImage = g_pApp.Engine.ActiveImage
        If (mcimg Is Nothing) Then
            Exit Sub
        End If

        Dim regionFeat As Features.McRegions
        Dim tFind As Features.McThreshold

        Dim nCount As Long
        regionFeat = mcimg.RegionFeatures
        regionFeat.AutoDisplay = True
        regionFeat.AutoDisplayOverlay.visible = True
        tFind = regionFeat.Threshold
        tFind.AutoFindPhase = Features.mcFindPhase.mcAllPhases
        tFind.Execute()
        nCount = regionFeat.Count
        '
        ' our work here is done
        '
    End Sub

    ''' <summary>
    ''' The measure-labels combos are filled only when the popup opens.
    ''' </summary>
    Private Sub ButtonItemLabelMeas_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles ButtonItemLabelMeas.PopupOpen
        Me.ucMeasureLabels.FillCombos()
    End Sub


    ''' <summary>
    ''' Item heights are reapplied and the containers recalculated inside one
    ''' SuspendLayout/ResumeLayout pair, so the ribbon bar is laid out in a single pass.
    ''' </summary>
    Private Sub RibbonBarOutlines_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonBarOutlines.Resize
        RibbonBarOutlines.SuspendLayout()
        ComboBoxExStyle.ItemHeight = 13
        ComboBoxExLineEnds.ItemHeight = 13
        ComboBoxExPointShape.ItemHeight = 14

        ItemContainer1.RecalcSize()
        ItemContainer5.RecalcSize()

        RibbonBarOutlines.RecalcLayout()
        RibbonBarOutlines.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Leaving the class-name box commits a pending rename.
    ''' </summary>
    Private Sub ComboBoxItemClassName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemClassName.LostFocus
        If m_bIgnoreUpdates Then Exit Sub
        UpdateClassInfoIfChanged()
    End Sub

    Private Sub ComboBoxItemClassName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemClassName.SelectedIndexChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' The selected item's Tag holds the class value set by FillClassesCombo.
        Dim nNewClass As Integer = ComboBoxItemClassName.SelectedItem.Tag
        If ((Not m_Options.ActiveClass = nNewClass)) Then
            m_Options.ActiveClass = nNewClass
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.ActiveClass)
        End If
        ' The panel is reloaded even when the class is unchanged, so the per-class controls show
        ' that class's shape and colour.
        UpdateControls()
    End Sub

    Private Sub ComboBoxItemClassName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemClassName.TextChanged
        If m_bIgnoreUpdates Then Exit Sub
        ' Tag "1" marks a typed, not yet committed class name. UpdateClassInfoIfChanged reads it
        ' and clears it.
        ComboBoxItemClassName.Tag = "1"
    End Sub

    Private Sub ButtonItemAddClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemAddClass.Click
        If m_bIgnoreUpdates Then Exit Sub
        ' AddNew creates a class, and its value becomes active at once. The reload then rebuilds
        ' the combo because the class count no longer matches the item count.
        m_Options.ActiveClass = m_Options.Classes.AddNew.Value
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Classes)
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Removes the selected class and picks a neighbour as the new active class. The combo still
    ''' holds the old list at this point, so nOldIndex + 1 and nOldIndex - 1 are the neighbours of
    ''' the removed entry.
    ''' </summary>
    Private Sub ButtonItemRemoveClass_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemRemoveClass.Click
        If m_bIgnoreUpdates Then Exit Sub

        Dim nOldIndex As Integer = ComboBoxItemClassName.SelectedIndex
        If nOldIndex < 0 Then
            Exit Sub
        End If
        Dim itmKill As DevComponents.Editors.ComboItem = ComboBoxItemClassName.SelectedItem
        If itmKill Is Nothing Then
            Exit Sub
        End If

        Dim nClass As Integer = itmKill.Tag


        ' The last class is never removed; the collection is reset instead.
        If m_Options.Classes.Items.Count < 2 Then
            m_Options.Classes.Reset()
        Else
            ' Removal is keyed by the class value taken from the item's Tag.
            m_Options.Classes.Items.Remove(nClass)
        End If

        If ComboBoxItemClassName.Items.Count < 2 Then
            m_Options.ActiveClass = 1
        Else
            ' The next entry is preferred and the previous one is the fallback. With three items,
            ' removing index 0 activates the item at index 1, and removing index 2 activates the
            ' item at index 1.
            If nOldIndex < ComboBoxItemClassName.Items.Count - 1 Then
                m_Options.ActiveClass = ComboBoxItemClassName.Items.Item(nOldIndex + 1).Tag
            Else
                m_Options.ActiveClass = ComboBoxItemClassName.Items.Item(nOldIndex - 1).Tag
            End If
        End If

        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Classes)
        UpdateControls()
    End Sub
    ''' <summary>
    ''' Rejects an empty name and any name equal to an existing display name, and shows a warning
    ''' for each case. The caller only checks names that differ from the active class's own name, so
    ''' a match is always another class.
    ''' </summary>
    Private Function IsValidClassName(ByVal s As String) As Boolean
        If s.Length = 0 Then
            DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.sClassEmpty, My.Resources.sInvalidClassName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        For Each clsdesc As MMClassDescr In m_Options.Classes.Items.Values
            If clsdesc.DisplayName = s Then
                DevComponents.DotNetBar.MessageBoxEx.Show(My.Resources.sClassExists, My.Resources.sInvalidClassName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next
        Return True

    End Function
    ''' <summary>
    ''' Commits a pending rename, marked by Tag "1", when the typed text differs from the active
    ''' class's name. It validates the name, stores it, records Classes, reloads, and then pushes
    ''' only the dirty flags whose conditions hold.
    ''' </summary>
    Private Sub UpdateClassInfoIfChanged()
        Dim sText As String

        If ComboBoxItemClassName.Tag = "1" Then
            If Not m_Options.Classes.Item(m_Options.ActiveClass).DisplayName = ComboBoxItemClassName.Text Then
                sText = ComboBoxItemClassName.Text
                ' The marker is cleared before the message box can appear, so a nested call raised
                ' while the box is open finds no pending edit.
                ComboBoxItemClassName.Tag = ""
                If Not IsValidClassName(sText) Then
                    ' Restoring the text raises TextChanged, which can set the marker again, so
                    ' the marker is cleared once more.
                    ComboBoxItemClassName.Text = m_Options.Classes.Item(m_Options.ActiveClass).DisplayName
                    ComboBoxItemClassName.Tag = ""
                    Exit Sub
                End If
                m_Options.Classes.Item(m_Options.ActiveClass).DisplayName = sText
                OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Classes)
                UpdateControls()

                Dim dirtyFlags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfNone

                ' A class name reaches label text only when the label type shows measurements and
                ' the default measurement names include the class-name measurement.
                If m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltMeasurement OrElse _
                    m_Options.LabelType = McMMOptions.mcmmltTypes.mcmmltNameAndMeasurement Then
                    If m_Options.DefaultMeasNames.ContainsMeas("mAnyClassName") Then
                        dirtyFlags = dirtyFlags Or McMMData.enumSFDirtyFlags.sfdfLabelText
                    End If
                End If

                'ok - if the class Name itself has changed then any label will potentially change
                'BUT the data window will only reflect the label if it appears in one or more data windows
                'if it appears in at least one(at all) we need to force a redraw
                If m_Options.SelMeasurements.ContainsMeas("mAnyClassName") Then
                    dirtyFlags = dirtyFlags Or McMMData.enumSFDirtyFlags.sfdfValue
                End If

                ' Data windows are not touched when neither condition added a flag.
                If Not dirtyFlags = McMMData.enumSFDirtyFlags.sfdfNone Then
                    UpdateDataWindowsIfNecessary(m_Options, dirtyFlags)
                End If
            End If
            ComboBoxItemClassName.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Opening or closing the drop-down commits a pending rename before the user picks another
    ''' class.
    ''' </summary>
    Private Sub ComboBoxItemClassName_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemClassName.ExpandChange
        Me.UpdateClassInfoIfChanged()

    End Sub

    ''' <summary>
    ''' Steps to the next larger size entry. The index must be below the last entry; with ten
    ''' entries and index 9 selected, nothing happens. The new size is then stored and recorded, as
    ''' with a direct pick.
    ''' </summary>
    Private Sub ButtonItemGrowFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemGrowFont.Click
        If m_bIgnoreUpdates Then Exit Sub
        If Me.comboFontSize.SelectedIndex < comboFontSize.Items.Count - 1 Then
            If comboFontSize.Items.Count > 0 Then
                comboFontSize.SelectedIndex = comboFontSize.SelectedIndex + 1
                m_Options.TextSize = Integer.Parse(comboFontSize.SelectedItem.ToString)
                OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
                ApplyFontChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps to the previous size entry. At index 0 nothing happens.
    ''' </summary>
    Private Sub ButtonItemShrinkFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemShrinkFont.Click
        If Me.comboFontSize.SelectedIndex > 0 Then
            comboFontSize.SelectedIndex = comboFontSize.SelectedIndex - 1
            m_Options.TextSize = Integer.Parse(comboFontSize.SelectedItem.ToString)
            OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Font)
            ApplyFontChanges()
        End If
    End Sub


    ''' <summary>
    ''' Inner editor of the class-name item. It gives access to KeyUp and Validating, which commit a
    ''' typed class name.
    ''' </summary>
    Private WithEvents m_ComboBoxEx As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private Sub m_ComboBoxEx_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_ComboBoxEx.KeyUp
        If e.KeyCode = Keys.Enter Then
            Me.UpdateClassInfoIfChanged()
        End If
    End Sub

    Private Sub m_ComboBoxEx_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_ComboBoxEx.Validating
        Me.UpdateClassInfoIfChanged()

    End Sub

    ''' <summary>
    ''' Restores the class collection through Reset, records Classes and reloads. ClassesChanged, or
    ''' the count check in SetClassNameCombo, then rebuilds the combo.
    ''' </summary>
    Private Sub ButtonItemResetClasses_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonItemResetClasses.Click
        If m_bIgnoreUpdates Then Exit Sub
        m_Options.Classes.Reset()
        OptionsCommandFromObject(m_Options).RecordProperty(OptionsCommand.Properties.Classes)
        UpdateControls()
    End Sub
End Class
