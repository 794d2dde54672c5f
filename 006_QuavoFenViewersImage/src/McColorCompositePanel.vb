' Shows one color composite document as a tree. A top node holds the document-wide display
' settings, and under it each image gets a node with a visibility toggle, a name and thumbnail, an
' optional remove button, a color picker, and expandable color, display, offset and binning
' editors. User edits go out as named application commands, mostly with dictionary or object-array
' parameters, or are set on the document directly. The document's change events come back and
' refresh only the affected node, inside BeginInit/EndInit, so the control handlers that test
' m_bInit do not send the change out again. Assigning Document tears down the previous document's
' nodes and background combo entries, remembers which nodes were expanded for each document, and
' rebuilds for the new one. UpdateControls and UpdateControlsVisible keep the Add and Apply
' drop-downs, drag and drop, and the background and blinking options in step with the current
' document.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports DevComponents.Editors
Imports DevComponents.AdvTree
Imports QuavoFen.Controls.Common.Vb.Common
Imports QuavoFen.IQL.Microscopy.Info

''' <summary>
''' The base class supplies the ApplicationChanged event and the overridable LoadSettings and
''' SaveSettings used below.
''' </summary>
Public Class McColorCompositePanel
    Inherits QuavoFen.Controls.Common.Vb.McUserControlPanel

#Region "Member Variables"
    ''' <summary>
    ''' Dye list handed to every McColorTools created in AddTreeItem. It is set from the application
    ''' in the ApplicationChanged handler and reset to Nothing when the application goes away.
    ''' </summary>
    Private WithEvents m_mcDyes As McDyes
    ''' <summary>
    ''' Declared WithEvents so the m_mcDocument_* handlers follow whichever document is current.
    ''' Only the Document setter and the ApplicationChanged handler change it.
    ''' </summary>
    Private WithEvents m_mcDocument As McColorCompositeDocument
    ''' <summary>
    ''' For each document, the flat tree indices of the nodes that were expanded when it was last
    ''' replaced, so switching back reopens the same nodes. The keys keep references to the
    ''' documents until the application is cleared.
    ''' </summary>
    Private m_dcExpanded As Dictionary(Of McColorCompositeDocument, System.Collections.ArrayList)
    ''' <summary>
    ''' Apply result type: 0 for Image, 1 for Image Set. It is set by the cbImage and cbImageSet
    ''' handlers and kept in the settings store.
    ''' </summary>
    Private m_iResult As Integer
    ''' <summary>
    ''' Selected dimension code, compared against the Tag values 0 to 4 that InitControls gives the
    ''' cbDimension items.
    ''' </summary>
    Private m_iDimension As Integer
    ''' <summary>
    ''' Loaded from settings; decides whether barEdit is shown while the document is bound to an
    ''' image set.
    ''' </summary>
    Private m_bImageSetBarVisible As Boolean
    ''' <summary>
    ''' One dye-list button shared by all color pickers. It is added to a picker's popup when it
    ''' opens and removed when it closes, so it belongs to at most one popup at a time.
    ''' </summary>
    Private WithEvents m_biDyes As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Holds the super tooltips of the image nodes. AddTreeItem adds an entry per node and
    ''' RemoveTreeItem removes it.
    ''' </summary>
    Private m_SuperTooltipContainerNode As SuperTooltipContainer

#End Region

#Region " Methods "

    ''' <summary>
    ''' The first UpdateControls runs with no document, so the panel starts disabled with the
    ''' background combo at index 0.
    ''' </summary>
    Public Sub New()

        ' Control setup is bracketed by BeginInit and EndInit, the same pair the class puts around
        ' every programmatic update whose change handlers test m_bInit.
        BeginInit()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Initialize controls
        InitControls()

        EndInit()

        'Update controls
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Resets the fields and sets resource texts. It also sets the Tag values that the rest of the
    ''' class reads back.
    ''' </summary>
    Private Sub InitControls()
        m_mcDyes = Nothing
        m_mcDocument = Nothing
        m_dcExpanded = New Dictionary(Of McColorCompositeDocument, System.Collections.ArrayList)
        m_iResult = 0
        m_iDimension = 0
        m_bImageSetBarVisible = False
        m_biDyes = New DevComponents.DotNetBar.ButtonItem
        m_biDyes.Name = "m_biDyes"
        m_biDyes.Text = My.Resources.sDyeList_
        m_biDyes.Image = My.Resources.palette_32
        m_biDyes.ImageFixedSize = New Size(16, 16)
        Me.biAdd.Text = My.Resources.sAdd
        Me.biAdd.Tooltip = My.Resources.sAddInfo
        Me.biAddAll.Text = My.Resources.sAddAllImages
        Me.biAddAll.Tooltip = My.Resources.sAddAllImagesInfo
        Me.biClear.Text = My.Resources.sDeleteAll
        Me.biClear.Tooltip = My.Resources.sDeleteAllInfo
        Me.biApply.Text = My.Resources.sApply
        Me.biApply.Tooltip = My.Resources.sApplyInfo
        Me.cbImage.Text = My.Resources.sImage
        Me.cbImage.Tooltip = My.Resources.sApplyImageInfo
        Me.cbImageSet.Text = My.Resources.sImageSet
        Me.cbImageSet.Tooltip = My.Resources.sApplyImageSetInfo
        Me.ciAuto.Text = My.Resources.sAuto
        ' These Tags are the dimension codes matched against m_iDimension in biApply_PopupOpen and
        ' sent in the Apply parameter; Auto is 0.
        Me.ciAuto.Tag = 0
        Me.ciTime.Text = My.Resources.sTime
        Me.ciTime.Tag = 1
        Me.ciScan.Text = My.Resources.sScan
        Me.ciScan.Tag = 2
        Me.ciSite.Text = My.Resources.sSite
        Me.ciSite.Tag = 3
        Me.ciZ.Text = My.Resources.sZ
        Me.ciZ.Tag = 4
        Me.gpOptions.Text = My.Resources.sOptions
        Me.ciNone.Text = My.Resources.sNone
        Me.lxBackground.Text = My.Resources.sBackground_
        Me.lxBlinkingRate.Text = My.Resources.sBlinkingRate_
        'Set drag drop property disabled
        Me.trImages.AllowDrop = False
        'Set background color of tree
        Me.trImages.BackColor = Me.panelEx.Style.BackColor1.Color
        ' The Tags on the two option panels record whether each one is currently shown, starting
        ' True. UpdateControlsVisible changes the gpOptions height only when one of these flags
        ' flips.
        Me.pxBackground.Tag = True
        Me.pxBlinkingRate.Tag = True
        'Set supertooltips
        Me.SetSuperToolTipToTree(Me.barEdit, "")
        Me.SetSuperToolTip(m_biDyes, My.Resources.sDyeList, Nothing, My.Resources.sDyeListInfo, "")
        Me.SetSuperToolTip(Me.cbDimension, My.Resources.sDimension, Nothing, My.Resources.sDimensionInfoCC, "")
        Me.SetSuperToolTip(Me.cbBackground, My.Resources.sBackground, Nothing, My.Resources.sBackgroundInfoCC, "")
        Me.SetSuperToolTip(Me.udBlinkingRate, My.Resources.sBlinkingRate, Nothing, My.Resources.sBlinkingRateInfo, "")
        m_SuperTooltipContainerNode = New SuperTooltipContainer
        m_SuperTooltipContainerNode.SuperTooltip.PositionBelowControl = False
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Setting the same instance does nothing. Otherwise the old document's expanded nodes are
    ''' saved before its nodes are removed, because SaveExpanded reads the live tree. The new
    ''' document's expanded state is restored only after its nodes exist.
    ''' </summary>
    Property Document() As McColorCompositeDocument
        Get
            Return m_mcDocument
        End Get
        Set(ByVal value As McColorCompositeDocument)
            ' m_mcDocument is assigned before the new nodes are built, because AddTreeItem reads
            ' colors, displays, offsets and binnings from m_mcDocument rather than from its
            ' argument.
            If m_mcDocument IsNot value Then
                'Delete existing items
                If m_mcDocument IsNot Nothing Then
                    'Save already displayed nodes
                    SaveExpanded(m_mcDocument)
                    'Remove current tree items
                    RemoveTreeItem(m_mcDocument)
                    'Remove current back items
                    RemoveBackItem(m_mcDocument)
                End If

                'Assign value
                m_mcDocument = value

                'Add new items
                If m_mcDocument IsNot Nothing Then
                    'Add new tree items
                    AddTreeItems(m_mcDocument)
                    'Load already displayed nodes
                    LoadExpanded(m_mcDocument)
                    'Add new back items
                    AddBackItems(m_mcDocument)
                End If

                'Update controls
                UpdateControls()
                ' Runs after UpdateControls to redo the visibility tooltips and the options group
                ' for the new document's blinking and background support.
                UpdateControlsVisible()
            End If
        End Set
    End Property
