' Drives a ribbon bar of system-wide optical settings: the system spatial calibration, the active
' camera lens, the active dye and an effective-magnification readout. When the ribbon receives an
' application, it attaches to engine, window, panel, lens, dye and calibration events. Each event
' either refills one of three combo boxes, marks a box dirty so it refills when next opened, or
' runs UpdateControls, which refreshes the calibration list, dye selection, magnification label
' and enabled states in that order. User selections are passed on through command objects. A
' shared m_Busy flag mutes the handlers while the code itself refills lists or changes selections,
' so those changes don't come back as user choices.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.Microscopy.Info
Imports Extensibility
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.Controls.Common.Vb

Public Class McRibbonBarSystemSettings

#Region " Members "

    ''' <summary>
    ''' Reentrancy guard shared by every fill routine and most handlers: while True,
    ''' selection-changed handlers and collection events return at once, so filling a combo box or
    ''' setting a global from code doesn't run the commands meant for user picks.
    ''' </summary>
    Protected m_Busy As Boolean = False
    Protected WithEvents m_Images As QuavoFen.IQL.Engine.McImages

    Protected WithEvents m_Windows As QuavoFen.IQL.Application.McWindows
    Protected WithEvents SpatialCalibs As QuavoFen.IQL.Calibrations.McSpatialCalibs

    Friend WithEvents m_SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents m_Panels As QuavoFen.IQL.Application.McPanels
    Friend WithEvents m_McSCalibrationAddin As QuavoFen.Addins.SCalibration.McSCalibration
    Private WithEvents _application As QuavoFen.IQL.Application.McApplication

    Private WithEvents m_pLenses As McLenses
    Private WithEvents m_pDyes As McDyes
    ''' <summary>
    ''' Set when a dye other than the active one changes or a dye is added; the dye list is then
    ''' rebuilt the next time its drop-down opens instead of at once.
    ''' </summary>
    Private _mDyesDirty As Boolean
    ''' <summary>
    ''' Same deferred-refill flag for the lens list, cleared by FillNamesComboBox and checked when
    ''' the lens drop-down is expanded.
    ''' </summary>
    Private _mDirtyLenses As Boolean

    Private WithEvents _lensCals As LensCalibrations

    ''' <summary>
    ''' Number of decimals for the effective magnification label, read once after application
    ''' initialization with a default of 3.
    ''' </summary>
    Private m_iDigitsAfterDecimal As Integer
    ''' <summary>
    ''' Ribbon bar position remembered while it is visible, so UpdateRibbon can put it back in the
    ''' same place after hiding and showing it again.
    ''' </summary>
    Dim _ribbonLocation As System.Drawing.Point
    Private WithEvents m_mcSystemSettings As McSystemSettings

#End Region

#Region " system calibration box "

    Private Function CheckIfChanged(ByVal qatCbi As DevComponents.DotNetBar.ComboBoxItem) As Boolean
        ' The combo box always holds one leading "(none)" item plus one item per calibration, so a
        ' count that isn't SpatialCalibs.Count + 1 means the list must be rebuilt.
        If qatCbi.Items.Count <> SpatialCalibs.Count + 1 Then Return True

        Dim t As QuavoFen.IQL.Calibrations.McSpatialCalib
        Dim ci As DevComponents.Editors.ComboItem
        Dim i As Integer
        Dim j As Integer

        ' Start with fresh selection
        i = 0

        ' Write directly to protected fields to avoid messing around with change events
        '   can use system camera calib, but is null at this time
        '   should be same as SpatialCalibs.SystemCalib anyhow...
        ci = CType(qatCbi.Items(0), DevComponents.Editors.ComboItem)
        ' The "(none)" item is compared by icon only, since its text and tag never change between
        ' fills.
        If ci.ImageIndex <> GetCalIcon(Nothing) Then Return True

        Dim SysCalib As QuavoFen.IQL.Calibrations.McSpatialCalib = Globals.LensCals.SystemCameraCalib

        ' Item j+1 of the combo box corresponds to calibration j; text (after the unique-name
        ' helper), icon and Tag must all match what FillSysCombo would write, otherwise a refill
        ' is reported.
        For j = 0 To qatCbi.Items.Count - 2

            ' Get to calib in array
            ci = CType(qatCbi.Items.Item(j + 1), DevComponents.Editors.ComboItem)
            t = SpatialCalibs.Item(j)

            If ci.Text <> Globals.CheckUniqueName(SpatialCalibs, CType(j, Short), t.Name) Then Return True
            If ci.ImageIndex <> GetCalIcon(t) Then Return True
            If ci.Tag <> j Then Return True

            ' If this is the one, select it
            If Not (SysCalib Is Nothing) Then
                If SysCalib Is t Then i = j + 1
            Else
                ' is Syscalib
                If Globals.IsSysCal(t) Then
                    i = j + 1
                End If
            End If
        Next

        ' Even with identical items, a different selection forces a refill so that FillSysCombo
        ' sets the correct index again.
        If qatCbi.SelectedIndex <> i Then Return True

        Return False ' all is the same

    End Function

    ' translate quavoFen.ImageCalibration to bar image based on
    ' is system calibration and reference calibration and
    ' is locked.

    Private Sub FillSysCombo(ByVal qatCbi As DevComponents.DotNetBar.ComboBoxItem)
        ' Returns without touching the box when a fill or selection is already in progress, which
        ' also stops recursion through the SelectedIndexChanged handler.
        If m_Busy Then Return

        qatCbi.Enabled = True
        ' The box is enabled even when nothing is rebuilt; EnableControls may disable it again
        ' when an active lens calibration exists.
        If Not CheckIfChanged(qatCbi) Then Return

        ' The guard stays set during the rebuild, so clearing the items and setting SelectedIndex
        ' don't run ComboBoxItemSysCal_SelectedIndexChanged and reissue the SetSystem command.
        m_Busy = True

        Dim t As QuavoFen.IQL.Calibrations.McSpatialCalib
        Dim ci As DevComponents.Editors.ComboItem
        Dim i As Integer
        Dim j As Integer

        ' Start with fresh selection
        i = 0
        j = 0

        Dim SysCalib As QuavoFen.IQL.Calibrations.McSpatialCalib = Globals.LensCals.SystemCameraCalib

        ' fill SpatialCalibs into combo-box
        Dim oSpatialCalibs As QuavoFen.IQL.Calibrations.McSpatialCalibs = Me.SpatialCalibs
        qatCbi.Items.Clear()
        ' Write directly to protected field to avoid messing around with change events
        ci = New DevComponents.Editors.ComboItem
        ci.Text = "(" + My.Resources.sNone + ")"
        ci.ImageIndex = Me.GetCalIcon(Nothing)
        ' The icon index from GetCalIcon is used both as ImageIndex (compared by CheckIfChanged)
        ' and to pick the picture from SpCalImageList1, whose order is set in the constructor.
        ci.Image = SpCalImageList1.Images(Me.GetCalIcon(Nothing))
        ' A negative Tag is read by the selection handler as "no system calibration"; calibration
        ' items carry their zero-based position in SpatialCalibs.
        ci.Tag = -1 ' Says: Not from spatial calibration ...
        qatCbi.Items.Add(ci)

        For Each t In SpatialCalibs
            ci = New DevComponents.Editors.ComboItem
            ci.Text = Globals.CheckUniqueName(SpatialCalibs, CType(i, Short), t.Name)
            ' In VB a string compared with Nothing is also equal when empty, so this turns a
            ' Nothing name into an empty string and leaves other names as they are.
            If ci.Text = Nothing Then ci.Text = ""
            ci.ImageIndex = GetCalIcon(t)
            ci.Image = SpCalImageList1.Images(GetCalIcon(t))
            ci.Tag = i
            qatCbi.Items.Add(ci)

            ' If this is the one, select it
            If Not (SysCalib Is Nothing) Then
                If SysCalib Is t Then j = i + 1
            Else
                If Globals.IsSysCal(t) Then
                    j = i + 1
                End If
            End If

            i += 1
        Next
        qatCbi.SelectedIndex = j

        oSpatialCalibs = Nothing

        m_Busy = False
    End Sub

    Private Sub SetCalibrationDropdown()

        ' Nothing is filled before an application is attached; this makes the call from the
        ' constructor a no-op.
        If _application Is Nothing Then Return

        ' first calibration box
        FillSysCombo(Me.ComboBoxItemSysCalRibbon)

        ' qat dropdowns
        Dim qat As QuavoFen.IQL.Application.McRibbon = _application.Ribbon


        ' A copy of the calibration combo may sit on the quick access toolbar under the same name;
        ' it is a separate item and needs its own fill and tooltip.
        If qat.QuickToolbarItems.Contains(Me.ComboBoxItemSysCalRibbon.Name) Then

            Dim qatCbi As DevComponents.DotNetBar.ComboBoxItem
            qatCbi = CType(qat.QuickToolbarItems(Me.ComboBoxItemSysCalRibbon.Name), DevComponents.DotNetBar.ComboBoxItem)

            FillSysCombo(qatCbi)

            MySuperTooltip.AddSuperTooltip(qatCbi, My.Resources.sSystemCalibration, My.Resources.ruler_administrator_32, " ", My.Resources.sModule)

        End If

    End Sub

    ''' <summary>
    ''' Only two property codes lead to a refresh of the drop-downs; any other change of a
    ''' calibration leaves them as they are.
    ''' </summary>
    Private Sub SpatialCalibs_Changed(ByVal Calib As QuavoFen.IQL.Calibrations.McSpatialCalib, ByVal PropertyChanged As Integer) Handles SpatialCalibs.Changed


        'Check Thread

        If m_Busy Then Return

        'Local changes

        Select Case PropertyChanged

            Case 9001
                SetCalibrationDropdown()

            Case 9000
                SetCalibrationDropdown()
        End Select

    End Sub

    ''' <summary>
    ''' Closing, creating, initializing or opening a calibration changes the list itself, so these
    ''' handlers rebuild the drop-downs without checking m_Busy.
    ''' </summary>
    Private Sub SpatialCalibs_Close(ByVal Calib As QuavoFen.IQL.Calibrations.McSpatialCalib) Handles SpatialCalibs.Close

        SetCalibrationDropdown()

    End Sub

    Private Sub SpatialCalibs_New(ByVal Calib As QuavoFen.IQL.Calibrations.McSpatialCalib) Handles SpatialCalibs.New, SpatialCalibs.Init, SpatialCalibs.Open
        SetCalibrationDropdown()
    End Sub

    Private Sub SpatialCalibs_SystemCalibChanged(ByVal Calib As QuavoFen.IQL.Calibrations.McSpatialCalib) Handles SpatialCalibs.SystemCalibChanged


        'just to be sure not triggered by SetCalibrationDropdown
        If m_Busy Then Return

        'can be used to influence view - as well at startup application
        If Globals.LensCals.SystemCameraCalib IsNot SpatialCalibs.SystemCalib Then

            Globals.LensCals.SystemCameraCalib = SpatialCalibs.SystemCalib

        End If

        UpdateControls() ' is needed somewhere in the update chain

    End Sub

#End Region

    ' handle the activation of images and windows and Magnification
    ' (for updating we need to know, when to do it)
    ' activated panels trigger always update controls
    ' activated Images trigger update of enabled conditions
    ' presently addins update their controls and form on activation

#Region "         Master update functions  "

    ''' <summary>
    ''' Only three property codes lead to a full UpdateControls; other image changes leave the
    ''' ribbon as is.
    ''' </summary>
    Private Sub Images_PropertyChanged(ByVal Image As McImage, ByVal iProperty As Integer) Handles m_Images.PropertyChanged

        'to trap offsetChanged, DataChanged and 'CalibrationChanged
        ' When Image changed  EnableControlsimage -> update Controls
        ' No update needed, like if Parameter of dye or so changes

        Select Case iProperty

            Case 5190, 9000, 9001

                ' major update needed, because System-calibration changed.
                UpdateControls()
        End Select

    End Sub

    ''' <summary>
    ''' Panel removal only re-evaluates enabled states and skips the work while the ribbon is hidden
    ''' or disabled.
    ''' </summary>
    Private Sub m_Panels_ControlRemoved(ByVal control As System.Windows.Forms.Control, ByVal key As String) Handles m_Panels.ControlRemoved
        ' we only hide ribbon for toolbar, not command.
        If Me.Visible AndAlso Me.Enabled Then EnableControls()
    End Sub

#End Region

    ''' <summary>
    ''' Encodes the calibration state as an image-list index: 1 for system, 2 for reference, both
    ''' give 3, and 4 is added when the calibration is locked. A locked reference calibration that
    ''' is also system gives 3 + 4 = 7, the last image. The lock test runs only for a non-null
    ''' calibration, so the "(none)" item never gets the locked offset.
    ''' </summary>
    Private Function GetCalIcon(ByRef t As QuavoFen.IQL.Calibrations.McSpatialCalib) As Integer
        Dim nIcon As Integer = 0

        If Globals.IsRefCal(t) Then
            If Globals.IsSysCal(t) Then
                nIcon = 3
            Else
                nIcon = 2
            End If
        Else
            If Globals.IsSysCal(t) Then
                nIcon = 1
            End If
        End If
        If Not t Is Nothing AndAlso t.IsLocked(Nothing) Then
            nIcon += 4
        End If
        Return nIcon

    End Function

#Region " spatial group "

    ''' <summary>
    ''' When the drop-down closes, the current selection is applied again and the controls
    ''' refreshed, so closing the list on the already selected item still applies it.
    ''' </summary>
    Private Sub ComboBoxItemSysCal_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemSysCalRibbon.ExpandChange
        If m_Busy Then Return
        If Not ComboBoxItemSysCalRibbon.Expanded Then
            ComboBoxItemSysCal_SelectedIndexChanged(ComboBoxItemSysCalRibbon, New System.EventArgs)
            UpdateControls()
        End If
    End Sub

    Private Sub ComboBoxItemSysCal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemSysCalRibbon.SelectedIndexChanged
        If Not m_Busy Then

            If Me.SpatialCalibs Is Nothing Then Return
            m_Busy = True

            Dim nIndex As Integer
            Dim pCal As QuavoFen.IQL.Calibrations.McSpatialCalib = Nothing
            ' The Tag written by FillSysCombo decides the choice: -1 gives no calibration, and a
            ' tag within 0 to Count-1 picks that calibration. A tag outside the list also leaves
            ' pCal as Nothing.
            nIndex = CType(CType(sender, DevComponents.DotNetBar.ComboBoxItem).SelectedItem.Tag, Integer)
            If nIndex < 0 Then
                pCal = Nothing
            ElseIf nIndex >= 0 AndAlso nIndex < Me.SpatialCalibs.Count Then
                pCal = Me.SpatialCalibs.Item(nIndex)
            End If

            ' The guard is lifted before SetSystem runs, so that SystemCalibChanged stores the choice in
            ' LensCals; otherwise the next refill takes the old system calibration back.
            m_Busy = False
            Dim cmd As New QuavoFen.Addins.SCalibration.Commands.SetSystem
            cmd.Input.Value = pCal
            cmd.Execute() : cmd = Nothing

        End If
    End Sub

#End Region

#Region "         EnableControls, UpdateControls "

    ''' <summary>
    ''' Recomputes enabled states from the active document, view flags and lens calibrations; it
    ''' doesn't refill any list, so callers that change data run the fill routines first.
    ''' </summary>
    Public Sub EnableControls()

        ' Get image
        Dim pImage As McImage = QuavoFen.Commands.Image.Common.GetImage(_application.ActiveDocument)

        'Set booleans for all modes

        ' Single channels include gray, so one channel only
        Dim bSelectChannel As Boolean = Not (pImage Is Nothing) AndAlso (pImage.NumberOfChannels = 1)

        If bSelectChannel Then
            Dim viewFlags As QuavoFen.IQL.Application.mcDocumentViewFlags = _application.SelectedData.DocumentViewFlags
            ' transfer views (equalization, brightness/contrast, transfer on)
            If (CInt(viewFlags) And 272) <> 0 OrElse (CInt(viewFlags) And 64) <> 0 Then
                bSelectChannel = False
            End If
        End If

        Dim bSelectImage As Boolean = (pImage IsNot Nothing)

        ' We may have a spatial calib
        Dim bSelectSpatialCalibration As Boolean = Not (pImage Is Nothing) AndAlso (Not (pImage.SpatialCalibration Is Nothing))

        ' When the active camera lens has its own calibration, the system calibration box and the
        ' apply-system command are disabled.
        Dim bSelectActivelens As Boolean = Not (Globals.LensCals.ActiveCameraLensCalibration Is Nothing)
        Dim cmds As QuavoFen.IQL.Application.McCommands = _application.Commands

        ' Applying the system calibration makes sense only if an image exists and its calibration
        ' is not already the system one, compared by reference.
        cmds.Item("Measure.Calibration.Spatial.ApplySystem").Enabled = Not bSelectActivelens AndAlso Not (pImage Is Nothing) AndAlso Not (SpatialCalibs Is Nothing) AndAlso (Globals.LensCals.SystemCameraCalib IsNot pImage.SpatialCalibration)
        ComboBoxItemSysCalRibbon.Enabled = Not bSelectActivelens
        cmds("Microscopy.Dye.Apply").Enabled = bSelectChannel
        m_cbDye2.Enabled = bSelectChannel

        Me.ButtonItemApplyLens.Enabled = bSelectImage

        ' Synchronize
        Me.ButtonItemDyeApply.Enabled = bSelectChannel

    End Sub


    Public Sub UpdateControls() ' Show the properties of the current image on the spatial panel

        ' Order matters: the calibration list is rebuilt first, then the dye selection
        ' synchronized, then the magnification label updated, and enabled states are set last from
        ' the resulting state.
        SetCalibrationDropdown()

        Me.SelectActiveDyeInCombo()

        ' from view_settings the magnification is changed
        Me.UpdateForMagnification()

        EnableControls()

        Me.RibbonBarSystemSettings.Text = My.Resources.OpticalCharacteristics

    End Sub

    Private Sub m_Windows_Activating(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow, ByRef bHandled As Boolean) Handles m_Windows.Activating ' after activation for update after activation
        If Window IsNot Nothing Then
            ' Each activated window's view reports view-setting changes to ViewSettingsChanged;
            ' the matching RemoveHandler on deactivation keeps only the active window connected,
            ' so the label follows the current view and handlers don't pile up.
            AddHandler CType(Window, QuavoFen.IQL.Application.McWindow).DocumentView.ViewSettingsChanged, AddressOf ViewSettingsChanged
        End If
        If Me.Visible AndAlso Me.Enabled Then UpdateControls()
    End Sub
    Private Sub m_mcWindows_Deactivate(ByVal Window As QuavoFen.IQL.Application.Interop.IMcWindow, ByRef bHandled As Boolean) Handles m_Windows.Deactivating ' After deactivation,before Activat of New window

        If Window IsNot Nothing Then
            RemoveHandler CType(Window, QuavoFen.IQL.Application.McWindow).DocumentView.ViewSettingsChanged, AddressOf ViewSettingsChanged
        End If
    End Sub

    Private Sub UpdateRibbon()

        ' SystemSettingsEx is a bit mask: 1 shows the spatial group, 2 the lens group, 4 the dye
        ' group and 8 the zoom group; 0 hides the whole ribbon bar.
        Dim iSystemSettings As Integer = CInt(_application.Settings("Application", "General").Get("SystemSettingsEx", -1))
        If iSystemSettings = -1 Then
            ' Without the newer key, the older SystemSettings value is an index into iValues: old
            ' value 0 becomes 7 (spatial, lens and dye, no zoom), old value 1 becomes 6. Anything
            ' missing or out of range falls back to 6 (lens and dye only).
            iSystemSettings = CInt(_application.Settings("Application", "General").Get("SystemSettings", -1))
            Dim iValues() As Integer = {7, 6, 3, 5, 4, 2, 1, 0}
            If iSystemSettings >= 0 AndAlso iSystemSettings <= iValues.GetUpperBound(0) Then
                iSystemSettings = iValues(iSystemSettings)
            Else
                iSystemSettings = 6
            End If
        End If

        Dim bWasVisible = Me.RibbonBarSystemSettings.Visible
        If bWasVisible Then
            _ribbonLocation = Me.RibbonBarSystemSettings.Location
            ' Location is stored one pixel to the left before a possible hide and put back when
            ' the bar is shown again.
            _ribbonLocation.Offset(-1, 0)
        End If
        Dim bVisible = iSystemSettings > 0
        If bVisible Then
            ' The listed values are exactly those with two of the four group bits set; only then
            ' is extra item spacing of 5 used.
            Dim bOptimize As Boolean = (iSystemSettings = 3 Or iSystemSettings = 5 Or iSystemSettings = 9 Or iSystemSettings = 6 Or iSystemSettings = 10 Or iSystemSettings = 12)
            ' Layout is suspended so the four visibility changes cause a single relayout.
            Me.RibbonBarSystemSettings.SuspendLayout()
            Me.RibbonBarSystemSettings.ItemSpacing = IIf(bOptimize, 5, 0)
            Me.ItemContainerZoom.Visible = (iSystemSettings And 8) <> 0
            Me.ItemContainerDyes.Visible = (iSystemSettings And 4) <> 0
            Me.ItemContainerLens.Visible = (iSystemSettings And 2) <> 0
            Me.ItemContainerSpatial.Visible = (iSystemSettings And 1) <> 0
            Me.RibbonBarSystemSettings.ResumeLayout()
        End If
        ' Visibility and location are touched only when the visible state actually flips, so a
        ' mask change among visible states doesn't move the bar.
        If bVisible <> bWasVisible Then
            Me.RibbonBarSystemSettings.Visible = bVisible
            If bVisible Then
                Me.RibbonBarSystemSettings.Location = _ribbonLocation
            End If
        End If

    End Sub

    Private Sub RibbonBarSystemSettings_ApplicationChanged(ByVal mcApplication As QuavoFen.IQL.Application.McApplication) Handles RibbonBarSystemSettings.ApplicationChanged


        If Not mcApplication Is Nothing Then

            ' Assigning the WithEvents fields attaches this class's handlers to the application,
            ' engine collections and windows; from here on the event-driven refresh is active.
            Me._application = mcApplication
            Me.m_McSCalibrationAddin = mcApplication.GetOperator("SCalibration", Nothing)
            Me.m_mcSystemSettings = McSystemSettings.ThisAddin()
            Me.m_Panels = mcApplication.Panels
            Me.SpatialCalibs = mcApplication.Engine.SpatialCalibs
            Me.m_Images = mcApplication.Engine.Images
            Me.m_Windows = mcApplication.Windows
            _lensCals = Globals.LensCals

            ' The ribbon layout is applied first, then the calibration list filled now that
            ' _application is set.
            UpdateRibbon()
            SetCalibrationDropdown()

            _application.AddIns.Item("QuavoFen.Addins.Overlays.McAddInCommandsNet").Connect = True

            QuavoFen.IQL.Application.McRibbon.ConvertTreeTagsToCommands(Me)

            ' Buttons are bound to application commands after ConvertTreeTagsToCommands has run on
            ' the ribbon tree.
            Me.m_BtnShowOptions.Command = mcApplication.Commands("Application.Gadgets.SpatialCalibration").Command
            Me.ButtonItemLensOptions.Command = mcApplication.Commands("Application.Gadgets.Lenses").Command

            ' The lens field is set before FillNamesComboBox, which returns at once while
            ' m_pLenses is Nothing.
            Me.m_pLenses = Globals.Lenses
            Me.FillNamesComboBox()

            ' Create instance and get interface
            _application.AddIns.ItemObject("QuavoFen.Addins.ColorComposite.McAddInColorComposite")

            ' Link command
            Me.m_biDyeEditor.Command = mcApplication.Commands("Application.Gadgets.DyesEditor").Command
            Me.m_pDyes = Globals.Dyes
            Me.FillDyesComboBox()

        Else

            ' On detach the camera list is saved, then every WithEvents field is set to Nothing,
            ' which unhooks their handlers, and the button commands are released.
            Globals.CameraList.Save()

            _lensCals = Nothing
            Me.m_pLenses = Nothing
            Me.m_pDyes = Nothing
            Me._application = Nothing
            Me.m_McSCalibrationAddin = Nothing
            Me.m_Panels = Nothing
            Me.SpatialCalibs = Nothing
            Me.m_Images = Nothing
            Me.m_Windows = Nothing

            Me.m_BtnShowOptions.Command = Nothing
            Me.ButtonItemLensOptions.Command = Nothing
            Me.m_biDyeEditor.Command = Nothing
            Me.m_mcSystemSettings = Nothing


        End If

    End Sub
#End Region

#Region " selected item of combo box dye as active dye "

    Private Sub SelectActiveDyeInCombo()

        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim nSel As Integer = m_cbDye2.SelectedIndex

        ' find active dye in dyes
        Dim t As QuavoFen.IQL.Microscopy.Info.McDye
        ' Finds the position of the active camera dye; the combo box index is that position plus
        ' one because item 0 is "(none)", and no match leaves 0.
        For Each t In Globals.Dyes
            ' If this is the one, select it
            If t Is Globals.LensCals.ActiveCameraDye Then j = i + 1
            i += 1
        Next

        If nSel <> j Then
            ' The previous guard value is restored instead of clearing it, so a caller that
            ' already holds m_Busy keeps its protection after this selection change.
            Dim bBusySaved As Boolean = m_Busy
            m_Busy = True
            m_cbDye2.SelectedIndex = j
            m_Busy = bBusySaved
        End If

    End Sub

#End Region

#Region "  dye group "

    Private Sub FillDyesComboBox()
        ' Guard held while the items are rebuilt, so setting SelectedIndex below doesn't issue a
        ' SetSystemDye command.
        m_Busy = True

        m_cbDye2.Items.Clear()


        Dim ci As New DevComponents.Editors.ComboItem
        ' The dye items keep the dye object in Tag, while "(none)" keeps Nothing;
        ' m_pDyes_PropertyChanged uses that to tell whether the box currently shows a dye.
        ci.Tag = Nothing  ' remember mapping
        ci.Text = "(" + My.Resources.sNone + ")"
        ci.Image = Globals.GetDyeIcon(Nothing, True)
        m_cbDye2.Items.Add(ci)

        ' fill dye names into combo-box
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim t As QuavoFen.IQL.Microscopy.Info.McDye
        For Each t In Globals.Dyes
            ' Write directly to protected field to avoid messing around with change events
            ci = New DevComponents.Editors.ComboItem(t.Name)
            ci.Image = Globals.GetDyeIcon(t, True)
            ci.Tag = t  ' remember mapping

            m_cbDye2.Items.Add(ci)

            ' If this is the one, select it
            If t Is Globals.LensCals.ActiveCameraDye Then j = i + 1
            i += 1
        Next

        ' Write directly to protected field to avoid messing around with change events
        m_cbDye2.SelectedIndex = j

        _mDyesDirty = False
        m_Busy = False
        ' Enabled states are refreshed after the guard is released, since dye availability can
        ' affect the dye controls.
        Me.EnableControls()
    End Sub

    Private Sub FillNamesComboBox()

        ' Does nothing before the lens collection is attached.
        If Me.m_pLenses Is Nothing Then Return

        m_Busy = True

        Me.ComboBoxItemLenses.Items.Clear()

        ' write directly to protected field to avoid messing around with change events
        Dim ci As New DevComponents.Editors.ComboItem()
        ci.Tag = -1 ' remember mapping, value is not used anyhow
        ci.Text = "(" + My.Resources.sNone + ")"
        ci.Image = Globals.GetLensIcon(Nothing, True)

        ' Add to list
        Me.ComboBoxItemLenses.Items.Add(ci)

        ' fill names into drop-down list
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim t As QuavoFen.IQL.Microscopy.Info.McLens
        For Each t In Me.m_pLenses
            ' Write directly to protected field to avoid messing around with change events
            ci = New DevComponents.Editors.ComboItem
            ci.Text = t.Name
            ci.Image = Globals.GetLensIcon(t, True)
            ci.Tag = i ' remember mapping, value is not used anyhow
            Me.ComboBoxItemLenses.Items.Add(ci)

            ' If this is the one, select it
            If t Is Globals.LensCals.ActiveCameraLens Then j = i + 1 ' 0 is reserved for "none"
            i += 1

        Next

        ' Write directly to protected field to avoid messing around with change events
        Me.ComboBoxItemLenses.SelectedIndex = j

        ' Brings the global spatial calibrations' system calibration in line with the one of the
        ' lens calibrations while m_Busy is still set, so the guarded handlers here ignore the
        ' events this may raise.
        Dim mcSpatialCalib As McSpatialCalib = Globals.LensCals.SystemCameraCalib
        If Not (mcSpatialCalib Is Globals.SpatialCalibsGlobal.SystemCalib) Then
            Globals.SpatialCalibsGlobal.SystemCalib = mcSpatialCalib
        End If

        ' The guard must be released before SetCalibrationDropdown, because FillSysCombo returns
        ' at once while m_Busy is set and the calibration box would not be refreshed.
        m_Busy = False

        SetCalibrationDropdown()

        _mDirtyLenses = False
        Me.EnableControls() ' in case we want to activate lens controls when no calibration is present

    End Sub


#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' Build spatial calibration image list out of image list resource.
        'Note: If you want to change this list, make sure the sb_refXXXX entry is at #2 
        'the select code for the spatial calibration icon depends on that because it
        'adds 1 (is system calibration) and 2 (for reference calibration)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_normal2)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_Sys2)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_ref2)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_RefSys2)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_NormalLock)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_SysLock)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_RefLock)
        Me.SpCalImageList1.Images.Add(My.Resources.sb_RefSysLock)
        Me.SpCalImageList1.TransparentColor = Color.Transparent

        ' At this point no application is attached, so the call returns right away; the real fill
        ' happens when the application arrives.
        SetCalibrationDropdown()

        'Fill tooltips
        MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources.sModule)
        MySuperTooltip.AddSuperTooltip(Me.ComboBoxItemSysCalRibbon, My.Resources.sSystemCalibration, My.Resources.ruler_administrator_32, " ", My.Resources.sModule)

        ' Keeping the shared tooltip in a WithEvents field lets BeforeTooltipDisplay build the
        ' body text just before display.
        Me.m_SuperTooltip1 = MySuperTooltip.SuperTooltip
        Me.m_SuperTooltip1.MaximumWidth = 250

    End Sub

    ''' <summary>
    ''' Empty or missing data returns an empty string, so the tooltip leaves that line out; name and
    ''' data have angle brackets escaped because the body is rendered as markup.
    ''' </summary>
    Private Function FormatTooltipLine(ByVal Name As String, ByVal Data As String) As String
        If (Data Is Nothing) OrElse (Data.Length = 0) Then Return ""
        Return "<b>" + Name.Replace("<", "&lt;").Replace(">", "&gt;") + "</b>: " + Data.Replace("<", "&lt;").Replace(">", "&gt;") + "<br/>"


    End Function


    Private Sub m_SuperTooltip1_BeforeTooltipDisplay(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTooltipEventArgs) Handles m_SuperTooltip1.BeforeTooltipDisplay

        Dim body As String

        ' Builds the system calibration tooltip: the box text, a description of the system
        ' calibration, and whether the active image uses the same calibration or, if not, its
        ' calibration name and a hint to apply.
        If e.Source.Name Is Me.ComboBoxItemSysCalRibbon.Name Then
            body = "<i>" + Me.ComboBoxItemSysCalRibbon.Text.Replace("<", "&lt;").Replace(">", "&gt;") + "</i>"
            body += "<br/>"
            body += m_McSCalibrationAddin.GetCalIntoText(Globals.LensCals.SystemCameraCalib)

            Dim pImage As McImage = _application.ActiveImage
            If Not pImage Is Nothing Then
                Dim t As McSpatialCalib = pImage.SpatialCalibration
                body += "<br/>"
                If t Is Globals.LensCals.SystemCameraCalib Then
                    body += My.Resources.sAlsoImage
                Else
                    body += "<b>" + My.Resources.sActiveImageCal + ":</b>"
                    body += "<br/><i>"
                    If t Is Nothing Then
                        body += "(" + My.Resources.sNone + ")"
                    Else
                        body += t.Name.Replace("<", "&lt;").Replace(">", "&gt;")
                    End If
                    body += "</i><br/><br/>"
                    body += My.Resources.sClickApply
                End If
            End If
            body += "<br/><br/>" + My.Resources.sSysCalDescr
            e.TooltipInfo.BodyText = body

        End If
        ' The lens tooltip uses the active camera lens with its icon, optical data and the lens's
        ' calibration name; with no active lens only the box text and the general description
        ' appear.
        If e.Source.Name Is Me.ComboBoxItemLenses.Name Then
            Dim pLens As McLens = Globals.LensCals.ActiveCameraLens
            MySuperTooltip.Image(Me.ComboBoxItemLenses) = Globals.GetLensIcon(pLens, False)

            MySuperTooltip.Title(Me.ComboBoxItemLenses) = My.Resources.sActiveLens

            body = "<i>" + Me.ComboBoxItemLenses.Text.Replace("<", "&lt;").Replace(">", "&gt;") + "</i>"
            If Not pLens Is Nothing Then
                Dim mcSpatialCalib As McSpatialCalib = Globals.LensCals.GetCal(pLens)

                body += "<br/><br/>"
                body += FormatTooltipLine(My.Resources.sMagnification, pLens.Magnification.ToString)
                body += FormatTooltipLine(My.Resources.sRefractiveIndex, pLens.RefractiveIndex.ToString)
                body += FormatTooltipLine(My.Resources.sMedium, pLens.Medium)
                body += FormatTooltipLine(My.Resources.sNumericalAperture, pLens.NumericalAperture.ToString)
                body += FormatTooltipLine(My.Resources.sManufacturer, pLens.Manufacturer)
                body += FormatTooltipLine(My.Resources.sPartNumber, pLens.PartNumber)
                body += FormatTooltipLine(My.Resources.sDescription, pLens.Description)

                If Not (mcSpatialCalib Is Nothing) Then
                    body += FormatTooltipLine(My.Resources.sCalibration, mcSpatialCalib.Name)
                End If

            End If
            body += "<br/>" + My.Resources.sActiveLensDescr
            e.TooltipInfo.BodyText = body

        End If

        If e.Source.Name Is Me.m_cbDye2.Name Then
            ' Nothing is shown for the dye box until the dye collection is attached.
            If m_pDyes Is Nothing Then Return

            Dim pDye As QuavoFen.IQL.Microscopy.Info.McDye = Globals.LensCals.ActiveCameraDye
            MySuperTooltip.Image(Me.m_cbDye2) = Globals.GetDyeIcon(pDye, False)

            MySuperTooltip.Title(Me.m_cbDye2) = My.Resources.sActiveDye

            body = "<i>" + Me.m_cbDye2.Text.Replace("<", "&lt;").Replace(">", "&gt;") + "</i>"
            If Not pDye Is Nothing Then
                body += "<br/><br/>"
                body += FormatTooltipLine(My.Resources.sEmissionWavelength, pDye.EmissionWavelength.ToString + " nm")
                ' Excitation and display wavelengths of 0 become empty strings, so
                ' FormatTooltipLine leaves those lines out; the emission line always has " nm"
                ' appended and is therefore always shown, even at 0.
                body += FormatTooltipLine(My.Resources.sExcitationWavelength, CStr(IIf(pDye.ExcitationWavelength <> 0, pDye.ExcitationWavelength.ToString + " nm", "")))
                body += FormatTooltipLine(My.Resources.sDisplayWavelength, CStr(IIf(pDye.DisplayWavelength <> 0, pDye.DisplayWavelength.ToString + " nm", "")))
                body += FormatTooltipLine(My.Resources.sDescription, pDye.Description)
            End If
            body += "<br/>" + My.Resources.sActiveDyeDescr
            e.TooltipInfo.BodyText = body

        End If

    End Sub


    Private Sub _application_AfterInitialize(ByVal Starting As Boolean) Handles _application.AfterInitialize
        ' Decimals are read once here, so changing the format setting later doesn't affect the
        ' magnification label until the next initialization.
        m_iDigitsAfterDecimal = CInt(_application.Settings("Application", "Formats").Get("DigitsAfterDecimal", 3))
        UpdateControls()
    End Sub

#Region "  Fill Active Lens Names "

    ''' <summary>
    ''' Only a change to the active lens refills the list at once; changes to other lenses set the
    ''' dirty flag and the list is rebuilt when the drop-down is next opened.
    ''' </summary>
    Private Sub m_pLenses_LensChanged(ByVal Lens As McLens, ByVal LensPropertyChanged As mcLensPropertyIDs) Handles m_pLenses.LensChanged
        If m_Busy Then Return
        If Lens Is Globals.LensCals.ActiveCameraLens Then
            FillNamesComboBox()
        Else
            _mDirtyLenses = True
        End If
    End Sub

    Private Sub m_pLenses_PropertyChanged(ByVal PropertyChanged As mcLensesPropertyIDs) Handles m_pLenses.PropertyChanged
        ' Make sure not triggered by ourselves or while closing application
        If m_Busy Then Exit Sub

        ' React to change
        Select Case PropertyChanged
            Case mcLensesPropertyIDs.mcLensClearCalibrations
                FillNamesComboBox()

            Case mcLensesPropertyIDs.mcLensMoved
                FillNamesComboBox()

            ' Keeps the lens calibrations' active camera lens equal to the collection's active
            ' lens before the list is refilled, so the refill selects the new lens.
            Case mcLensesPropertyIDs.mcLensNewActive
                If (Not (Globals.LensCals.ActiveCameraLens Is Me.m_pLenses.ActiveLens)) Then
                    Globals.LensCals.ActiveCameraLens = Me.m_pLenses.ActiveLens
                End If
                FillNamesComboBox()

        End Select
    End Sub

    Private Sub ComboBoxItemLenses_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemLenses.ExpandChange
        If m_Busy Then Exit Sub

        ' The deferred rebuild runs only when the box is opening and a non-active lens changed
        ' since the last fill.
        If (Me.ComboBoxItemLenses.Expanded) AndAlso _mDirtyLenses Then
            FillNamesComboBox()
        End If
    End Sub

    Private Sub ComboBoxItemLenses_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxItemLenses.SelectedIndexChanged
        If m_Busy Then Exit Sub

        m_Busy = True
        Dim nIndex As Integer
        Dim pLens As McLens = Nothing
        ' Item 0 is "(none)", so selected index 0 gives -1 and pLens stays Nothing; an index past
        ' the collection also gives Nothing.
        nIndex = Me.ComboBoxItemLenses.SelectedIndex - 1 ' Adjusted for 0 meaning "none")
        If nIndex >= 0 AndAlso nIndex < m_pLenses.Count Then
            pLens = m_pLenses.Item(nIndex)
        End If

        ' Set it as the active lens
        Dim cmd As New QuavoFen.Addins.SystemSettings.Commands.SetSystemLens
        cmd.Input.Value = pLens
        cmd.Execute() : cmd = Nothing

        m_Busy = False
        UpdateControls()
    End Sub

    Private Sub ButtonItemApplyLens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemApplyLens.Click
        ' Applies the active camera lens to the active document; Input2 is the target and Input
        ' the lens.
        Dim cmd As New QuavoFen.Addins.SystemSettings.Commands.ApplyLens
        cmd.Input2.Value = Application.ActiveDocument
        cmd.Input.Value = Globals.LensCals.ActiveCameraLens
        cmd.Execute() : cmd = Nothing

    End Sub

#End Region

#Region " Fill Dye Names  "

    ''' <summary>
    ''' Mirrors the lens handling: only the active dye refills the list at once, any other dye is
    ''' left for the next opening of the drop-down.
    ''' </summary>
    Private Sub m_pDyes_DyeChanged(ByVal Dye As McDye, ByVal DyePropertyChanged As mcDyePropertyIDs) Handles m_pDyes.DyeChanged
        If m_Busy Then Exit Sub

        ' If changed dye is the active dye
        If Dye Is Globals.LensCals.ActiveCameraDye Then

            ' .. refill ComboBox
            FillDyesComboBox()

        Else ' <- changed was not active dye

            ' .. warn
            _mDyesDirty = True

        End If

    End Sub

    Private Sub m_pDyes_PropertyChanged(ByVal PropertyChanged As mcDyesPropertyIDs) Handles m_pDyes.PropertyChanged
        ' Make sure not triggered by ourselves or while closing application
        If m_Busy Then Exit Sub

        ' React to change
        Select Case PropertyChanged
            ' The list is rebuilt at once (bClear) in three cases: the collection's new active dye
            ' differs from the stored one, the stored dye's name is no longer found in the
            ' collection, or no dye is stored while the box still shows one. Otherwise only the
            ' dirty flag is set.
            Case mcDyesPropertyIDs.mcDyeAdded, _
                mcDyesPropertyIDs.mcDyeClearCalibrations, _
                mcDyesPropertyIDs.mcDyeNewActive

                ' Flag to reset combo-box in line
                Dim bClear As Boolean = False

                If PropertyChanged = mcDyesPropertyIDs.mcDyeNewActive Then

                    ' Is new active dye
                    If Not Globals.LensCals.ActiveCameraDye Is Me.m_pDyes.ActiveDye Then

                        ' Store in lens properties
                        Globals.LensCals.ActiveCameraDye = Me.m_pDyes.ActiveDye
                        bClear = True

                    End If

                End If

                ' Make sure calib dye occurs in names list
                If Not bClear Then

                    ' See if set to something and then check if avail
                    If Not Globals.LensCals.ActiveCameraDye Is Nothing Then

                        ' Check if avail
                        bClear = (Me.m_pDyes(Globals.LensCals.ActiveCameraDye.Name) Is Nothing)

                        If bClear Then
                            ' Clear calibration
                            m_Busy = True
                            Globals.LensCals.ActiveCameraDye = Nothing
                            Me.m_pDyes.ActiveDye = Nothing
                            m_Busy = False

                        End If

                    Else

                        ' If ComboBox has value, clear associated value
                        bClear = (Not (m_cbDye2.SelectedItem.Tag Is Nothing))

                    End If

                End If

                ' Update 
                ' only update if active dye changed or added
                Me._mDyesDirty = True
                If bClear Then FillDyesComboBox()

        End Select

    End Sub

    Private Sub m_cbDye_ExpandChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cbDye2.ExpandChange

        ' Unlike the lens box, this doesn't check m_Busy; it refills only when opening with
        ' pending dye changes.
        If (Me.m_cbDye2.Expanded) AndAlso _mDyesDirty Then Call FillDyesComboBox()

    End Sub

    Private Sub m_cbDye_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_cbDye2.SelectedIndexChanged
        If m_Busy Then Exit Sub

        m_Busy = True
        Dim nIndex As Integer
        Dim pLens As QuavoFen.IQL.Microscopy.Info.McDye = Nothing
        ' Same mapping as the lens box: index 0 ("(none)") and indexes beyond the collection give
        ' no dye.
        nIndex = Me.m_cbDye2.SelectedIndex - 1 ' Adjusted for 0 meaning "none"
        If nIndex >= 0 AndAlso nIndex < Me.m_pDyes.Count Then
            pLens = Me.m_pDyes.Item(nIndex)
        End If

        ' Set it as the active dye
        Dim cmd As New QuavoFen.Addins.SystemSettings.Commands.SetSystemDye
        cmd.Input.Value = pLens
        cmd.Execute() : cmd = Nothing

        m_Busy = False
    End Sub

    Private Sub ButtonItemDyeApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItemDyeApply.Click
        Dim pImage As McImage = _application.ActiveImage
        ' Requires an active image; the command gets only the image and is given no dye.
        If pImage Is Nothing Then Exit Sub
        Dim cmd As New QuavoFen.Addins.SystemSettings.Commands.ApplySystemDye
        cmd.Input.Value = pImage
        cmd.Execute() : cmd = Nothing
    End Sub


#End Region

#Region "   active lens has changed "

    ''' <summary>
    ''' Only a new calibration for the active lens needs a refill, which also pushes that
    ''' calibration to the system calibration through FillNamesComboBox.
    ''' </summary>
    Private Sub _lensCals_LensCalibrationChanged(ByVal lens As McLens, ByVal newCal As McSpatialCalib) Handles _lensCals.LensCalibrationChanged
        ' The camera lens calib was changed
        If m_Busy Then Return

        ' If it was active lens activate
        If lens Is Globals.LensCals.ActiveCameraLens Then
            'the actual version of ActiveCalibration (because the new System was in meantime defined)
            FillNamesComboBox()
        End If

    End Sub

#End Region

#Region "   change of selected data  "

    ''' <summary>
    ''' A selection change only re-evaluates enabled states; lists and labels are refreshed on
    ''' window activation and by the other events.
    ''' </summary>
    Private Sub _application_SelectedDataChanged(ByVal Flags As QuavoFen.IQL.Application.IMcData.DataTypes) Handles _application.SelectedDataChanged

        ' document view flags changes also react.
        ' focus is reacting to the active image change but that also can change visibility and enability of controls

        ' Called when selected window, image, or data changed
        ' Reset calibration controls to match new data
        EnableControls()

    End Sub
	
#End Region

#Region " Setting Changed "

    Private Sub _application_SettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object) Handles _application.SettingChanged
        ' Only the newer mask key triggers a relayout; a change to the older SystemSettings key is
        ' read only when SystemSettingsEx is absent at the next UpdateRibbon.
        If Key = "SystemSettingsEx" AndAlso [Module] = "Application" AndAlso Section = "General" Then
            UpdateRibbon()
        End If
    End Sub

#End Region

#Region " Updates from McSystemSettings "

    Private Sub m_mcSystemSettings_ActiveCameraChanged() Handles m_mcSystemSettings.ActiveCameraChanged
        UpdateControls()
        ' Globals.LensCals is read again after a camera change, and assigning the WithEvents field
        ' moves the LensCalibrationChanged subscription to that object before the lens list is
        ' refilled from it.
        _lensCals = Globals.LensCals
        FillNamesComboBox()
    End Sub

    Private Sub m_mcSystemSettings_UpdateControls() Handles m_mcSystemSettings.UpdateControls
        UpdateControls()
    End Sub


#End Region
#Region "Zoom based on McViewSettings"
    ''' <summary>
    ''' Uses the view settings last stored in the label's Tag by ViewSettingsChanged; effective
    ''' magnification is view magnification times lens magnification divided by 100, so a view value
    ''' of 200 with a 40 lens gives 80. Without stored settings the label keeps its text; without a
    ''' lens magnification property it shows "unknown".
    ''' </summary>
    Private Sub UpdateForMagnification()
        If CheckHasLensMag() Then
            Dim dLensMag As Double = GetLensMag()
            Dim viewSettingsEvent As QuavoFen.IQL.Application.ViewSettingsChangedEventArgs = TryCast(m_lblEffMagnification.Tag, QuavoFen.IQL.Application.ViewSettingsChangedEventArgs)
            If viewSettingsEvent Is Nothing Then Exit Sub
            Dim dMagnification As Double = viewSettingsEvent.MagnificationValue
            Dim dEffMagnification As Double = dMagnification * dLensMag / 100

            m_lblEffMagnification.Text = String.Format(My.Resources.sMagFormat, QuavoFen.Ribbon.Adjust.ShFns.Format(dEffMagnification, m_iDigitsAfterDecimal, False))

        Else
            m_lblEffMagnification.Text = My.Resources.sUnknown
        End If
    End Sub

    ''' <summary>
    ''' An image counts as having a lens magnification only when the active document's data is an
    ''' image carrying a "Magnification" property.
    ''' </summary>
    Private Function CheckHasLensMag() As Boolean
        Dim pImage As McImage = Nothing
        If Not _application.ActiveDocument Is Nothing Then
            pImage = TryCast(_application.ActiveDocument.Data, McImage)
        End If
        If pImage Is Nothing Then Return False
        If pImage.Properties.Exists("Magnification", "") Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns 0 when there is no image or no property; UpdateForMagnification calls it only after
    ''' CheckHasLensMag returned True.
    ''' </summary>
    Private Function GetLensMag() As Double
        Dim pImage As McImage = Nothing
        If Not _application.ActiveDocument Is Nothing Then
            pImage = TryCast(_application.ActiveDocument.Data, McImage)
        End If
        If pImage Is Nothing Then Return 0
        If pImage.Properties.Exists("Magnification", "") Then Return CDbl(pImage.Properties.Item("Magnification", ""))
        Return 0
    End Function
#End Region
    ''' <summary>
    ''' Stores the latest view settings in the label's Tag, so later UpdateControls calls can
    ''' recompute the effective magnification without a new view event.
    ''' </summary>
    Public Sub ViewSettingsChanged(ByVal sender As Object, ByVal e As QuavoFen.IQL.Application.ViewSettingsChangedEventArgs)
        m_lblEffMagnification.Tag = e
        UpdateForMagnification()
    End Sub
End Class
