' Drives several pages of a tabbed hardware-setup wizard: it enables tabs and rewrites their
' tooltips, hosts the lens editor, lets the user pick automation controllers and components,
' choose a serial port, and edit device attributes. The controller tree atControllers is rebuilt
' from m_AutoConfiguration.AvailableControllers, and each node's Tag holds the controller or
' component object, so check changes write straight back to Configured. FillHardwareOptions then
' lists the attributes of configured devices in atHardwareOptions. It hosts one editor per
' attribute, and that editor's change handler writes back to the attribute held in its Tag.
' SaveHardwareConfiguration persists the result as XML, while flags such as m_bIgnoreChange and
' m_bCOMMPortsInitialized coordinate the handlers.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Microscopy.Automation
Imports QuavoFen.IQL.Capture.Manager
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture

Imports IQLCaptureCommands = QuavoFen.Commands.Capture
Imports IQLApplicationCommands = QuavoFen.Commands
Imports IQLHardwareCommands = QuavoFen.Commands.Hardware

Partial Public Class ConfigurationWizard
    Inherits System.Windows.Forms.Form

#Region "Enable/Disable tab control"
    ''' <summary>
    ''' Maps tab indices 0 to 7 onto the tab pages in wizard order, records the state in m_aEnabled
    ''' and refreshes that tab's tooltip. An index outside 0 to 7 matches no Case, so no page
    ''' changes, but it is still used to index m_aEnabled.
    ''' </summary>
    Private Sub EnableDisableTab(ByVal tabIndex As Integer, ByVal enableTab As Boolean)
        Select Case tabIndex
            Case 0 : tabWelcome.Enabled = enableTab
            Case 1 : tabCameras.Enabled = enableTab
            Case 2 : tabHardware.Enabled = enableTab
            Case 3 : tabOptions.Enabled = enableTab
            Case 4 : tabLenses.Enabled = enableTab
            Case 5 : tabMethods.Enabled = enableTab
            Case 6 : tabCalibrations.Enabled = enableTab
            Case 7 : tabSummary.Enabled = enableTab
        End Select
        ' The flag is stored before the tooltip refresh because UpdateTabTooltips reads m_aEnabled
        ' to decide whether to append the disabled explanation.
        m_aEnabled(tabIndex) = enableTab
        UpdateTabTooltips(tabIndex)
    End Sub

#End Region   'Enable/Disable tab control

#Region "Update tooltips"
    ''' <summary>
    ''' Rebuilds the body text of one tab's super tooltip from resources. For the options, lenses,
    ''' methods and calibrations tabs, a second line with a disabled explanation is appended when
    ''' the relevant m_aEnabled flag is False.
    ''' </summary>
    Private Sub UpdateTabTooltips(ByVal tabIndex As Integer)
        ' Calls made before m_bInitialized is set leave every tooltip untouched.
        If Not m_bInitialized Then Exit Sub

        Select Case tabIndex
            Case 0
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabWelcome)
                superTooltip.BodyText = My.Resources.sWelcomeTip
            Case 1
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabCameras)
                superTooltip.BodyText = My.Resources.sSelectCamerasDesc
            Case 2
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabHardware)
                superTooltip.BodyText = My.Resources.sSelectHardwareDesc
            Case 3
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabOptions)
                superTooltip.BodyText = My.Resources.sSetHardwareOptionsDesc
                ' The body text was just reset from the resource, so repeated calls never stack
                ' the disabled note twice.
                If Not m_aEnabled(3) Then
                    superTooltip.BodyText = superTooltip.BodyText + vbNewLine
                    superTooltip.BodyText = superTooltip.BodyText + My.Resources.sSetHardwareOptionsDisabled
                End If
            Case 4
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabLenses)
                superTooltip.BodyText = My.Resources.sSelectLensesDesc
                If Not m_aEnabled(4) Then
                    superTooltip.BodyText = superTooltip.BodyText + vbNewLine
                    superTooltip.BodyText = superTooltip.BodyText + My.Resources.sSelectLensesDisabled
                End If
            Case 5
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabMethods)
                superTooltip.BodyText = My.Resources.sGenerateCalibrationsDesc
                If Not m_aEnabled(6) Then
                    superTooltip.BodyText = superTooltip.BodyText + vbNewLine
                    superTooltip.BodyText = superTooltip.BodyText + My.Resources.sGenerateCalibrationsDisabled
                End If
            Case 6
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabCalibrations)
                superTooltip.BodyText = My.Resources.sGenerateCalibrationsDesc
                If Not m_aEnabled(6) Then
                    superTooltip.BodyText = superTooltip.BodyText + vbNewLine
                    superTooltip.BodyText = superTooltip.BodyText + My.Resources.sGenerateCalibrationsDisabled
                End If
            Case 7
                Dim superTooltip As DevComponents.DotNetBar.SuperTooltipInfo = sTooltipTabs.GetSuperTooltip(tabSummary)
                superTooltip.BodyText = My.Resources.sSummaryDesc
        End Select
    End Sub