#End Region

#Region " Override "
    ''' <summary>
    ''' Reads the two Apply choices and the image-set toolbar flag from the
    ''' Application/McColorCompositeView section, then lets the base class load its own settings.
    ''' The values are used the next time UpdateControls or the Apply popup runs.
    ''' </summary>
    Public Overrides Sub LoadSettings(ByVal mcApplication As QuavoFen.IQL.Application.McApplication)
        'Retrieve settings
        With mcApplication.Settings("Application", "McColorCompositeView")
            m_iResult = .Get("Result", m_iResult)
            m_iDimension = .Get("Dimension", m_iDimension)
            m_bImageSetBarVisible = .Get("ImageSetBarVisible", m_bImageSetBarVisible)
        End With

        MyBase.LoadSettings(mcApplication)
    End Sub

    ''' <summary>
    ''' Writes Result and Dimension to the section that LoadSettings reads. ImageSetBarVisible is
    ''' only read in LoadSettings, so this method leaves its stored value as it is.
    ''' </summary>
    Public Overrides Sub SaveSettings(ByVal mcApplication As McApplication)
        'Save settings
        With mcApplication.Settings("Application", "McColorCompositeView")
            .Set("Result", m_iResult)
            .Set("Dimension", m_iDimension)
        End With

        MyBase.SaveSettings(mcApplication)
    End Sub
#End Region


    ''' <summary>
    ''' Rebuilds the Add drop-down each time it opens, so it lists the open image documents that the
    ''' composite can accept. It reads m_mcDocument without testing for Nothing, so it relies on a
    ''' document being assigned.
    ''' </summary>
    Private Sub biAdd_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biAdd.PopupOpen
        Dim mcImage As McImage
        Dim bi As DevComponents.DotNetBar.ButtonItem

        'Remove all subitems (exclude addall/done)
        For Each bi In New ArrayList(Me.biAdd.SubItems)
            ' The loop walks a copy because items are removed from SubItems inside it. Clearing
            ' Command detaches each dropped item from the Add command.
            If bi IsNot Me.biAddAll Then
                Me.biAdd.SubItems.Remove(bi)
                bi.Command = Nothing
            End If
        Next

        Dim mcDocument As IMcDocument

        ' Only documents whose DataType is Image are offered, and CanAdd decides which of those
        ' the composite accepts.
        For Each mcDocument In m_mcApplication.Documents.Values
            If mcDocument.DataType = mcDocumentType.Image Then
                mcImage = mcDocument.Data
                If m_mcDocument.CanAdd(mcImage) Then
                    bi = New DevComponents.DotNetBar.ButtonItem
                    bi.CanCustomize = False
                    ' The Add parameter pairs the composite with the image's Name, not with the
                    ' image object.
                    bi.CommandParameter = New Object() {m_mcDocument, mcImage.Name}
                    bi.Command = DirectCast(m_mcApplication.Commands("Adjust.ColorComposite.Add").Command, DevComponents.DotNetBar.Command)
                    bi.Text = mcImage.DisplayName
                    bi.Image = GetImageThumbnail(mcImage, -1L, True)
                    ' The suffix is the item count before this add, padded to two digits. With
                    ' biAddAll as the only item left, the first image becomes biAddImage01 and the
                    ' next biAddImage02.
                    bi.Name = "biAddImage" & Format(Me.biAdd.SubItems.Count, "00")
                    Me.biAdd.SubItems.Add(bi)
                End If
            End If
        Next

        ' A count above 1 means at least one image item was added besides biAddAll. In that case
        ' biAddAll is removed and added again so that it stays last.
        Me.biAddAll.Enabled = Me.biAdd.SubItems.Count > 1

        If Me.biAddAll.Enabled Then
            Me.biAdd.SubItems.Remove(Me.biAddAll)
            Me.biAdd.SubItems.Add(Me.biAddAll)
        End If
    End Sub

    ''' <summary>
    ''' Prepares the Apply drop-down from the saved choices each time it opens. When the document is
    ''' bound to an image set, the result is shown as Image and the Image Set and dimension choices
    ''' are disabled.
    ''' </summary>
    Private Sub biApply_PopupOpen(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PopupOpenEventArgs) Handles biApply.PopupOpen
        Dim binding As Boolean
        Dim result As Integer
        Dim ci As ComboItem

        'Check whether a BindingBar is active or not
        binding = Not m_mcDocument Is Nothing AndAlso Not m_mcDocument.ImageSet Is Nothing
        ' For example, a bound document with m_iResult 1 gives result 0, so cbImage is checked. An
        ' unbound document keeps 1, so cbImageSet is checked.
        result = IIf(binding, 0, m_iResult)

        ' Setting the boxes inside BeginInit/EndInit keeps their handlers from writing m_iResult.
        ' Without it, showing a bound document would overwrite a saved Image Set choice with
        ' Image.
        BeginInit()

        'Set result type (0 = Image, 1 = Image Set)
        Me.cbImage.Checked = result = 0
        Me.cbImageSet.Checked = result = 1

        'Set dimension
        For Each ci In Me.cbDimension.Items
            ' The Tag is compared with the Integer at run time. If no item matches, the previous
            ' selection stays.
            If ci.Tag = m_iDimension Then
                Me.cbDimension.SelectedItem = ci
                Exit For
            End If
        Next

        EndInit()

        'Enable/Disable result buttons
        Me.cbImageSet.Enabled = Not binding
        ' The dimension can be chosen only for an unbound Image Set result over more than one
        ' frame. With GetFramesCount 5 it is enabled; with 1 it is not.
        Me.cbDimension.Enabled = Not binding AndAlso result = 1 AndAlso Not m_mcDocument Is Nothing AndAlso m_mcDocument.GetFramesCount > 1
    End Sub

    ''' <summary>
    ''' An uncheck is ignored; only the box that becomes checked sets m_iResult. UpdateControls then
    ''' rebuilds the Apply parameter with the new result.
    ''' </summary>
    Private Sub cbImage_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbImage.CheckedChanged
        If Not m_bInit AndAlso Me.cbImage.Checked Then
            m_iResult = 0
            UpdateControls()
        End If
    End Sub

    Private Sub cbImageSet_CheckedChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CheckBoxChangeEventArgs) Handles cbImageSet.CheckedChanged
        If Not m_bInit AndAlso Me.cbImageSet.Checked Then
            m_iResult = 1
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen item's Tag code (0 to 4 from InitControls) and refreshes the Apply
    ''' parameter through UpdateControls.
    ''' </summary>
    Private Sub cbDimension_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDimension.SelectedIndexChanged
        If Not m_bInit AndAlso Not Me.cbDimension.SelectedItem Is Nothing Then
            m_iDimension = Me.cbDimension.SelectedItem.Tag
            UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' AddTreeItem attaches this handler to each image's PictureBox, whose Tag is the image. With
    ''' blinking supported, the state cycles Checked, Indeterminate, Unchecked and back to Checked.
    ''' Otherwise it toggles between Checked and Unchecked, and an Indeterminate state goes to
    ''' Checked.
    ''' </summary>
    Private Sub pbVisible_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mcImage As McImage
        Dim display As McDisplayInfo

        mcImage = sender.Tag
        display = m_mcDocument.ImageDisplay(mcImage)

        If m_mcDocument.BlinkingSupported Then
            If display.State = CheckState.Checked Then
                display.State = CheckState.Indeterminate
            ElseIf display.State = CheckState.Indeterminate Then
                display.State = CheckState.Unchecked
            Else
                display.State = CheckState.Checked
            End If
        Else
            If display.State = CheckState.Checked Then
                display.State = CheckState.Unchecked
            Else
                display.State = CheckState.Checked
            End If
        End If

        ' Only the document is updated here. The eye icon is changed in
        ' m_mcDocument_ImageDisplayChanged, not by this click handler.
        m_mcDocument.ImageDisplay(mcImage) = display
    End Sub

    ''' <summary>
    ''' The sender is late bound. The Tag of its container control is copied onto m_biDyes, and
    ''' m_biDyes_Click later passes that Tag to GetNode as the image whose node should be opened.
    ''' </summary>
    Private Sub cpbColor_PopupOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        'Retrieve ButtonItem from ColorPickerButton
        m_biDyes.Tag = sender.containercontrol.tag
        sender.subitems.add(m_biDyes)
    End Sub
    Private Sub cpbColor_PopupClose(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Taking m_biDyes out on close lets the next picker that opens add the same button to its
        ' own popup.
        sender.subitems.remove(m_biDyes)
    End Sub
    ''' <summary>
    ''' Skipped during BeginInit/EndInit, so colors pushed in by m_mcDocument_ImageColorChanged are
    ''' not sent back. Otherwise, the document's McColor for the image is initialized from the
    ''' picked color. Its channel name, emission and color then go to the SetColor command, with the
    ''' composite as Input and the image as Input2.
    ''' </summary>
    Private Sub cpbColor_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not m_bInit Then
            Dim mcImage As McImage
            Dim mcColor As McColor
            Dim dic As Dictionary(Of String, Object)

            mcImage = sender.tag
            mcColor = m_mcDocument.Item(mcImage)
            dic = New Dictionary(Of String, Object)

            'Init color
            mcColor.Init(CType(sender.SelectedColor, Color))

            'Combine commands
            dic.Add("Input", m_mcDocument)
            dic.Add("Input2", mcImage)
            dic.Add("ChannelName", mcColor.ChannelName)
            dic.Add("Emission", mcColor.Emission)
            dic.Add("Color", mcColor.Color)
            m_mcApplication.Commands("Adjust.ColorComposite.SetColor").Execute(dic)
        End If
    End Sub
    ''' <summary>
    ''' Opens the image's node and then its color node, Nodes(0), which hosts the McColorTools
    ''' editor. Nothing happens if the Tag finds no node.
    ''' </summary>
    Private Sub m_biDyes_Click(sender As Object, e As System.EventArgs) Handles m_biDyes.Click
        Dim nodeParent As Node = GetNode(m_mcDocument, sender.tag)

        If nodeParent IsNot Nothing Then
            nodeParent.Expand()
            nodeParent.Nodes(0).Expand()
        End If
    End Sub
    ''' <summary>
    ''' Sends the Tag of the chosen background item to SetBackground; for items added by
    ''' AddBackItems, that Tag is the image. UpdateControls selects items inside BeginInit, so
    ''' syncing from the document does not run this command again.
    ''' </summary>
    Private Sub cbBackground_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBackground.SelectedIndexChanged
        If Not m_bInit And m_mcDocument IsNot Nothing Then
            Dim dic As Dictionary(Of String, Object)

            dic = New Dictionary(Of String, Object)
            dic.Add("Input", m_mcDocument)
            dic.Add("BGImage", Me.cbBackground.SelectedItem.tag)

            m_mcApplication.Commands("Adjust.ColorComposite.SetBackground").Execute(dic)
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other options, the rate is set on the document directly rather than through a
    ''' command.
    ''' </summary>
    Private Sub udBlinkingRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles udBlinkingRate.ValueChanged
        If Not m_bInit And m_mcDocument IsNot Nothing Then
            m_mcDocument.BlinkRate = Me.udBlinkingRate.Value
        End If
    End Sub

    ''' <summary>
    ''' A change in support affects only the tooltips and the options group, so
    ''' UpdateControlsVisible is enough here.
    ''' </summary>
    Private Sub m_mcDocument_BackgroundSupportedChanged(ByVal sender As Object, ByVal supported As Boolean) Handles m_mcDocument.BackgroundSupportedChanged
        UpdateControlsVisible()
    End Sub
    ''' <summary>
    ''' Background and blink rate changes re-run UpdateControls, which reselects the background item
    ''' and copies BlinkRate into udBlinkingRate.
    ''' </summary>
    Private Sub m_mcDocument_BackImageChanged(ByVal sender As Object, ByVal mcImage As McImage) Handles m_mcDocument.BackImageChanged
        UpdateControls()
    End Sub
    Private Sub m_mcDocument_BlinkingSupportedChanged(ByVal sender As Object, ByVal supported As Boolean) Handles m_mcDocument.BlinkingSupportedChanged
        UpdateControlsVisible()
    End Sub
    Private Sub m_mcDocument_BlinkRateChanged(ByVal sender As Object, ByVal dBlinkRate As Double) Handles m_mcDocument.BlinkRateChanged
        UpdateControls()
    End Sub
    ''' <summary>
    ''' Each per-image event updates one fixed child of the image node: Nodes(0) for color, Nodes(1)
    ''' for display, Nodes(2) for offset and Nodes(3) for binning, matching the add order in
    ''' AddTreeItem. The event is ignored if the image has no node.
    ''' </summary>
    Private Sub m_mcDocument_ImageBinningChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal binning As McBinning) Handles m_mcDocument.ImageBinningChanged
        Dim nodeParent As Node = GetNode(DirectCast(sender, McColorCompositeDocument), mcImage)

        If nodeParent Is Nothing Then Return

        BeginInit()

        nodeParent.Nodes(3).Text = binning.ToString()
        DirectCast(nodeParent.Nodes(3).Nodes(0).HostedControl, McBinningTools).Binning = binning

        EndInit()
    End Sub
    ''' <summary>
    ''' Besides the color node's text and its McColorTools, this updates the picker hosted in
    ''' Cells(3). Doing it inside BeginInit keeps cpbColor_SelectedColorChanged from sending
    ''' SetColor again.
    ''' </summary>
    Private Sub m_mcDocument_ImageColorChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal color As McColor) Handles m_mcDocument.ImageColorChanged
        Dim nodeParent As Node = GetNode(DirectCast(sender, McColorCompositeDocument), mcImage)

        If nodeParent Is Nothing Then Return

        BeginInit()

        nodeParent.Nodes(0).Text = color.ToString
        DirectCast(nodeParent.Cells(3).HostedControl, DevComponents.DotNetBar.ColorPickerButton).SelectedColor = color.Color
        DirectCast(nodeParent.Nodes(0).Nodes(0).HostedControl, McColorTools).Color = color

        EndInit()
    End Sub
    ''' <summary>
    ''' A Nothing image means the document-wide display, shown in Nodes(0) of the document node.
    ''' Otherwise the image node's Nodes(1) text, its McDisplayTools and its eye icon from
    ''' GetStateImage are refreshed.
    ''' </summary>
    Private Sub m_mcDocument_ImageDisplayChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal display As McDisplayInfo) Handles m_mcDocument.ImageDisplayChanged
        Dim nodeParent As Node = GetNode(DirectCast(sender, McColorCompositeDocument))

        If nodeParent Is Nothing Then Return

        BeginInit()

        If mcImage Is Nothing Then
            nodeParent.Nodes(0).Text = display.ToStringBCG
            DirectCast(nodeParent.Nodes(0).Nodes(0).HostedControl, McDisplayTools).Display = display
        Else
            nodeParent = GetNode(nodeParent, mcImage)
            If nodeParent IsNot Nothing Then
                nodeParent.Nodes(1).Text = display.ToStringBCGBW
                DirectCast(nodeParent.Nodes(1).Nodes(0).HostedControl, McDisplayTools).Display = display
                DirectCast(nodeParent.HostedControl, PictureBox).Image = GetStateImage(display.State)
            End If
        End If

        EndInit()
    End Sub
    Private Sub m_mcDocument_ImageOffsetChanged(ByVal sender As Object, ByVal mcImage As McImage, ByVal offset As McOffset) Handles m_mcDocument.ImageOffsetChanged
        Dim nodeParent As Node = GetNode(DirectCast(sender, McColorCompositeDocument), mcImage)

        If nodeParent Is Nothing Then Return

        BeginInit()

        nodeParent.Nodes(2).Text = offset.ToString
        DirectCast(nodeParent.Nodes(2).Nodes(0).HostedControl, McOffsetTools).Offset = offset

        EndInit()
    End Sub
    ''' <summary>
    ''' The removed, added and cleared events keep the tree and the background combo in step with
    ''' the images. UpdateControls then reselects the background and refreshes the command
    ''' parameters.
    ''' </summary>
    Private Sub m_mcDocument_ImageRemoved(ByVal sender As Object, ByVal mcImage As McImage) Handles m_mcDocument.ImageRemoved
        RemoveTreeItem(DirectCast(sender, McColorCompositeDocument), mcImage)
        RemoveBackItem(mcImage)
        UpdateControls()
    End Sub
    Private Sub m_mcDocument_ImagesAdded(ByVal sender As Object, ByVal alImages As System.Collections.ArrayList) Handles m_mcDocument.ImagesAdded
        AddTreeItems(DirectCast(sender, McColorCompositeDocument), alImages)
        AddBackItems(alImages)
        UpdateControls()
    End Sub
    ''' <summary>
    ''' Clearing removes only image nodes and McImage-tagged combo items. The document node, its
    ''' display node and any other combo items remain.
    ''' </summary>
    Private Sub m_mcDocument_ImagesCleared(ByVal sender As Object) Handles m_mcDocument.ImagesCleared
        ClearTreeItems(DirectCast(sender, McColorCompositeDocument))
        ClearBackItems()
        UpdateControls()
    End Sub
    ''' <summary>
    ''' With an application, binds Add All, Apply and Delete All to its commands and reads the Dyes
    ''' list late bound through CObj. Without one, everything tied to the old application is
    ''' released.
    ''' </summary>
    Private Sub McColorCompositePanel_ApplicationChanged(ByVal mcApplication As McApplication) Handles MyBase.ApplicationChanged
        If mcApplication IsNot Nothing Then
            m_mcDyes = CObj(mcApplication).Dyes
            Me.biAddAll.Command = DirectCast(mcApplication.Commands("Adjust.ColorComposite.AddAll").Command, DevComponents.DotNetBar.Command)
            Me.biApply.Command = DirectCast(mcApplication.Commands("Adjust.ColorComposite.Apply").Command, DevComponents.DotNetBar.Command)
            Me.biClear.Command = DirectCast(mcApplication.Commands("Adjust.ColorComposite.DeleteAll").Command, DevComponents.DotNetBar.Command)

            'Remove Apply for Light tier
            If Not mcApplication.Info.ProductTier.HasFlag(McApplication.McInformation.ProductTiers.Professional) Then
                ' Without the Professional flag, the Apply drop-down loses all of its sub-items.
                Me.biApply.SubItems.Clear()
            End If
        Else
            m_mcDyes = Nothing

            If m_mcDocument IsNot Nothing Then
                'Remove previously added items
                RemoveTreeItem(m_mcDocument)
                RemoveBackItem(m_mcDocument)

                ' The field is cleared directly rather than through Document, so no expanded state
                ' is saved; m_dcExpanded is emptied just after anyway.
                m_mcDocument = Nothing
            End If

            m_dcExpanded.Clear()

            Dim bi As DevComponents.DotNetBar.ButtonItem

            ' Only Command and CommandParameter are cleared. The image items stay in biAdd until
            ' the next PopupOpen rebuilds the list.
            For Each bi In Me.biAdd.SubItems
                bi.Command = Nothing
                bi.CommandParameter = Nothing
            Next

            Me.biAddAll.Command = Nothing
            Me.biAddAll.CommandParameter = Nothing
            Me.biApply.Command = Nothing
            Me.biApply.CommandParameter = Nothing
            Me.biClear.Command = Nothing
            Me.biClear.CommandParameter = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only an unbound composite accepts drops. The CommaSeparatedValue data is split into window
    ''' ids, and each id is looked up with m_mcApplication.Windows(id, -1). Every image the
    ''' composite can add goes to the Add command, here with the image object itself as the
    ''' parameter.
    ''' </summary>
    Private Sub McColorCompositePanel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If m_mcDocument IsNot Nothing AndAlso m_mcDocument.ImageSet Is Nothing AndAlso e.Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then
            Dim html As String = e.Data.GetData(DataFormats.CommaSeparatedValue).ToString

            Dim ids As String() = html.Split(",")
            Dim mcImage As McImage
            For Each id In ids
                mcImage = GetImageFromWindow(m_mcApplication.Windows(id, -1))
                If m_mcDocument.CanAdd(mcImage) Then
                    m_mcApplication.Commands("Adjust.ColorComposite.Add").Execute(New Object() {m_mcDocument, mcImage})
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Uses the same tests as DragDrop but stops at the first addable image. For example, with ids
    ''' "3,7" where only window 7 holds an addable image, the result is still Copy. Every other case
    ''' ends with None.
    ''' </summary>
    Private Sub McColorCompositePanel_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If m_mcDocument IsNot Nothing AndAlso m_mcDocument.ImageSet Is Nothing AndAlso e.Data.GetDataPresent(DataFormats.CommaSeparatedValue) Then
            Dim html As String = e.Data.GetData(DataFormats.CommaSeparatedValue).ToString

            Dim ids As String() = html.Split(",")
            Dim mcImage As McImage
            For Each id In ids
                mcImage = GetImageFromWindow(m_mcApplication.Windows(id, -1))
                If m_mcDocument.CanAdd(mcImage) Then
                    e.Effect = DragDropEffects.Copy
                    Exit Sub
                End If
            Next
        End If
        e.Effect = DragDropEffects.None
    End Sub

