' A user control for choosing a channel colour from a dye list, an emission wavelength or a hue.
' It keeps a combo box, two up-down boxes and two sliders in step with each other. Each user edit
' re-initialises the held McColor and raises ColorChanged, which the control handles itself by
' running the colour-composite SetColor command. m_bInit guards against re-entry: handlers set it
' while pushing values into sibling controls, so the echoed ValueChanged events do nothing. The
' combo list mirrors m_mcDyes through its DyeChanged and PropertyChanged events, and Color must be
' assigned before the user edits, since every handler calls Init on it.
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Application
Imports Des = DevComponents.DotNetBar
Imports QuavoFen.Controls.Common.Vb
Imports ShFns = QuavoFen.Ribbon.Adjust.ShFns

Public Class McColorTools
    Inherits UserControl
    Implements System.ComponentModel.ISupportInitialize
    ''' <summary>
    ''' True while the control is writing to its own child controls; the ValueChanged and combo
    ''' handlers skip updating m_Color and raising ColorChanged while it is set.
    ''' </summary>
    Protected m_bInit As Boolean
    Private m_Color As McColor
    ''' <summary>
    ''' Declared WithEvents so the DyeChanged and PropertyChanged handlers attach to whatever
    ''' collection is assigned here; Cleanup assigns Nothing to detach them.
    ''' </summary>
    Private WithEvents m_mcDyes As McDyes
    Public Event ColorChanged(sender As Object, color As McColor)

    Public Sub New(ByVal mcDyes As McDyes)
        ' Opening init before InitializeComponent keeps events fired while the designer controls
        ' and combo items are built from touching m_Color, which is still unassigned.
        BeginInit()
        InitializeComponent()

        m_mcDyes = mcDyes
        InitControls()

        EndInit()
    End Sub

    Private Sub InitControls()
        lxDye.Text = My.Resources.sDye_
        cbDye.Items.Add(New DevComponents.Editors.ComboItem(My.Resources.sNone)) '0
        ' The Custom item carries a string Tag rather than a McDye, so selecting it never
        ' re-initialises the colour from a dye; every item after index 1 is a dye.
        Dim ci As New DevComponents.Editors.ComboItem(My.Resources.sCustom)
        ci.Tag = "Line"
        cbDye.Items.Add(ci) '1

        For Each dye As McDye In m_mcDyes
            AddDye(dye)
        Next

        bxDyeEditor.Command = CType(DirectCast(McApplication.ThisApplication.Commands("Application.Gadgets.DyesEditor").Instantiate, McCommand).Command, DevComponents.DotNetBar.Command)
        superTooltip.SetSuperTooltip(bxDyeEditor, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.sDyeEditor, "", My.Resources.sDyeEditorInfo, My.Resources.gear_32, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003))
        bxDyeEditor.Text = Nothing

        lxEmission.Text = My.Resources.sEmissionWavelength_
        udEmission.Tooltip = My.Resources.sEmissionWavelength
        slEmission.Tooltip = My.Resources.sEmissionWavelength

        lxHue.Text = My.Resources.sHue_
        udHue.Tooltip = My.Resources.sHue
        slHue.Tooltip = My.Resources.sHue
    End Sub

    Public Property Color() As McColor
        Get
            Return m_Color
        End Get
        Set(ByVal value As McColor)
            m_Color = value
            UpdateControls()
        End Set
    End Property

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        m_bInit = True
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        m_bInit = False
    End Sub

    Private Sub cbDye_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDye.SelectedIndexChanged
        If cbDye.SelectedItem IsNot Nothing Then
            superTooltip.SetSuperTooltip(cbDye, New DevComponents.DotNetBar.SuperTooltipInfo("", "", cbDye.SelectedItem.Text, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Office2003))
        End If

        ' Emission controls are disabled only for the None item; Custom and every dye enable them.
        udEmission.Enabled = cbDye.SelectedIndex > 0
        slEmission.Enabled = cbDye.SelectedIndex > 0

        ' Only dye items change the colour here, and only on user selection; None and Custom leave
        ' m_Color as it is.
        If Not m_bInit AndAlso cbDye.SelectedItem IsNot Nothing AndAlso TypeOf cbDye.SelectedItem.tag Is McDye Then
            Dim dye As McDye = CType(cbDye.SelectedItem.tag, McDye)
            m_Color.Init(dye)
            RaiseEvent ColorChanged(Me, m_Color)
        End If
    End Sub

    Private Sub udEmission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udEmission.ValueChanged
        If Not m_bInit Then
            BeginInit()
            ' Any manual edit while a dye is selected switches the combo to Custom; because
            ' m_bInit is set, that selection change does not reapply the dye.
            If cbDye.SelectedIndex > 1 Then cbDye.SelectedIndex = 1
            slEmission.Value = udEmission.Value
            ' The hue slider takes the emission slider's colour, and the hue number is derived
            ' back from it; if the colour has no hue value the box shows NaN.
            slHue.Color = slEmission.Color
            Dim hue As Double
            Dim ok = slHue.ColorToValue(slHue.Color, hue)
            udHue.Value = IIf(ok, hue, Double.NaN)
            EndInit()

            ' The colour is updated only after EndInit, so this is the single ColorChanged raised
            ' for the edit.
            m_Color.Init(udEmission.Value, slEmission.Color)
            RaiseEvent ColorChanged(Me, m_Color)
        End If
    End Sub

    ''' <summary>
    ''' While the value is still changing, the slider is mirrored inside its own init bracket so it
    ''' fires no ValueChanged; m_Color is left alone until the final ValueChanged.
    ''' </summary>
    Private Sub udEmission_ValueChanging(ByVal sender As Object, ByVal e As System.EventArgs) Handles udEmission.ValueChanging
        slEmission.BeginInit()
        slEmission.Value = udEmission.Value
        slEmission.EndInit()
    End Sub

    Private Sub slEmission_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles slEmission.ValueChanged
        If Not m_bInit Then
            BeginInit()
            If cbDye.SelectedIndex > 1 Then cbDye.SelectedIndex = 1
            udEmission.Value = slEmission.Value
            slHue.Color = slEmission.Color
            Dim hue As Double
            Dim ok = slHue.ColorToValue(slHue.Color, hue)
            udHue.Value = IIf(ok, hue, Double.NaN)
            EndInit()

            m_Color.Init(slEmission.Value, slEmission.Color)
            RaiseEvent ColorChanged(Me, m_Color)
        End If
    End Sub

    Private Sub slEmission_ValueChanging(ByVal sender As Object, ByVal e As System.EventArgs) Handles slEmission.ValueChanging
        udEmission.BeginInit()
        udEmission.Value = slEmission.Value
        udEmission.EndInit()
    End Sub

    Private Sub udHue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udHue.ValueChanged
        If Not m_bInit Then
            BeginInit()
            If cbDye.SelectedIndex > 1 Then cbDye.SelectedIndex = 1
            slHue.Value = udHue.Value
            EndInit()

            ' Hue edits pass only the slider colour to Init, with no emission wavelength.
            m_Color.Init(slHue.Color)
            RaiseEvent ColorChanged(Me, m_Color)
        End If
    End Sub

    Private Sub udHue_ValueChanging(ByVal sender As Object, ByVal e As System.EventArgs) Handles udHue.ValueChanging
        slHue.BeginInit()
        slHue.Value = udHue.Value
        slHue.EndInit()
    End Sub

    Private Sub slHue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles slHue.ValueChanged
        If Not m_bInit Then
            BeginInit()
            If cbDye.SelectedIndex > 1 Then cbDye.SelectedIndex = 1
            udHue.Value = slHue.Value
            EndInit()

            m_Color.Init(slHue.Color)
            RaiseEvent ColorChanged(Me, m_Color)
        End If
    End Sub

    Private Sub slHue_ValueChanging(ByVal sender As Object, ByVal e As System.EventArgs) Handles slHue.ValueChanging
        udHue.BeginInit()
        udHue.Value = slHue.Value
        udHue.EndInit()
    End Sub

    ''' <summary>
    ''' An unknown dye is appended to the list, a known one has its text and swatch refreshed; if it
    ''' is the selected item the colour is rebuilt from it and reported.
    ''' </summary>
    Private Sub m_mcDyes_DyeChanged(ByVal Dye As McDye, ByVal DyePropertyChanged As mcDyePropertyIDs) Handles m_mcDyes.DyeChanged
        If GetComboItem(Dye) Is Nothing Then
            AddDye(Dye)
            'add to combobox
        Else
            UpdateDye(Dye)
        End If

        If cbDye.SelectedItem.tag Is Dye Then
            m_Color.Init(Dye)
            RaiseEvent ColorChanged(Me, m_Color)
        End If
    End Sub

    Private Sub m_mcDyes_PropertyChanged(ByVal PropertyChanged As mcDyesPropertyIDs) Handles m_mcDyes.PropertyChanged
        Dim ciRemoveList As New ArrayList
        ' Only changes to the dye count are handled: items whose dye name no longer resolves are
        ' collected first and removed after the loop, since removing while enumerating cbDye.Items
        ' would break the For Each.
        If PropertyChanged = mcDyesPropertyIDs.mcDyesPropCount Then
            For Each ci As DevComponents.Editors.ComboItem In cbDye.Items
                If TypeOf ci.Tag Is McDye Then
                    If m_mcDyes.Item(ci.Tag.Name) Is Nothing Then
                        'removed from m_mcDyes
                        ciRemoveList.Add(ci)
                    End If
                End If
            Next

            For Each ci As DevComponents.Editors.ComboItem In ciRemoveList
                'remove from cbDye.Items
                cbDye.Items.Remove(ci)
            Next

            For Each dye As McDye In m_mcDyes
                'make sure all items in m_mcDyes are represented in cbDye.Items
                If GetComboItem(dye) Is Nothing Then
                    AddDye(dye)
                End If
            Next

            ' Re-selects the combo item for the current colour, since the previously selected dye
            ' may have been removed.
            UpdateControls()
        End If
    End Sub

    Private Sub McColorTools_ColorChanged(ByVal sender As Object, ByVal color As McColor) Handles Me.ColorChanged
        Dim dict As New Dictionary(Of String, Object)
        ' Tag is indexed late-bound, so it must hold at least two elements when a colour change is
        ' raised.
        dict.Add("Input", Me.Tag(0))
        dict.Add("Input2", Me.Tag(1))
        dict.Add("ChannelName", color.ChannelName)
        dict.Add("Emission", color.Emission)
        dict.Add("Color", color.Color)
        McApplication.ThisApplication.Commands("Adjust.ColorComposite.SetColor").Execute(dict)
    End Sub

    Private Sub AddDye(ByVal dye As McDye)
        Dim ci As New DevComponents.Editors.ComboItem(dye.Name)
        UpdateDye(ci, dye)
        cbDye.Items.Add(ci)
    End Sub

    Private Sub UpdateDye(ByVal dye As McDye)
        Dim ci As DevComponents.Editors.ComboItem = GetComboItem(dye)
        UpdateDye(ci, dye)
    End Sub

    ''' <summary>
    ''' The swatch is a 1x1 bitmap of the dye tint scaled up to a 12x12 thumbnail; the source bitmap
    ''' is disposed once the thumbnail exists.
    ''' </summary>
    Private Sub UpdateDye(ByVal ci As DevComponents.Editors.ComboItem, ByVal dye As McDye)
        Dim bmp As New Drawing.Bitmap(1, 1)
        bmp.SetPixel(0, 0, Ribbon.Adjust.ShFns.ColorFrom(dye.Tint))
        ci.Tag = dye
        ci.Text = dye.Name
        ci.Image = bmp.GetThumbnailImage(12, 12, Nothing, Nothing)
        bmp.Dispose()
    End Sub

    Private Function GetComboItem(ByVal dye As McDye) As DevComponents.Editors.ComboItem
        For Each ci As DevComponents.Editors.ComboItem In cbDye.Items
            ' Matches by reference, not by name.
            If ci.Tag Is dye Then
                Return ci
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A dye is selected only when the channel name resolves and both emission and colour equal the
    ''' dye's; an emission of 0 adopts the dye's. Example: dye emission 520, colour equal to its
    ''' tint, m_Color.Emission 0 gives emission 520 and that dye's index. With a different colour
    ''' the dye is dropped, and the choice falls on m_Color.Emission itself: below 300 selects None
    ''' and replaces the emission with the slider value for the colour, otherwise Custom.
    ''' </summary>
    Private Sub UpdateControls()
        Dim emission As Double
        Dim clr As System.Drawing.Color
        Dim hue As Double
        Dim dye As McDye = Nothing
        Dim i As Integer = 0

        emission = m_Color.Emission
        clr = m_Color.Color

        If Not String.IsNullOrEmpty(m_Color.ChannelName) Then
            dye = m_mcDyes.Item(m_Color.ChannelName)
            If Not dye Is Nothing Then
                If emission = 0 Then emission = dye.EmissionWavelength
                If emission <> dye.EmissionWavelength Or clr <> ShFns.ColorFrom(dye.Tint) Then
                    dye = Nothing
                End If
            End If
        End If

        If Not dye Is Nothing Then
            'find the corresponding item in cbDye.Items and mark it selected
            For j As Integer = 0 To cbDye.Items.Count - 1
                If cbDye.Items(j).tag Is dye Then
                    i = j
                    Exit For
                End If
            Next
        Else
            If m_Color.Emission < 300 Then
                i = 0
                'select none item
                Dim ok = slEmission.ColorToValue(clr, hue)
                emission = IIf(ok, hue, Double.NaN)
            Else
                i = 1
                'select custom item
            End If

        End If

        ' Every value is pushed inside one init bracket, so refreshing from Color raises no
        ' ColorChanged.
        BeginInit()
        cbDye.SelectedIndex = i
        udEmission.Value = emission
        slEmission.Value = emission
        Dim tmp As Double
        Dim ok1 = slHue.ColorToValue(clr, tmp)
        udHue.Value = IIf(ok1, tmp, Double.NaN)
        slHue.Color = clr
        EndInit()

    End Sub

    Public Sub Cleanup()
        ' Releases the command binding, the dye-event subscriptions, the combo items and the Tag
        ' inputs.
        bxDyeEditor.Command = Nothing
        m_mcDyes = Nothing 'will disconnect handles for DyeChanged and PropertyChanged
        cbDye.Items.Clear()
        Tag = Nothing
    End Sub

End Class