#End Region   'Update tooltips

#Region "Select lenses"
    ''' <summary>
    ''' Attaches the lens editor to the running application only while its panel is visible, and
    ''' detaches it when the panel hides, so each showing reinitializes it.
    ''' </summary>
    Private Sub tcpLenses_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcpLenses.VisibleChanged
        If Not _LensControl Is Nothing Then
            If tcpLenses.Visible Then
                With _LensControl
                    .Application = McApplication.ThisApplication
                    ' EditMode is written to the LensList settings before Init runs, so Init
                    ' already sees edit mode switched on.
                    .Application.Settings("Application", "LensList").Set("EditMode", True)
                    .Init(McApplication.ThisApplication)
                End With
            Else
                ' Clearing Application detaches the control; the next time the panel becomes
                ' visible, the branch above reattaches it and calls Init again.
                _LensControl.Application = Nothing
            End If
        End If
    End Sub

#End Region   'Select lenses

#Region "Serial Port Attributes"

    ''' <summary>
    ''' Mirrors the user's port choice into the controller's port attribute m_COMOption and caches
    ''' the resolved value in m_lCOMMPort. Programmatic changes made while m_bIgnoreChange is set
    ''' are ignored.
    ''' </summary>
    Private Sub cbCOMMPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCOMMPort.SelectedIndexChanged
        If m_bIgnoreChange Then Exit Sub

        Dim lIndex As Integer = cbCOMMPort.SelectedIndex
        If Not (m_COMOption Is Nothing) Then
            ' Combo items were added in TableDesc order, so the combo index is also the
            ' attribute's table Index. Value then yields the matching table entry, which is
            ' converted to Integer.
            m_COMOption.Index = lIndex
            m_lCOMMPort = CInt(m_COMOption.Value)
        End If
    End Sub

    ''' <summary>
    ''' Runs auto-configuration for the selected controller on the currently chosen port index, then
    ''' rebuilds the tree so the new Configured flags are shown.
    ''' </summary>
    Private Sub btnAutoConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoConfigure.Click
        Dim node As DevComponents.AdvTree.Node = atControllers.SelectedNode
        ' A leaf node is a component, and its parent node carries the McAutoController in its Tag.
        If Not node.HasChildNodes Then node = node.Parent
        Dim controller As McAutoController = DirectCast(node.Tag, McAutoController)
        controller.AutoConfigure(cbCOMMPort.SelectedIndex)
        node.ExpandAll()

        ' The rebuild recreates every node from AvailableControllers and also disables the
        ' selection-dependent buttons, because the old selection is gone.
        UpdateControllerNode(controller, node)
    End Sub

    ''' <summary>
    ''' Makes every top-level controller node visible again after hiding; BeginUpdate and EndUpdate
    ''' batch the repaint into one.
    ''' </summary>
    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        atControllers.BeginUpdate()
        For Each node As DevComponents.AdvTree.Node In atControllers.Nodes
            node.Visible = True
        Next
        atControllers.EndUpdate()
    End Sub

    ''' <summary>
    ''' Only hides the node from view; the controller's Configured state is unchanged. The button is
    ''' enabled only when the selected node has children.
    ''' </summary>
    Private Sub btnHideController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideController.Click
        Dim node As DevComponents.AdvTree.Node = atControllers.SelectedNode
        node.Visible = False
    End Sub

    ''' <summary>
    ''' Refreshes the connection-options panel for the selected controller, or for the controller
    ''' that owns a selected component. It enables auto-configure per CanAutoConfigure, loads the
    ''' port list once, syncs the combo to the port attribute, and enables the options button if
    ''' another attribute is port-related.
    ''' </summary>
    Private Sub atControllers_AfterNodeSelect(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeNodeEventArgs) Handles atControllers.AfterNodeSelect
        Dim node As DevComponents.AdvTree.Node = atControllers.SelectedNode
        If node Is Nothing Then
            panelControllerOptions.Text = My.Resources.sConnectionOptions
            Exit Sub
        End If

        ' Hiding is allowed only for nodes with children, which are controller nodes.
        Dim bEnable As Boolean = node.HasChildNodes
        btnHideController.Enabled = bEnable
        Dim controllerNode As DevComponents.AdvTree.Node = node
        ' A component is selected, so the code works on its parent controller. Forcing bEnable to
        ' True makes the controller branch below run for every non-null selection.
        If Not bEnable Then
            controllerNode = node.Parent
            bEnable = True
        End If

        'Get current connection options
        m_COMOption = Nothing
        If bEnable Then
            Dim controller As McAutoController = DirectCast(controllerNode.Tag, McAutoController)
            btnAutoConfigure.Enabled = controller.CanAutoConfigure

            Dim attributes As IMcAutoDevAttributes = controller.Attributes
            Dim lCount As Integer = attributes.Count
            Dim i As Integer

            Dim bSelectCOMMPort As Boolean = False
            Dim bShowCOMMOptions As Boolean = False
            For i = 0 To lCount - 1
                Dim attribute As IMcAutoDevAttribute = attributes(i)
                Dim lAttributeID As Long = attribute.ID

                ' The attribute whose ID equals this fixed constant is treated as the port
                ' selector. If several matched, the last one would be kept in m_COMOption.
                Dim bIsCOMMPort As Boolean = lAttributeID = 10000000L
                If bIsCOMMPort Then
                    m_COMOption = attribute
                    bSelectCOMMPort = True

                    ' Suppresses cbCOMMPort_SelectedIndexChanged while the combo is filled and
                    ' positioned, so nothing is written back to the attribute.
                    m_bIgnoreChange = True
                    ' Port names are loaded only once per form. A later controller's attribute
                    ' Index is therefore applied against the list loaded from the first controller
                    ' that had one.
                    If Not m_bCOMMPortsInitialized Then
                        Dim aNameList() As String = attribute.TableDesc
                        Dim lSize As Integer = aNameList.GetLength(0)
                        Dim j As Integer
                        For j = 0 To lSize - 1
                            Dim sName As String = aNameList(j)
                            Dim item As New DevComponents.Editors.ComboItem
                            item.Text = sName
                            ' Each item's Tag keeps table value j next to display name j.
                            item.Tag = attribute.TableValue(j)
                            Dim itemIndex As Integer = cbCOMMPort.Items.Add(item)
                        Next
                        m_bCOMMPortsInitialized = True
                    End If
                    cbCOMMPort.SelectedIndex = attribute.Index
                    m_bIgnoreChange = False
                ElseIf Not bShowCOMMOptions Then
                    bShowCOMMOptions = IsCOMPortAttribute(CInt(lAttributeID), False)
                End If
            Next
            cbCOMMPort.Enabled = bSelectCOMMPort
            btnCOMMOptions.Enabled = bShowCOMMOptions

            ' The panel caption names the controller through a format resource.
            panelControllerOptions.Text = String.Format(My.Resources.sConnectionOptionsFmt, controller.Name)
        Else
            btnAutoConfigure.Enabled = False
            cbCOMMPort.Enabled = False
            btnCOMMOptions.Enabled = False
            panelControllerOptions.Text = My.Resources.sConnectionOptions
        End If
    End Sub

#End Region 'Serial port attributes

#Region "Configure Controller"
    ''' <summary>
    ''' Propagates check state into the configuration. Checking a controller copies the state to
    ''' every component node and its Configured flag, while checking a component sets only that
    ''' component. Either way the wizard is marked modified.
    ''' </summary>
    Private Sub atControllers_AfterCheck(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles atControllers.AfterCheck
        Dim node As DevComponents.AdvTree.Node = e.Cell.Parent
        Dim bHasChildNodes As Boolean = node.HasChildNodes
        Dim bChecked As Boolean = node.Checked
        If bHasChildNodes Then
            For Each component As DevComponents.AdvTree.Node In node.Nodes
                component.Checked = bChecked
                Dim autoComponent As McAutoComponent = DirectCast(component.Tag, McAutoComponent)
                ' Component nodes carry their McAutoComponent in Tag, as built by
                ' UpdateControllerNode.
                autoComponent.Configured = bChecked
            Next
        Else
            Dim autoComponent As McAutoComponent = DirectCast(node.Tag, McAutoComponent)
            autoComponent.Configured = bChecked
        End If

        'mark modified
        m_bModified = True
    End Sub

    ''' <summary>
    ''' Rebuilds atControllers from scratch: one checkable node per available controller, with one
    ''' child node per component. Exits early while no configuration is loaded.
    ''' </summary>
    Private Sub UpdateControllerNode(ByVal theController As McAutoController, ByVal theNode As DevComponents.AdvTree.Node)
        If m_AutoConfiguration Is Nothing Then Exit Sub

        'update controller node
        Dim controllers As McAutoControllers = m_AutoConfiguration.AvailableControllers
        Dim lCtrlCount As Integer = controllers.Count
        Dim i As Integer, j As Integer

        atControllers.BeginUpdate()
        atControllers.Nodes.Clear()

        For i = 0 To lCtrlCount - 1
            Dim controller As McAutoController = controllers(i)
            Dim controllerNode As New DevComponents.AdvTree.Node
            controllerNode.Tag = controller
            controllerNode.Text = controller.Name
            controllerNode.CheckBoxVisible = True

            Dim bInstalled As Boolean = False
            Dim components As McAutoComponents = controller.Components
            Dim lCount As Integer = components.Count
            For j = 0 To lCount - 1
                Dim component As McAutoComponent = CType(components(j), McAutoComponent)
                Dim componentNode As New DevComponents.AdvTree.Node
                componentNode.Tag = component
                componentNode.Text = component.Name
                componentNode.CheckBoxVisible = True
                ' Only configured components start checked; their parent is then checked as well.
                If component.Configured Then
                    bInstalled = True
                    componentNode.Checked = True
                End If
                component = Nothing
                controllerNode.Nodes.Add(componentNode)
            Next
            controller = Nothing

            ' For example, three components with one Configured gives a checked, expanded
            ' controller; with none Configured the controller stays unchecked and collapsed.
            If bInstalled Then
                controllerNode.Checked = True
                controllerNode.Expanded = True
            End If
            atControllers.Nodes.Add(controllerNode)
        Next

        atControllers.EndUpdate()

        ' Clearing the nodes dropped the selection, so the controls that depend on a selected
        ' controller are disabled until AfterNodeSelect enables them again.
        btnHideController.Enabled = False
        btnAutoConfigure.Enabled = False
        btnCOMMOptions.Enabled = False
        cbCOMMPort.Enabled = False
    End Sub

#End Region  'Configure Controller

#Region "Hardware options"
    ''' <summary>
    ''' Opens the serial-port options dialog with the attribute collection of the selected
    ''' controller, or of the controller owning a selected component. Using disposes the dialog
    ''' after it closes.
    ''' </summary>
    Private Sub btnCOMMOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOMMOptions.Click
        Dim theSelNode As DevComponents.AdvTree.Node = atControllers.SelectedNode
        If theSelNode Is Nothing Then Exit Sub

        Dim bHasChildren As Boolean = theSelNode.HasChildNodes
        If Not bHasChildren Then theSelNode = theSelNode.Parent

        Dim theController As McAutoController = DirectCast(theSelNode.Tag, McAutoController)
        If theController Is Nothing Then Exit Sub

        Using oOptions As New frmSerialPortOptions
            oOptions.AutoAttributes = theController.Attributes
            oOptions.ShowDialog()
        End Using
    End Sub
#End Region   'Hardware options

#Region "Configure Hardware"
    ''' <summary>
    ''' Saves m_AutoConfiguration under a fixed name and description. A failure is shown as a
    ''' critical message instead of being propagated, so the caller carries on either way.
    ''' </summary>
    Private Sub SaveHardwareConfiguration()
        If m_AutoConfiguration Is Nothing Then Exit Sub

        Dim mcApp As McApplication = McApplication.ThisApplication
        Dim sConfigPath As String = mcApp.Path(mcPathType.mcMicroscopyConfigPath)
        ' The path is joined by plain concatenation, so the configured folder path must already
        ' end with a separator.
        Dim sFileNameBase As String = sConfigPath & "MicroscopyConfiguration.xml"
        Try
            Call m_AutoConfiguration.Save(sFileNameBase, "Current Configuration", "Current microscopy hardware configuration")
        Catch e As Exception
            Globals.MsgBox("Error saving last configuration: " & e.Message, MsgBoxStyle.Critical, Nothing)
        End Try
    End Sub
#End Region  'Configure Hardware

#Region "Handle Options"
    ''' <summary>
    ''' Lists the editable attributes of configured controllers and their configured components as
    ''' four-cell rows: device, controller-or-component, attribute name and a value editor. Port and
    ''' timer attributes are excluded, and advanced ones appear only when m_bShowOptional is set.
    ''' </summary>
    Private Sub FillHardwareOptions()
        If m_AutoConfiguration Is Nothing Then Exit Sub
        atHardwareOptions.BeginUpdate()
        ' Minimum column widths are applied only on the first fill; m_bHardwareOptionsInitialized
        ' is set at the end.
        If Not m_bHardwareOptionsInitialized Then
            atHardwareOptions.Columns(0).MinimumWidth = 60
            atHardwareOptions.Columns(1).MinimumWidth = 60
            atHardwareOptions.Columns(2).MinimumWidth = 120
        End If

        ClearTreeEx(atHardwareOptions)

        'Update controller node
        Dim controllers As McAutoControllers = m_AutoConfiguration.AvailableControllers
        Dim lCtrlCount As Integer = controllers.Count
        Dim i As Integer, j As Integer, k As Integer, lCount As Integer

        Dim nCount As Integer = 0
        For i = 0 To lCtrlCount - 1
            Dim controller As McAutoController = controllers(i)
            ' An unconfigured controller is skipped together with all its components.
            If Not controller.IsConfigured Then Continue For

            'Controller options
            Dim attributes As IMcAutoDevAttributes = controller.Attributes
            lCount = attributes.Count
            For j = 0 To lCount - 1
                Dim [option] As IMcAutoDevAttribute = attributes(j)

                'Is this a serial port attribute?
                Dim aFlags As mcAutoDevAttributeFlags = [option].Flags
                ' Each flag test masks one bit, so attributes can combine several flags.
                Dim bAdvanced As Boolean = ((aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeAdvanced) = mcAutoDevAttributeFlags.mcAutoDevAttributeAdvanced)
                Dim bTimerProperty As Boolean = ((aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeTimer) = mcAutoDevAttributeFlags.mcAutoDevAttributeTimer)

                ' Controller attributes are recognized as port-related through IsCOMPortAttribute
                ' by ID, while component attributes use the COMPort flag below. For example, an
                ' advanced attribute is listed only when m_bShowOptional is True.
                If Not IsCOMPortAttribute([option].ID, True) And Not bTimerProperty And (m_bShowOptional Or Not bAdvanced) Then

                    Dim node As New DevComponents.AdvTree.Node
                    node.Tag = [option]
                    node.Tooltip = [option].Description

                    ' Removes any cells the new node starts with, so the four cells added next
                    ' line up with the four columns.
                    Dim nCellCount As Integer = node.Cells.Count
                    While nCellCount > 0
                        node.Cells.RemoveAt(0)
                        nCellCount = node.Cells.Count
                    End While

                    'Device name
                    Dim cell As New DevComponents.AdvTree.Cell
                    cell.Text = controller.Name
                    node.Cells.Add(cell)

                    'Controller or component
                    cell = New DevComponents.AdvTree.Cell
                    ' Controller-level attributes show a fixed resource label in the second column
                    ' instead of a component name.
                    cell.Text = My.Resources.sIsController
                    node.Cells.Add(cell)

                    'Name
                    cell = New DevComponents.AdvTree.Cell
                    cell.Text = [option].Name
                    node.Cells.Add(cell)

                    'Value
                    cell = New DevComponents.AdvTree.Cell
                    FillOptionValue([option], cell)
                    node.Cells.Add(cell)

                    nCount += 1
                    atHardwareOptions.Nodes.Add(node)
                End If
            Next
            Dim components As McAutoComponents = controller.Components
            lCount = components.Count
            For j = 0 To lCount - 1
                Dim component As McAutoComponent = CType(components(j), McAutoComponent)
                ' Only configured components of a configured controller contribute rows.
                If Not component.Configured Then Continue For

                'Component options
                Dim componentAttributes As IMcAutoDevAttributes = component.Attributes
                Dim lCountA As Integer = componentAttributes.Count
                For k = 0 To lCountA - 1
                    Dim [option] As IMcAutoDevAttribute = componentAttributes(k)
                    Dim aValue As Object = [option].Value

                    'Is this a serial port attribute?
                    Dim aFlags As mcAutoDevAttributeFlags = [option].Flags
                    Dim bAdvanced As Boolean = ((aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeAdvanced) = mcAutoDevAttributeFlags.mcAutoDevAttributeAdvanced)
                    Dim bIsCOMPort As Boolean = ((aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeCOMPort) = mcAutoDevAttributeFlags.mcAutoDevAttributeCOMPort)
                    Dim bTimerProperty As Boolean = ((aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeTimer) = mcAutoDevAttributeFlags.mcAutoDevAttributeTimer)
                    ' The same filter as for controller attributes, but the port test uses the
                    ' attribute's COMPort flag.
                    If Not bIsCOMPort And Not bTimerProperty And (m_bShowOptional Or Not bAdvanced) Then

                        Dim node As New DevComponents.AdvTree.Node
                        node.Tag = [option]
                        node.Tooltip = [option].Description

                        Dim nCellCount As Integer = node.Cells.Count
                        While nCellCount > 0
                            node.Cells.RemoveAt(0)
                            nCellCount = node.Cells.Count
                        End While

                        'Device name
                        Dim cell As New DevComponents.AdvTree.Cell
                        cell.Text = controller.Name
                        node.Cells.Add(cell)

                        'Controller or component
                        cell = New DevComponents.AdvTree.Cell
                        cell.Text = component.Name
                        node.Cells.Add(cell)

                        'Name
                        cell = New DevComponents.AdvTree.Cell
                        cell.Text = [option].Name
                        node.Cells.Add(cell)

                        'Value
                        cell = New DevComponents.AdvTree.Cell
                        FillOptionValue([option], cell)
                        node.Cells.Add(cell)

                        nCount += 1
                        atHardwareOptions.Nodes.Add(node)
                    End If
                Next
            Next
        Next

        atHardwareOptions.EndUpdate()
        m_bHardwareOptionsInitialized = True
    End Sub 'FillHardwareOptions

    ''' <summary>
    ''' Chooses the hosted editor by flag precedence: table, then boolean, string, integer, and
    ''' otherwise double. Each editor's Tag holds the attribute, and its change handler writes edits
    ''' straight back to it.
    ''' </summary>
    Private Sub FillOptionValue(ByVal theOption As IMcAutoDevAttribute, ByVal theOptionCell As DevComponents.AdvTree.Cell)
        Dim aValue As Object = theOption.Value
        Dim aFlags As mcAutoDevAttributeFlags = theOption.Flags
        ' sValue is used only by the boolean and string branches.
        Dim sValue As String = FormatValue(aValue, aFlags)

        Dim bHasTable As Boolean = ((aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeTableValue) = mcAutoDevAttributeFlags.mcAutoDevAttributeTableValue)
        If bHasTable Then
            'Table: Use combo
            Dim aNameList As Object = theOption.TableDesc
            Dim cbCombo As New DevComponents.DotNetBar.Controls.ComboBoxEx
            cbCombo.Sorted = False   'Items in order
            Dim sName As String
            ' Names are added in TableDesc order with sorting off, so the combo index matches the
            ' attribute's table Index.
            For Each sName In aNameList
                Call cbCombo.Items.Add(sName)
            Next
            ' The initial selection is set before AddHandler, so filling the editor never writes
            ' back to the attribute. The other branches follow the same order.
            cbCombo.SelectedIndex = theOption.Index
            cbCombo.Tag = theOption
            AddHandler cbCombo.SelectedIndexChanged, AddressOf cbTable_SelectedIndexChanged
            theOptionCell.HostedControl = cbCombo
        ElseIf (aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeBoolean) = mcAutoDevAttributeFlags.mcAutoDevAttributeBoolean Then
            'Boolean option
            Dim cbCombo As New DevComponents.DotNetBar.Controls.ComboBoxEx
            cbCombo.Sorted = False   'Items in order
            cbCombo.Items.Add("True")
            cbCombo.Items.Add("False")
            ' Only the exact text True selects index 0; any other formatted value shows False.
            If sValue = "True" Then
                cbCombo.SelectedIndex = 0
            Else
                cbCombo.SelectedIndex = 1
            End If
            cbCombo.Tag = theOption
            AddHandler cbCombo.SelectedIndexChanged, AddressOf cbBoolean_SelectedIndexChanged
            theOptionCell.HostedControl = cbCombo
        ElseIf (aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeString) = mcAutoDevAttributeFlags.mcAutoDevAttributeString Then
            'String option
            Dim edString As New DevComponents.DotNetBar.Controls.TextBoxX
            edString.Multiline = False
            edString.Text = sValue
            edString.Tag = theOption
            AddHandler edString.TextChanged, AddressOf edString_TextChanged
            theOptionCell.HostedControl = edString
        ElseIf (aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeInteger) = mcAutoDevAttributeFlags.mcAutoDevAttributeInteger Then
            'Integer option
            Dim edOption As New DevComponents.Editors.IntegerInput
            ' Bounds are applied only when the attribute carries the MinMax flag.
            If (aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeMinMax) = mcAutoDevAttributeFlags.mcAutoDevAttributeMinMax Then
                edOption.MinValue = CInt(theOption.Min)
                edOption.MaxValue = CInt(theOption.Max)
            End If
            edOption.ShowUpDown = True
            edOption.Increment = 1
            edOption.Value = CInt(theOption.Value)
            edOption.Tag = theOption
            AddHandler edOption.ValueChanged, AddressOf edInteger_ValueChanged
            theOptionCell.HostedControl = edOption
        Else
            'Double option
            Dim edOption As New DevComponents.Editors.DoubleInput
            If (aFlags And mcAutoDevAttributeFlags.mcAutoDevAttributeMinMax) = mcAutoDevAttributeFlags.mcAutoDevAttributeMinMax Then
                Dim dMin As Double = CDbl(theOption.Min)
                Dim dMax As Double = CDbl(theOption.Max)
                edOption.MinValue = dMin
                edOption.MaxValue = dMax
                ' The step is one hundredth of the range, for example Min 0 and Max 50 give 0.5;
                ' the spinner is shown only for bounded values.
                edOption.Increment = (dMax - dMin) / 100.0
                edOption.ShowUpDown = True
            End If

            edOption.Value = CDbl(theOption.Value)
            edOption.Tag = theOption
            AddHandler edOption.ValueChanged, AddressOf edDouble_ValueChanged
            theOptionCell.HostedControl = edOption
        End If
    End Sub

    ''' <summary>
    ''' Writes the chosen table index back; the attribute resolves its Value from that index.
    ''' </summary>
    Private Sub cbTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim comboList As DevComponents.DotNetBar.Controls.ComboBoxEx = CType(sender, DevComponents.DotNetBar.Controls.ComboBoxEx)
        Dim [option] As IMcAutoDevAttribute = DirectCast(comboList.Tag, IMcAutoDevAttribute)
        Dim lIndex As Integer = comboList.SelectedIndex
        [option].Index = lIndex

    End Sub

    ''' <summary>
    ''' Index 0 is True and index 1 is False, matching the order in which FillOptionValue added the
    ''' items.
    ''' </summary>
    Private Sub cbBoolean_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim comboList As DevComponents.DotNetBar.Controls.ComboBoxEx = CType(sender, DevComponents.DotNetBar.Controls.ComboBoxEx)
        Dim [option] As IMcAutoDevAttribute = DirectCast(comboList.Tag, IMcAutoDevAttribute)
        Dim lIndex As Integer = comboList.SelectedIndex
        If lIndex = 0 Then
            [option].Value = True
        Else
            [option].Value = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the spinner's value back on every change, within any bounds set from Min and Max.
    ''' </summary>
    Private Sub edInteger_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim edOption As DevComponents.Editors.IntegerInput = CType(sender, DevComponents.Editors.IntegerInput)
        Dim [option] As IMcAutoDevAttribute = DirectCast(edOption.Tag, IMcAutoDevAttribute)
        [option].Value = edOption.Value
    End Sub

    Private Sub edDouble_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim edOption As DevComponents.Editors.DoubleInput = CType(sender, DevComponents.Editors.DoubleInput)
        Dim [option] As IMcAutoDevAttribute = DirectCast(edOption.Tag, IMcAutoDevAttribute)
        [option].Value = edOption.Value
    End Sub

    ''' <summary>
    ''' Writes the text back on every keystroke, so the attribute always holds the box's current
    ''' contents.
    ''' </summary>
    Private Sub edString_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim edString As DevComponents.DotNetBar.Controls.TextBoxX = CType(sender, DevComponents.DotNetBar.Controls.TextBoxX)
        Dim [option] As IMcAutoDevAttribute = DirectCast(edString.Tag, IMcAutoDevAttribute)
        [option].Value = edString.Text
    End Sub

#End Region  'Handle options

End Class