#Region " Helper Methods "

    ''' <summary>
    ''' Brings the toolbar, background combo, blink rate and enabled state in line with
    ''' m_mcDocument, then rebuilds the command parameters for Add All, Apply and Delete All.
    ''' </summary>
    Private Sub UpdateControls()
        Dim ht As New Dictionary(Of String, Object)
        Dim result As Integer = m_iResult

        BeginInit()

        ' Without a document, the Else branch selects the combo's first item, which needs
        ' cbBackground to hold at least one item, and disables the panel.
        If Not m_mcDocument Is Nothing Then
            'Show or hide image set edit toolbar
            If Not m_mcDocument.ImageSet Is Nothing Then
                ' A document bound to an image set hides Add and Clear, and barEdit follows the
                ' saved flag; biApply keeps its last visibility. Only the local result is forced
                ' to Image, so m_iResult keeps the user's choice for when an unbound document is
                ' shown again.
                Me.biAdd.Visible = False
                Me.biClear.Visible = False
                Me.barEdit.Visible = m_bImageSetBarVisible

                'Change binding result to Image
                result = 0
            Else
                Me.biAdd.Visible = True
                Me.biApply.Visible = True
                Me.biClear.Visible = True
                Me.barEdit.Visible = True
            End If

            'Update background
            Dim ci As ComboItem

            ' Matches by reference against BackImage. If no item matches, the previous selection
            ' stays.
            For Each ci In Me.cbBackground.Items
                If ci.Tag Is m_mcDocument.BackImage Then
                    Me.cbBackground.SelectedItem = ci
                    Exit For
                End If
            Next

            'Update blink rate
            Me.udBlinkingRate.Value = m_mcDocument.BlinkRate

            'Enable
            Me.Enabled = True
        Else
            'Update background
            Me.cbBackground.SelectedIndex = 0

            'Disable
            Me.Enabled = False
        End If

        EndInit()

        ' The Apply parameter is a new dictionary on each call, holding Input, Dimension and the
        ' possibly forced Result. With no document, Input is Nothing.
        ht.Add("Input", m_mcDocument)
        ht.Add("Dimension", m_iDimension)
        ht.Add("Result", result)
        Me.biAddAll.CommandParameter = m_mcDocument
        Me.biApply.CommandParameter = ht
        Me.biClear.CommandParameter = m_mcDocument

    End Sub

    ''' <summary>
    ''' Refreshes what depends on BlinkingSupported and BackgroundSupported: each image's eye
    ''' tooltip and the layout of the options group. Does nothing when there is no document.
    ''' </summary>
    Private Sub UpdateControlsVisible()
        Dim mcNode As Node
        Dim picture As PictureBox
        Dim mcImage As McImage

        'Update individual images
        If m_mcDocument IsNot Nothing Then
            For Each mcImage In m_mcDocument.Images.Keys
                'Get ParentNode
                mcNode = GetNode(m_mcDocument, mcImage)

                'Update current state Visible
                picture = DirectCast(mcNode.HostedControl, PictureBox)
                ' Each image in Images.Keys is expected to have a node with a hosted PictureBox,
                ' as AddTreeItem builds it. The tooltip describes the three-state blink cycle or
                ' the two-state show/hide, matching pbVisible_Click.
                If m_mcDocument.BlinkingSupported Then
                    SetSuperToolTip(picture, My.Resources.sShowBlinkHide, My.Resources.eye_on_blinker_off_16, My.Resources.sShowBlinkHideInfo, "")
                Else
                    SetSuperToolTip(picture, My.Resources.sShowHide, My.Resources.eye_on_off_32, My.Resources.sShowHideInfo, "")
                End If
            Next

            ' The options group shows if either option is supported. Its height changes only when
            ' a panel's Tag flag flips. For example, at height H with both panels shown, losing
            ' background support gives H minus pxBackground.Height and sets the Tag to False; a
            ' second call with the same support changes nothing.
            If m_mcDocument.BackgroundSupported Or m_mcDocument.BlinkingSupported Then
                Dim height As Integer

                Me.gpOptions.Visible = True
                height = Me.gpOptions.Height

                If Me.pxBackground.Tag And Not m_mcDocument.BackgroundSupported Then
                    height -= Me.pxBackground.Height
                    Me.pxBackground.Visible = False
                    Me.pxBackground.Tag = False
                ElseIf Not Me.pxBackground.Tag And m_mcDocument.BackgroundSupported Then
                    Me.pxBackground.Visible = True
                    Me.pxBackground.Tag = True

                    'Add Height
                    height += Me.pxBackground.Height
                End If

                If Me.pxBlinkingRate.Tag And Not m_mcDocument.BlinkingSupported Then
                    height -= Me.pxBlinkingRate.Height
                    Me.pxBlinkingRate.Visible = False
                    Me.pxBlinkingRate.Tag = False
                ElseIf Not Me.pxBlinkingRate.Tag And m_mcDocument.BlinkingSupported Then
                    Me.pxBlinkingRate.Visible = True

                    'Add Height
                    Me.pxBlinkingRate.Tag = True
                    height += Me.pxBlinkingRate.Height
                End If

                Me.gpOptions.Height = height
            Else
                Me.gpOptions.Visible = False
            End If
        End If
    End Sub

#Region " Node Management "

    ''' <summary>
    ''' Reuses the document's node if it exists, otherwise creates it, then adds a node for each
    ''' image currently in the document.
    ''' </summary>
    Private Sub AddTreeItems(ByVal mcDocument As McColorCompositeDocument)
        Dim node As Node

        'Check if document is already added
        node = GetNode(mcDocument)

        'Add document node
        If node Is Nothing Then node = AddTreeItem(mcDocument)

        'Add images
        AddTreeItems(node, New System.Collections.ArrayList(mcDocument.Images.Keys.ToArray))
    End Sub

    ''' <summary>
    ''' The document's node must already exist. This overload is used for images added later through
    ''' ImagesAdded.
    ''' </summary>
    Private Sub AddTreeItems(ByVal mcDocument As McColorCompositeDocument, ByVal alImages As ArrayList)
        'Add tree items
        AddTreeItems(GetNode(mcDocument), alImages)
    End Sub

    Private Sub AddTreeItems(ByVal viewNode As Node, ByVal alImages As System.Collections.ArrayList)
        Dim mcImage As McImage

        'Add tree items
        For Each mcImage In alImages
            'Add tree item
            AddTreeItem(viewNode, mcImage)
        Next
    End Sub

    ''' <summary>
    ''' Builds the top-level node tagged with the document, plus its single display child hosting
    ''' McDisplayTools. Display values come from m_mcDocument, which must already be this document.
    ''' With only the display child, Count is 1, so the node starts hidden until an image is added.
    ''' </summary>
    Private Function AddTreeItem(ByVal mcDocument As McColorCompositeDocument) As Node
        Dim nodeDocument, nodeDisplay, nodeDisplayTools As Node
        Dim mcDisplayTools As McDisplayTools

        'Create node items
        nodeDocument = New Node
        nodeDisplay = New Node
        nodeDisplayTools = New Node
        mcDisplayTools = New McDisplayTools

        'Begin Initialization
        BeginInit()
        trImages.BeginUpdate()

        'Config front tree item
        nodeDocument.Tag = mcDocument
        nodeDocument.Expanded = True

        'Set properties
        nodeDocument.Name = "node" & mcDocument.DisplayName
        nodeDocument.Text = My.Resources.sColorCompositeView

        'Add subnodes
        nodeDocument.Nodes.Add(nodeDisplay)

        'Config back tree item
        nodeDisplay.Name = "nodeDisplay" & mcDocument.DisplayName
        nodeDisplay.Text = m_mcDocument.ImageDisplay(Nothing).ToStringBCG

        'Add subnodes
        nodeDisplay.Nodes.Add(nodeDisplayTools)

        'Set properties
        nodeDisplayTools.Name = "nodeDisplayTools" & mcDocument.DisplayName()
        nodeDisplayTools.HostedControl = mcDisplayTools
        ' The Tag pair names the target document and image. Nothing as the image matches
        ' ImageDisplay(Nothing), the document-wide display.
        mcDisplayTools.Tag = New Object() {mcDocument, Nothing}
        ' Sized so the control ends 3 pixels below its udGamma control.
        mcDisplayTools.Height = mcDisplayTools.udGamma.Bottom + 3
        mcDisplayTools.Name = "mcDisplayTools" & mcDocument.DisplayName()
        mcDisplayTools.Display = m_mcDocument.ImageDisplay(Nothing)

        'Set node visible
        SetVisible(nodeDocument, nodeDocument.Nodes.Count > 1)

        'Show
        Me.trImages.Nodes.Add(nodeDocument)

        'End Initialization
        trImages.EndUpdate()
        EndInit()

        'Return
        Return nodeDocument
    End Function

    ''' <summary>
    ''' Builds one image node: a hosted eye PictureBox, three cells, and four children in a fixed
    ''' order (color, display, offset, binning), each hosting its editor. Other methods read all of
    ''' these by index, so the add order must be kept. Values come from m_mcDocument.
    ''' </summary>
    Private Function AddTreeItem(ByVal viewNode As Node, ByVal mcImage As McImage) As Object
        Dim nodeImage, nodeColor, nodeColorTools As Node
        Dim cellImage, cellRemove, cellColor As Cell
        Dim mcColorTools As McColorTools
        Dim nodeDisplay, nodeDisplayTools As Node
        Dim bxRemove As DevComponents.DotNetBar.ButtonX
        Dim cpbColor As DevComponents.DotNetBar.ColorPickerButton
        Dim mcDisplayTools As McDisplayTools
        Dim mcOffsetTools As McOffsetTools
        Dim nodeOffset As Node
        Dim nodeOffsetTools As Node
        Dim mcBinningTools As McBinningTools
        Dim nodeBinning As Node
        Dim nodeBinningTools As Node
        Dim pbVisible As System.Windows.Forms.PictureBox

        'Create node items
        nodeImage = New Node
        pbVisible = New PictureBox
        cellImage = New Cell
        cellRemove = New Cell
        bxRemove = New DevComponents.DotNetBar.ButtonX
        cellColor = New Cell
        cpbColor = New DevComponents.DotNetBar.ColorPickerButton
        nodeColor = New Node
        nodeColorTools = New Node
        mcColorTools = New McColorTools(m_mcDyes)
        nodeDisplay = New Node
        nodeDisplayTools = New Node
        mcDisplayTools = New McDisplayTools
        nodeOffset = New Node
        nodeOffsetTools = New Node
        mcOffsetTools = New McOffsetTools
        nodeBinning = New Node
        nodeBinningTools = New Node
        mcBinningTools = New McBinningTools

        'Begin Initialization
        BeginInit()
        trImages.BeginUpdate()

        'Config front node item
        nodeImage.Tag = mcImage
        nodeImage.Name = "node" & mcImage.Name
        nodeImage.HostedControl = pbVisible
        nodeImage.NodesIndent = 6
        ' RemoveTreeItem and the color event handler read these cells back as Cells(1), Cells(2)
        ' and Cells(3), so the order here fixes those indices.
        nodeImage.Cells.Add(cellImage)
        nodeImage.Cells.Add(cellRemove)
        nodeImage.Cells.Add(cellColor)

        'Add subnodes
        nodeImage.Nodes.Add(nodeColor)
        nodeImage.Nodes.Add(nodeDisplay)
        nodeImage.Nodes.Add(nodeOffset)
        nodeImage.Nodes.Add(nodeBinning)

        'Setup info
        m_SuperTooltipContainerNode.AddSuperTooltip(nodeImage, mcImage.DisplayName, GetImageThumbnail(mcImage, -1L, True), My.Resources.sNodeOptions, "")

        'Config pbVisible
        pbVisible.Tag = mcImage
        pbVisible.Size = New Size(26, 26)
        pbVisible.BackColor = Color.Transparent
        pbVisible.Name = "pbVisible" & mcImage.Name
        pbVisible.SizeMode = PictureBoxSizeMode.CenterImage
        pbVisible.Image = GetStateImage(m_mcDocument.ImageDisplay(mcImage).State)
        ' RemoveTreeItem removes this handler again before the PictureBox is disposed.
        AddHandler pbVisible.Click, AddressOf pbVisible_Click
        If m_mcDocument.BlinkingSupported Then
            SetSuperToolTip(pbVisible, My.Resources.sShowBlinkHide, My.Resources.eye_on_blinker_off_16, My.Resources.sShowBlinkHideInfo, "")
        Else
            SetSuperToolTip(pbVisible, My.Resources.sShowHide, My.Resources.eye_on_off_32, My.Resources.sShowHideInfo, "")
        End If

        'Config cellImage
        cellImage.Text = mcImage.DisplayName
        cellImage.Name = "cellImage" & mcImage.Name
        cellImage.Images.Image = GetImageThumbnail(mcImage, -1L, True)

        'Config cellRemove
        cellRemove.Name = "cellRemove" & mcImage.Name

        'Add remove delete button only in case when McColorCompositeDocument image doesn't belong to a BindigBar (i.e, when ImageSet is Nothing).
        If DirectCast(viewNode.Tag, McColorCompositeDocument).ImageSet Is Nothing Then
            ' A bound composite gets no remove button, so cellRemove hosts nothing and
            ' RemoveTreeItem finds Nothing there.
            cellRemove.HostedControl = bxRemove

            'Config bxRemove
            bxRemove.Tag = mcImage
            bxRemove.Name = "bxRemove" & mcImage.Name
            bxRemove.Tooltip = My.Resources.sDeleteImageInfo
            bxRemove.Image = My.Resources.close_a_32
            bxRemove.ImageFixedSize = New Size(16, 16)
            bxRemove.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
            bxRemove.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
            ' As in the Add menu, the parameter pairs the composite with the image's Name. The
            ' command object comes from Instantiate, not from the entry's Command property used
            ' elsewhere.
            bxRemove.CommandParameter = New Object() {m_mcDocument, mcImage.Name}
            bxRemove.Command = DirectCast(m_mcApplication.Commands("Adjust.ColorComposite.Delete").Instantiate, McCommand).Command
            bxRemove.Text = Nothing
            SetSuperToolTip(bxRemove, My.Resources.sDelete, Nothing, "DefTooltip", "")
        End If

        'Config cellColor
        cellColor.Name = "cellColor" & mcImage.Name
        cellColor.HostedControl = cpbColor

        'Config cpbColor
        cpbColor.Tag = mcImage
        cpbColor.AutoExpandOnClick = True
        cpbColor.Name = "cpbColor" & mcImage.Name
        cpbColor.Tooltip = My.Resources.sColorInfo
        cpbColor.Image = My.Resources.ColorPickerRect_16
        cpbColor.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        cpbColor.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        cpbColor.SelectedColorImageRectangle = New Rectangle(1, 1, 14, 14)
        ' The initial color is set before the handlers are attached, so it does not reach
        ' SetColor.
        cpbColor.SelectedColor = m_mcDocument.Item(mcImage).Color
        AddHandler cpbColor.PopupOpen, AddressOf cpbColor_PopupOpen
        AddHandler cpbColor.PopupClose, AddressOf cpbColor_PopupClose
        AddHandler cpbColor.SelectedColorChanged, AddressOf cpbColor_SelectedColorChanged
        SetSuperToolTip(cpbColor, My.Resources.sColor, My.Resources.palette_32, "DefTooltip", "")

        'Config nodeColor
        nodeColor.Name = "nodeColor" & mcImage.Name
        nodeColor.Text = m_mcDocument.Item(mcImage).ToString

        'Add subnodes
        nodeColor.Nodes.Add(nodeColorTools)

        'Config nodeColorTools
        nodeColorTools.Name = "nodeColorTools" & mcImage.Name
        nodeColorTools.HostedControl = mcColorTools
        ' Each editor's Tag pairs the document, taken from the parent node's Tag, with this image.
        mcColorTools.Tag = New Object() {viewNode.Tag, mcImage}
        mcColorTools.Name = "mcColorTools" & mcImage.Name
        mcColorTools.Color = m_mcDocument.Item(mcImage)

        'Config nodeDisplay
        nodeDisplay.Name = "nodeDisplay" & mcImage.Name
        nodeDisplay.Text = m_mcDocument.ImageDisplay(mcImage).ToStringBCGBW

        'Add subnodes
        nodeDisplay.Nodes.Add(nodeDisplayTools)

        'Config nodeDisplayTools
        nodeDisplayTools.Name = "nodeDisplayTools" & mcImage.Name
        nodeDisplayTools.HostedControl = mcDisplayTools
        mcDisplayTools.Tag = New Object() {viewNode.Tag, mcImage}
        mcDisplayTools.Name = "mcDisplayTools" & mcImage.Name
        mcDisplayTools.Display = m_mcDocument.ImageDisplay(mcImage)

        'Config nodeOffset
        nodeOffset.Name = "nodeOffset" & mcImage.Name
        nodeOffset.Text = m_mcDocument.ImageOffset(mcImage).ToString

        'Add subnodes
        nodeOffset.Nodes.Add(nodeOffsetTools)

        'Config nodeOffsetTools
        nodeOffsetTools.Name = "nodeOffsetTools" & mcImage.Name
        nodeOffsetTools.HostedControl = mcOffsetTools
        mcOffsetTools.Tag = New Object() {viewNode.Tag, mcImage}
        mcOffsetTools.Name = "mcOffsetTools" & mcImage.Name
        mcOffsetTools.Offset = m_mcDocument.ImageOffset(mcImage)

        'Config nodeBinning
        nodeBinning.Name = "nodeBinning" & mcImage.Name
        nodeBinning.Text = m_mcDocument.ImageBinning(mcImage).ToString

        'Add subnodes
        nodeBinning.Nodes.Add(nodeBinningTools)

        'Config nodeBinningTools
        nodeBinningTools.Name = "nodeBinningTools" & mcImage.Name
        nodeBinningTools.HostedControl = mcBinningTools
        mcBinningTools.Tag = New Object() {viewNode.Tag, mcImage}
        mcBinningTools.Name = "mcBinningTools" & mcImage.Name
        mcBinningTools.Binning = m_mcDocument.ImageBinning(mcImage)

        'Add Node to the front TreeView
        viewNode.Nodes.Add(nodeImage)

        'Set node visible
        SetVisible(viewNode, viewNode.Nodes.Count > 1)

        'End Initialization
        trImages.EndUpdate()
        ' SetVisible above shows the document node once it holds the display child plus at least
        ' one image, which is Count 2 after the first image.
        EndInit()

        'Return
        Return nodeImage
    End Function

    ''' <summary>
    ''' Appends one background item per current image. Together with RemoveBackItem, this keeps the
    ''' McImage-tagged items in cbBackground in step with the document's images.
    ''' </summary>
    Private Sub AddBackItems(ByVal mcDocument As McColorCompositeDocument)
        Me.AddBackItems(New System.Collections.ArrayList(mcDocument.Images.Keys.ToArray))
    End Sub

    Private Sub AddBackItems(ByVal alImages As System.Collections.ArrayList)
        Dim ci As ComboItem
        Dim mcImage As McImage
        For Each mcImage In alImages
            ci = New ComboItem
            ci.Tag = mcImage
            ci.Text = mcImage.DisplayName
            Me.cbBackground.Items.Add(ci)
        Next
    End Sub

    ''' <summary>
    ''' Tears down a document's whole subtree: first the image nodes through ClearTreeItems, then
    ''' the top node and its display child. Expects the node to exist, with the display node at
    ''' Nodes(0).
    ''' </summary>
    Private Sub RemoveTreeItem(ByVal mcDocument As McColorCompositeDocument)
        Dim nodeDocument, nodeDisplay, nodeDisplayTools As Node
        Dim mcDisplayTools As McDisplayTools

        nodeDocument = GetNode(mcDocument)
        nodeDisplay = nodeDocument.Nodes(0)
        nodeDisplayTools = nodeDisplay.Nodes(0)
        mcDisplayTools = nodeDisplayTools.HostedControl

        'Clear tree items
        ClearTreeItems(nodeDocument)

        'Begin Initialization
        trImages.BeginUpdate()
        ' The selection is cleared before the removal so that no removed node stays selected.
        trImages.SelectedNode = Nothing
        trImages.SelectedNodes.Clear()

        'Remove main TreeNode
        trImages.Nodes.Remove(nodeDocument)

        'End Initialization
        trImages.EndUpdate()

        'HostedControls
        nodeDisplayTools.HostedControl = Nothing
        ' Each hosted control is unhooked from its node before Cleanup and Dispose, the same order
        ' used for each editor in the image teardown.
        mcDisplayTools.Cleanup()
        mcDisplayTools.Dispose()

        'Remove subnodes
        nodeDisplay.Nodes.Remove(nodeDisplayTools)
        nodeDisplayTools.Dispose()
        nodeDocument.Nodes.Remove(nodeDisplay)
        nodeDisplay.Dispose()

        'Dispose main TreeNode
        nodeDocument.Tag = Nothing
        nodeDocument.Dispose()
    End Sub
    Private Sub RemoveTreeItem(ByVal mcDocument As McColorCompositeDocument, ByVal mcImage As McImage)
        RemoveTreeItem(GetNode(mcDocument), mcImage)
    End Sub
    Private Sub RemoveTreeItem(ByVal viewNode As Node, ByVal mcImage As McImage)
        RemoveTreeItem(viewNode, GetNode(viewNode, mcImage))
    End Sub
    ''' <summary>
    ''' Collects all references before the node leaves the tree. It then detaches handlers, tooltips
    ''' and hosted controls before disposing, so nothing disposed stays wired to pbVisible_Click or
    ''' the cpbColor handlers.
    ''' </summary>
    Private Sub RemoveTreeItem(ByVal viewNode As Node, ByVal node As Node)
        Dim mcColorTools As McColorTools
        Dim cellImage, cellRemove, cellColor As Cell
        Dim bxRemove As DevComponents.DotNetBar.ButtonX
        Dim cpbColor As DevComponents.DotNetBar.ColorPickerButton
        Dim mcDisplayTools As McDisplayTools
        Dim mcOffsetTools As McOffsetTools
        Dim nodeOffset As Node
        Dim nodeOffsetTools As Node
        Dim mcBinningTools As McBinningTools
        Dim nodeBinning As Node
        Dim nodeBinningTools As Node
        Dim pbVisible As System.Windows.Forms.PictureBox
        Dim nodeColor, nodeColorTools, nodeDisplay, nodeDisplayTools As Node

        'Get references to the items
        pbVisible = node.HostedControl

        ' These cell indices follow the add order in AddTreeItem.
        cellImage = node.Cells(1)
        cellRemove = node.Cells(2)
        ' For a bound composite no button was hosted, so bxRemove is Nothing and the cell is left
        ' in place.
        bxRemove = cellRemove.HostedControl
        cellColor = node.Cells(3)
        cpbColor = cellColor.HostedControl

        nodeColor = node.Nodes(0)
        nodeColorTools = nodeColor.Nodes(0)
        mcColorTools = nodeColorTools.HostedControl

        nodeDisplay = node.Nodes(1)
        nodeDisplayTools = nodeDisplay.Nodes(0)
        mcDisplayTools = nodeDisplayTools.HostedControl

        nodeOffset = node.Nodes(2)
        nodeOffsetTools = nodeOffset.Nodes(0)
        mcOffsetTools = nodeOffsetTools.HostedControl

        nodeBinning = node.Nodes(3)
        nodeBinningTools = nodeBinning.Nodes(0)
        mcBinningTools = nodeBinningTools.HostedControl

        'Begin Initialization
        trImages.BeginUpdate()
        trImages.SelectedNode = Nothing
        trImages.SelectedNodes.Clear()

        'Remove node
        viewNode.Nodes.Remove(node)

        'Set node visible
        SetVisible(viewNode, viewNode.Nodes.Count > 1)

        'End Initialization
        trImages.EndUpdate()

        'Delete items
        pbVisible.Tag = Nothing
        RemoveHandler pbVisible.Click, AddressOf pbVisible_Click
        RemoveSuperToolTip(pbVisible)
        ' The node is detached from pbVisible before the node is disposed; taken out of the tree, pbVisible goes.
        node.HostedControl = Nothing
        pbVisible.Dispose()

        cellImage.Images.Image = Nothing
        node.Cells.Remove(cellImage)
        If Not bxRemove Is Nothing Then
            bxRemove.Tag = Nothing
            bxRemove.Command = Nothing
            bxRemove.CommandParameter = Nothing
            RemoveSuperToolTip(bxRemove)
            cellRemove.HostedControl = Nothing
            node.Cells.Remove(cellRemove)
        End If

        cpbColor.Tag = Nothing
        RemoveHandler cpbColor.PopupOpen, AddressOf cpbColor_PopupOpen
        RemoveHandler cpbColor.PopupClose, AddressOf cpbColor_PopupClose
        RemoveHandler cpbColor.SelectedColorChanged, AddressOf cpbColor_SelectedColorChanged
        RemoveSuperToolTip(cpbColor)
        cellColor.HostedControl = Nothing
        node.Cells.Remove(cellColor)
        cpbColor.Dispose()

        nodeColorTools.HostedControl = Nothing
        mcColorTools.Cleanup()
        mcColorTools.Dispose()
        nodeColor.Nodes.Remove(nodeColorTools)
        nodeColorTools.Dispose()
        node.Nodes.Remove(nodeColor)
        nodeColor.Dispose()

        nodeDisplayTools.HostedControl = Nothing
        mcDisplayTools.Cleanup()
        mcDisplayTools.Dispose()
        nodeDisplay.Nodes.Remove(nodeDisplayTools)
        nodeDisplayTools.Dispose()
        node.Nodes.Remove(nodeDisplay)
        nodeDisplay.Dispose()

        nodeOffsetTools.HostedControl = Nothing
        mcOffsetTools.Cleanup()
        mcOffsetTools.Dispose()
        nodeOffset.Nodes.Remove(nodeOffsetTools)
        nodeOffsetTools.Dispose()
        node.Nodes.Remove(nodeOffset)
        nodeOffset.Dispose()

        nodeBinningTools.HostedControl = Nothing
        mcBinningTools.Cleanup()
        mcBinningTools.Dispose()
        nodeBinning.Nodes.Remove(nodeBinningTools)
        nodeBinningTools.Dispose()
        node.Nodes.Remove(nodeBinning)
        nodeBinning.Dispose()

        ' Drops the tooltip that AddTreeItem registered for this node.
        m_SuperTooltipContainerNode.SuperTooltip.SuperTooltipInfoTable.Remove(node)
        node.Image = Nothing
        node.Tag = Nothing
        node.Dispose()
    End Sub
    ''' <summary>
    ''' Removes the combo item of each image still in the document. It runs when the document is
    ''' switched away or the application goes.
    ''' </summary>
    Private Sub RemoveBackItem(ByVal mcDocument As McColorCompositeDocument)
        Dim mcImage As McImage
        For Each mcImage In mcDocument.Images.Keys
            RemoveBackItem(mcImage)
        Next
    End Sub
    ''' <summary>
    ''' Removes only the first item tagged with this image, compared by reference, and stops there.
    ''' Stopping also avoids continuing the For Each over a collection that just changed.
    ''' </summary>
    Private Sub RemoveBackItem(ByVal mcImage As McImage)
        Dim ci As ComboItem
        For Each ci In Me.cbBackground.Items
            If ci.Tag Is mcImage Then
                Me.cbBackground.Items.Remove(ci)
                ci.Tag = Nothing
                Exit Sub
            End If
        Next
    End Sub

    Private Sub ClearTreeItems(ByVal mcDocument As McColorCompositeDocument)
        ClearTreeItems(GetNode(mcDocument))
    End Sub
    ''' <summary>
    ''' Walks a copy because RemoveTreeItem changes viewNode.Nodes. The display child is not tagged
    ''' with an image, so it is kept.
    ''' </summary>
    Private Sub ClearTreeItems(ByVal viewNode As Node)
        Dim node As Node

        'Remove images
        For Each node In New System.Collections.ArrayList(viewNode.Nodes)
            If TypeOf node.Tag Is McImage Then
                RemoveTreeItem(viewNode, node)
            End If
        Next
    End Sub

    Private Sub ClearBackItems()
        Dim ci As ComboItem

        ' Walks a copy because RemoveBackItem removes from Items. Items without an McImage Tag are
        ' kept.
        For Each ci In New System.Collections.ArrayList(Me.cbBackground.Items)
            If TypeOf ci.Tag Is McImage Then
                RemoveBackItem(DirectCast(ci.Tag, McImage))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Records, for this document, the flat index of each expanded node in the whole tree,
    ''' replacing any earlier list. The indices are positional, so they reopen the same nodes only
    ''' when LoadExpanded finds the same layout, such as the same images in the same order.
    ''' </summary>
    Private Sub SaveExpanded(ByVal mcDocument As McColorCompositeDocument)
        Dim alExpanded As System.Collections.ArrayList
        alExpanded = New System.Collections.ArrayList

        SaveExpanded(Me.trImages.Nodes, alExpanded)

        If m_dcExpanded.ContainsKey(mcDocument) Then
            m_dcExpanded.Item(mcDocument) = alExpanded
        Else
            m_dcExpanded.Add(mcDocument, alExpanded)
        End If
    End Sub
    ''' <summary>
    ''' Depth first over all levels, including the children of collapsed nodes.
    ''' </summary>
    Private Sub SaveExpanded(ByVal nodes As NodeCollection, ByVal alExpanded As System.Collections.ArrayList)
        Dim child As Node
        For Each child In nodes
            If child.Expanded Then
                alExpanded.Add(Me.trImages.GetNodeFlatIndex(child))
            End If
            SaveExpanded(child.Nodes, alExpanded)
        Next
    End Sub
    ''' <summary>
    ''' When nothing was saved for this document, the tree stays as built, so the document node
    ''' remains expanded as AddTreeItem set it.
    ''' </summary>
    Private Sub LoadExpanded(ByVal mcDocument As McColorCompositeDocument)
        If m_dcExpanded.ContainsKey(mcDocument) Then
            LoadExpanded(Me.trImages.Nodes, m_dcExpanded.Item(mcDocument))
        End If
    End Sub
    ''' <summary>
    ''' Every node is set, so any node missing from the list is collapsed. For example, saved
    ''' indices {0, 2} open the nodes at flat indices 0 and 2 and close all the others.
    ''' </summary>
    Private Sub LoadExpanded(ByVal nodes As NodeCollection, ByVal alExpanded As System.Collections.ArrayList)
        Dim child As Node
        For Each child In nodes
            child.Expanded = alExpanded.Contains(Me.trImages.GetNodeFlatIndex(child))
            LoadExpanded(child.Nodes, alExpanded)
        Next
    End Sub
    ''' <summary>
    ''' Searches only the top-level nodes, comparing Tag by reference. Returns Nothing if the
    ''' document has no node.
    ''' </summary>
    Private Function GetNode(ByVal mcDocument As McColorCompositeDocument) As Node
        Dim mcNode As Node
        For Each mcNode In Me.trImages.Nodes
            If mcNode.Tag Is mcDocument Then
                Return mcNode
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The document must already have a node, because that node is passed straight into the child
    ''' search.
    ''' </summary>
    Private Function GetNode(ByVal mcDocument As McColorCompositeDocument, ByVal mcImage As McImage) As Node
        Return GetNode(GetNode(mcDocument), mcImage)
    End Function
    ''' <summary>
    ''' Searches only the direct children of viewNode, by reference. The display child never matches
    ''' an image.
    ''' </summary>
    Private Function GetNode(ByVal viewNode As Node, ByVal mcImage As McImage) As Node
        Dim mcNode As Node
        For Each mcNode In viewNode.Nodes
            If mcNode.Tag Is mcImage Then
                Return mcNode
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Indeterminate, the blinking state set by pbVisible_Click, falls through to the last branch.
    ''' </summary>
    Private Function GetStateImage(ByVal state As System.Windows.Forms.CheckState) As System.Drawing.Image
        If state = CheckState.Checked Then
            Return My.Resources.eye_on_16
        ElseIf state = System.Windows.Forms.CheckState.Unchecked Then
            Return My.Resources.eye_off_16
        Else
            Return My.Resources.blinker_16
        End If
    End Function

    ''' <summary>
    ''' Applies the flag to the node and each of its descendants, so hiding the document node also
    ''' hides its display and image nodes.
    ''' </summary>
    Private Sub SetVisible(ByVal node As Node, ByVal visible As Boolean)
        Dim child As Node

        node.Visible = visible
        For Each child In node.Nodes
            SetVisible(child, visible)
        Next
    End Sub
#End Region

#End Region

End Class
