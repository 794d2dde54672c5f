' Builds and refreshes the device-specific settings area of a capture sub-panel from the capture
' device's attribute set in m_CaptAttrs. For each optional attribute whose IsSupported check
' returns 1, the first call creates a control: a numeric box with labels, an owner-drawn drop-down
' list, a checkbox, a ctlCaptSliderGroup, or a path label with a button. At creation the attribute
' ID is stored in an m_...AttrID field and, for most controls, in the control's Tag, and one of
' three shared change handlers is attached. Every call then reloads the attribute's current value
' into its control. Rows are stacked top to bottom by the running offset lsTop, which also sets
' the panel's final height. m_CaptAttrs must be set before InitControls runs, and for slider
' groups so must m_App, m_CaptControls, m_Capture and m_CaptDevice; the panel must also sit two
' levels under a McCapturePanel.
Imports System.Collections
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.Editors
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Calibrations
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Addins.SCalibration
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.Controls.Common.Vb
Imports QuavoFen.Controls.Common.Cs


Partial Public Class ctlCaptCustom
    Inherits CaptureSubPanel


#Region "+ InitControls"


    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes capture device attributes controls
    ''' </summary>
    ''' -------------------------------------------------------------------------------
    Public Sub InitControls()

      ' Running vertical offset in pixels for the next row. It starts 3 pixels below the top edge
      ' and grows by each shown row's height plus a 6-pixel gap, so an unsupported attribute takes
      ' no space when the rows are first built.
      Dim lsTop As Integer = 3
      Dim j As Integer 'Generic index counter for lookup tables or combo boxes elements
      ' Base width for placing the columns. Numeric boxes start at 100 + 20 + 30 = 150, drop-down
      ' lists start at 100 + 9 = 109, and most checkboxes are 100 + 20 = 120 wide.
      Const LabelWidth As Integer = 100
      ' Set to True only in the branch that has just created a drop-down list. The steps that add
      ' that list to Controls, place it and attach its handler therefore run once per list, while
      ' the item list is rebuilt on every call. Each block sets this flag in both branches, so a
      ' value left over from an earlier block never carries into the next one.
      Dim NewCtrl As Boolean = False

      ' The matching ResumeLayout comes after the final height is set. The panel therefore lays
      ' out once, with every newly added control already in place, instead of once per added or
      ' moved control.
      SuspendLayout()


      'Capture device controls
      '------------------------
      'Shutter control

      'Open Delay Control
      'Note: The open delay gives the device time to open the shutter before the data is being sent by the device.
      If m_CaptAttrs.IsSupported("ShutterOpenDelay") = 1 Then 'capture device supports open delay
        ' The three shutter-open controls are created together, so testing the numeric box alone
        ' covers all three. On later calls they are reused, and only the value, the row offset and
        ' the tooltip below are refreshed.
        If ShutterOpenControl Is Nothing Then
          ' The two delays are numeric ranges with a step, so they use a numeric box. Every
          ' enumerated attribute further down uses a drop-down list instead.
          ShutterOpenControl = New McNumericUpDownForm
          ShutterOpenLabel = New LabelX
          ShutterOpenUnitsLabel = New LabelX
          ShutterOpenControl.Name = "ShutterOpenControl"
          ' The box is 120 wide, so at x 150 it ends at 270. That leaves room for the 20-wide
          ' units label at x 277, which ends at 297, the same right edge used by the lists and the
          ' file-path row.
          ShutterOpenControl.Size = New System.Drawing.Size(LabelWidth + 20, 20)
          ShutterOpenControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          ShutterOpenLabel.Name = "ShutterOpenLabel"
          ShutterOpenLabel.Size = New System.Drawing.Size(140, 20)
          ShutterOpenUnitsLabel.Name = "ShutterOpenUnitsLabel"
          ShutterOpenUnitsLabel.Size = New System.Drawing.Size(20, 20)

          'Set param ID
          m_ShutterOpenAttrID = CType(CType(m_CaptAttrs("ShutterOpenDelay"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ' The Tag carries the device attribute ID. Both delay boxes share
          ' McNumericUpDownForm_ValueChanged, and the Tag gives that handler a distinct ID for
          ' each box.
          ShutterOpenControl.Tag = m_ShutterOpenAttrID

          ' Range and step are read only when the box is created. Later calls reload Value alone,
          ' so if the device's limits change after the first call, this box keeps the first
          ' limits.
          ShutterOpenControl.Minimum = CType(m_CaptAttrs("ShutterOpenDelay"), IMcCaptDevAttribute2).Min
          ShutterOpenControl.Maximum = CType(m_CaptAttrs("ShutterOpenDelay"), IMcCaptDevAttribute2).Max
          ShutterOpenControl.Increment = CType(m_CaptAttrs("ShutterOpenDelay"), IMcCaptDevAttribute2).Step

          ' The controls join the panel before they are positioned. Because layout is suspended,
          ' the moves that follow do not each trigger a relayout.
          Controls.Add(ShutterOpenControl)
          Controls.Add(ShutterOpenLabel)
          Controls.Add(ShutterOpenUnitsLabel)
          ' Location is set only at creation, from lsTop as it stands on that first call. On later
          ' calls the row keeps this position, even if rows above it have since appeared or gone.
          ShutterOpenControl.Location = New System.Drawing.Point(LabelWidth + 20 + 30, lsTop)
          ShutterOpenControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          ShutterOpenLabel.Location = New System.Drawing.Point(3, lsTop)
          ' The units label is anchored only to the right and top, so it follows the right edge
          ' when the panel widens. The box is anchored left and right, so it stretches to fill the
          ' gap.
          ShutterOpenUnitsLabel.Location = New System.Drawing.Point(277, lsTop)
          ShutterOpenUnitsLabel.Anchor = AnchorStyles.Right Or AnchorStyles.Top
          ' Caption and units text come from resources. This row's units label always shows the
          ' milliseconds string.
          ShutterOpenLabel.Text = My.Resources.Resources.sShutterOpenDelay

          ShutterOpenUnitsLabel.Text = My.Resources.Resources.sMs

          ' The handler is attached inside the creation block, so each box subscribes once.
          ' Attaching on every call would stack subscriptions, and one change would then run the
          ' handler once for each earlier call.
          AddHandler ShutterOpenControl.ValueChanged, AddressOf McNumericUpDownForm_ValueChanged

        End If

        'Get the current value
        ShutterOpenControl.Value = CType(m_CaptAttrs("ShutterOpenDelay"), IMcCaptDevAttribute2).Value

        'Update top
        lsTop += ShutterOpenControl.Height + 6

        'Set control tips
        SetSuperToolTip(ShutterOpenControl, My.Resources.Resources.sShutterOpenDelay, Nothing, My.Resources.SuperToolTips.sShutterOpenDelayInfo, Nothing)

      End If

      'Close Delay Control
      If m_CaptAttrs.IsSupported("ShutterCloseDelay") = 1 Then 'capture device supports close delay
        ' Same steps as the open-delay row, keyed by "ShutterCloseDelay" and sharing
        ' McNumericUpDownForm_ValueChanged with it. The two boxes hold different attribute IDs in
        ' Tag, which gives the shared handler a way to tell them apart.
        If ShutterCloseControl Is Nothing Then
          ShutterCloseControl = New McNumericUpDownForm
          ShutterCloseLabel = New LabelX
          ShutterCloseUnitsLabel = New LabelX
          ShutterCloseControl.Name = "ShutterCloseControl"
          ShutterCloseControl.Size = New System.Drawing.Size(LabelWidth + 20, 20)
          ShutterCloseControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
          ShutterCloseLabel.Name = "ShutterCloseLabel"
          ShutterCloseLabel.Size = New System.Drawing.Size(140, 20)
          ShutterCloseUnitsLabel.Name = "ShutterCloseUnitsLabel"
          ShutterCloseUnitsLabel.Size = New System.Drawing.Size(20, 20)

          'Set param ID
          m_ShutterCloseAttrID = CType(CType(m_CaptAttrs("ShutterCloseDelay"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ShutterCloseControl.Tag = m_ShutterCloseAttrID

          ShutterCloseControl.Minimum = CType(m_CaptAttrs("ShutterCloseDelay"), IMcCaptDevAttribute2).Min
          ShutterCloseControl.Maximum = CType(m_CaptAttrs("ShutterCloseDelay"), IMcCaptDevAttribute2).Max
          ShutterCloseControl.Increment = CType(m_CaptAttrs("ShutterCloseDelay"), IMcCaptDevAttribute2).Step

          Controls.Add(ShutterCloseControl)
          Controls.Add(ShutterCloseLabel)
          Controls.Add(ShutterCloseUnitsLabel)
          ShutterCloseControl.Location = New System.Drawing.Point(LabelWidth + 20 + 30, lsTop)
          ShutterCloseControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          ShutterCloseLabel.Location = New System.Drawing.Point(3, lsTop)
          ShutterCloseUnitsLabel.Location = New System.Drawing.Point(277, lsTop)
          ShutterCloseUnitsLabel.Anchor = AnchorStyles.Right Or AnchorStyles.Top
          ShutterCloseLabel.Text = My.Resources.Resources.sShutterCloseDelay

          ShutterCloseUnitsLabel.Text = My.Resources.Resources.sMs

          AddHandler ShutterCloseControl.ValueChanged, AddressOf McNumericUpDownForm_ValueChanged

        End If

        'Get the current value
        ShutterCloseControl.Value = CType(m_CaptAttrs("ShutterCloseDelay"), IMcCaptDevAttribute2).Value

        'Update top
        lsTop += ShutterCloseControl.Height + 6

        'Set control tips
        SetSuperToolTip(ShutterCloseControl, My.Resources.Resources.sShutterCloseDelay, Nothing, My.Resources.SuperToolTips.sShutterCloseDelayInfo, Nothing)

      End If

      'Readout Port Control
      If m_CaptAttrs.IsSupported("ReadOutPort") = 1 Then
        ' The row is shown only when the attribute's maximum is at least 1. With a range of 0 to 0
        ' there would be one port and nothing to choose, so no row is drawn and lsTop does not
        ' move.
        If CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).Max >= 1 Then

          ' NewCtrl is set here and in the Else branch. The label is created together with the
          ' list, so either both exist or neither does.
          If ReadOutPortControl Is Nothing Then
            ReadOutPortLabel = New LabelX
            ReadOutPortLabel.Size = New System.Drawing.Size(100, 21)
            ReadOutPortLabel.Name = "ReadOutPortLabel"
            ReadOutPortControl = New ComboBoxEx
            ' With DisplayMember set to "Text", the list shows each ComboItem's Text, which is
            ' filled from TableDesc below. Each item's Tag holds the raw attribute value.
            ReadOutPortControl.DisplayMember = "Text"
            ' The owner-drawn drop-down-list style limits the user to the listed items. A free
            ' value cannot be typed in.
            ReadOutPortControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            ReadOutPortControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            ReadOutPortControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            ReadOutPortControl.FormattingEnabled = True
            ReadOutPortControl.Name = "ReadOutPortControl"
            ReadOutPortControl.Size = New System.Drawing.Size(188, 21)
            ReadOutPortControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

            'Set param ID
            m_ReadOutPortAttrID = CType(CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
            ' The attribute ID in Tag gives ComboBoxExControl_SelectedValueChanged, which every
            ' list in this method shares, a distinct ID for this list.
            ReadOutPortControl.Tag = m_ReadOutPortAttrID

            NewCtrl = True
          Else
            NewCtrl = False
          End If

          ' Items are cleared and rebuilt on every call, so the list follows any change in the
          ' attribute's range or descriptions. The ComboItem fields are overwritten with the new
          ' items each time.
          ReadOutPortControl.Items.Clear()
          ' Only values 0 to 3 produce entries, and any other value in Min..Max is skipped. Each
          ' item's Tag is its attribute value, but its list position is the order it was added,
          ' and the selection below uses the value less Min as a position. The two agree when Min
          ' is 0 or more and Max is 3 or less. With Min 1 and Max 3, the items sit at positions 0
          ' to 2 with Tags 1 to 3, and a value of 3 selects position 2. A SelectedIndex outside -1 to
          ' Items.Count - 1 throws ArgumentOutOfRangeException. When Max is below Min the loop
          ' does not run and the list stays empty.
          For j = CInt(CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).Max)
            ' TableDesc is indexed by the attribute value j, not by list position. With Min 1, the
            ' first item's text is therefore TableDesc(1).
            Select Case j

              Case 0 'rate0
                ReadOutPortComboItem0 = New ComboItem
                ReadOutPortComboItem0.Text = CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).TableDesc(j)
                ReadOutPortComboItem0.Tag = 0
                ReadOutPortControl.Items.Add(ReadOutPortComboItem0)

              Case 1 'rate1
                ReadOutPortComboItem1 = New ComboItem
                ReadOutPortComboItem1.Text = CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).TableDesc(j)
                ReadOutPortComboItem1.Tag = 1
                ReadOutPortControl.Items.Add(ReadOutPortComboItem1)

              Case 2 'rate2
                ReadOutPortComboItem2 = New ComboItem
                ReadOutPortComboItem2.Text = CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).TableDesc(j)
                ReadOutPortComboItem2.Tag = 2
                ReadOutPortControl.Items.Add(ReadOutPortComboItem2)

              Case 3 'rate3
                ReadOutPortComboItem3 = New ComboItem
                ReadOutPortComboItem3.Text = CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).TableDesc(j)
                ReadOutPortComboItem3.Tag = 3
                ReadOutPortControl.Items.Add(ReadOutPortComboItem3)

            End Select

          Next

          ' Adding, placing and wiring happen only for a new list. A reused list keeps its first
          ' position and its single handler subscription.
          If NewCtrl Then
            Controls.Add(ReadOutPortControl)
            Controls.Add(ReadOutPortLabel)
            ' Lists and their labels are placed at lsTop + 3, while lsTop later advances by the
            ' list height + 6. This leaves a 3-pixel margin above and below the list within its
            ' row.
            ReadOutPortControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
            ReadOutPortLabel.Location = New System.Drawing.Point(3, lsTop + 3)
            ReadOutPortLabel.Text = My.Resources.Resources.sReadoutPort
            ' The handler is attached before the SelectedIndex assignment further down. On the
            ' first call, as on every later one, the selection is therefore made with the handler
            ' already subscribed.
            AddHandler ReadOutPortControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
          End If

          'Set value
          ReadOutPortControl.SelectedIndex = CInt(CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("ReadOutPort"), IMcCaptDevAttribute2).Min) 'ReadOutPort

          'Update top
          lsTop += ReadOutPortControl.Height + 6

          'Set control tips
          SetSuperToolTip(ReadOutPortControl, My.Resources.Resources.sReadoutPort, Nothing, My.Resources.SuperToolTips.sReadoutPortInfo, Nothing)

        End If
      End If

      'Speed table entry control

      If m_CaptAttrs.IsSupported("SpeedTableEntry") = 1 Then
        ' Speed table list, built with the same creation, rebuild and selection steps as the
        ' readout-port list. It has no extra Max check, so a range of 0 to 0 still shows a
        ' one-item list.
        If SpeedTableControl Is Nothing Then
          SpeedTableLabel = New LabelX
          SpeedTableLabel.Size = New System.Drawing.Size(100, 21)
          SpeedTableLabel.Name = "SpeedTableLabel"
          SpeedTableControl = New ComboBoxEx
          SpeedTableControl.DisplayMember = "Text"
          SpeedTableControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          SpeedTableControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          SpeedTableControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          SpeedTableControl.FormattingEnabled = True
          SpeedTableControl.Name = "SpeedTableControl"
          SpeedTableControl.Size = New System.Drawing.Size(188, 21)
          SpeedTableControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_SpeedTableAttrID = CType(CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          SpeedTableControl.Tag = m_SpeedTableAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        SpeedTableControl.Items.Clear()
        ' Entries exist only for values 0 to 3. The selection below uses the value less Min.
        For j = CInt(CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).Max)
          ' With Min 0 and Max 2, the list holds three items tagged 0, 1 and 2. A current value of
          ' 1 then selects position 1, the item whose text is TableDesc(1).
          Select Case j

            Case 0 'speed0
              SpeedTableComboItem0 = New ComboItem
              SpeedTableComboItem0.Text = CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).TableDesc(j)
              SpeedTableComboItem0.Tag = 0
              SpeedTableControl.Items.Add(SpeedTableComboItem0)

            Case 1 'speed1
              SpeedTableComboItem1 = New ComboItem
              SpeedTableComboItem1.Text = CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).TableDesc(j)
              SpeedTableComboItem1.Tag = 1
              SpeedTableControl.Items.Add(SpeedTableComboItem1)

            Case 2 'speed2
              SpeedTableComboItem2 = New ComboItem
              SpeedTableComboItem2.Text = CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).TableDesc(j)
              SpeedTableComboItem2.Tag = 2
              SpeedTableControl.Items.Add(SpeedTableComboItem2)

            Case 3 'speed3
              SpeedTableComboItem3 = New ComboItem
              SpeedTableComboItem3.Text = CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).TableDesc(j)
              SpeedTableComboItem3.Tag = 3
              SpeedTableControl.Items.Add(SpeedTableComboItem3)

          End Select

        Next

        ' First creation only: the list is placed at lsTop + 3 at x 109, its label at x 3, and it
        ' is hooked to the shared list handler.
        If NewCtrl Then
          Controls.Add(SpeedTableControl)
          Controls.Add(SpeedTableLabel)
          SpeedTableControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          SpeedTableLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          SpeedTableLabel.Text = My.Resources.Resources.sSpeedTable
          AddHandler SpeedTableControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        SpeedTableControl.SelectedIndex = CInt(CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("SpeedTableEntry"), IMcCaptDevAttribute2).Min) 'SpeedTableEntry

        'Update top
        lsTop += SpeedTableControl.Height + 6

        'Set control tips
        SetSuperToolTip(SpeedTableControl, My.Resources.Resources.sSpeedTable, Nothing, My.Resources.SuperToolTips.sSpeedTableInfo, Nothing)

      End If

      'Parallel Clocking Mode Control

      If m_CaptAttrs.IsSupported("PMode") = 1 Then
        ' Parallel clocking list. It has the same shape as the lists above but has cases for
        ' values up to 7.
        If PModeControl Is Nothing Then
          PModeLabel = New LabelX
          PModeLabel.Size = New System.Drawing.Size(100, 21)
          PModeLabel.Name = "PModeLabel"
          PModeControl = New ComboBoxEx
          PModeControl.DisplayMember = "Text"
          PModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          PModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          PModeControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          PModeControl.FormattingEnabled = True
          PModeControl.Name = "PModeControl"
          PModeControl.Size = New System.Drawing.Size(188, 21)
          PModeControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_PModeAttrID = CType(CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          PModeControl.Tag = m_PModeAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        PModeControl.Items.Clear()
        ' Parallel clocking accepts values 0 to 7. Values in Min..Max outside that range add no
        ' entry, and the selection below uses the value less Min as a list position.
        For j = CInt(CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).Max)
          ' Items 3 and 7 set Tag before Text, while the others set Text before Tag. The order
          ' makes no difference, because each item is added to the list only after both are set.
          Select Case j

            Case 0 'Pmode0
              PModeComboItem0 = New ComboItem
              PModeComboItem0.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeComboItem0.Tag = 0
              PModeControl.Items.Add(PModeComboItem0)

            Case 1 'Pmode1
              PModeComboItem1 = New ComboItem
              PModeComboItem1.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeComboItem1.Tag = 1
              PModeControl.Items.Add(PModeComboItem1)

            Case 2 'Pmode2
              PModeComboItem2 = New ComboItem
              PModeComboItem2.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeComboItem2.Tag = 2
              PModeControl.Items.Add(PModeComboItem2)

            Case 3 'Pmode3
              PModeComboItem3 = New ComboItem
              PModeComboItem3.Tag = 3
              PModeComboItem3.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeControl.Items.Add(PModeComboItem3)

            Case 4 'Pmode4
              PModeComboItem4 = New ComboItem
              PModeComboItem4.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeComboItem4.Tag = 4
              PModeControl.Items.Add(PModeComboItem4)

            Case 5 'Pmode5
              PModeComboItem5 = New ComboItem
              PModeComboItem5.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeComboItem5.Tag = 5
              PModeControl.Items.Add(PModeComboItem5)

            Case 6 'Pmode6
              PModeComboItem6 = New ComboItem
              PModeComboItem6.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeComboItem6.Tag = 6
              PModeControl.Items.Add(PModeComboItem6)

            Case 7 'Pmode7
              PModeComboItem7 = New ComboItem
              PModeComboItem7.Tag = 7
              PModeComboItem7.Text = CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).TableDesc(j)
              PModeControl.Items.Add(PModeComboItem7)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(PModeControl)
          Controls.Add(PModeLabel)
          PModeControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          PModeLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          PModeLabel.Text = My.Resources.Resources.sParallelClocking
          AddHandler PModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        PModeControl.SelectedIndex = CInt(CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("PMode"), IMcCaptDevAttribute2).Min) 'PModeEntry

        'Update top
        lsTop += PModeControl.Height + 6

        'Set control tips
        SetSuperToolTip(PModeControl, My.Resources.Resources.sParallelClocking, Nothing, My.Resources.SuperToolTips.sParallelClockingInfo, Nothing)

      End If

      'Clear Mode Control
      If m_CaptAttrs.IsSupported("ClearMode") = 1 Then
        ' Clear mode list. With Min 0 and Max 7 it builds eight items in value order, and a
        ' current value of 5 gives SelectedIndex 5 - 0 = 5, the item tagged 5.
        If ClearModeControl Is Nothing Then
          ClearModeLabel = New LabelX
          ClearModeLabel.Size = New System.Drawing.Size(100, 21)
          ClearModeLabel.Name = "ClearModeLabel"
          ClearModeControl = New ComboBoxEx
          ClearModeControl.DisplayMember = "Text"
          ClearModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          ClearModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          ClearModeControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ClearModeControl.FormattingEnabled = True
          ClearModeControl.Name = "ClearModeControl"
          ClearModeControl.Size = New System.Drawing.Size(188, 21)
          ClearModeControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_ClearModeAttrID = CType(CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ClearModeControl.Tag = m_ClearModeAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        ' Each rebuild discards the previous items, including the selected one. The selection is
        ' therefore always reapplied below from the device's current value, never kept from
        ' before.
        ClearModeControl.Items.Clear()
        For j = CInt(CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 '0
              ClearModeComboItem0 = New ComboItem
              ClearModeComboItem0.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeComboItem0.Tag = 0
              ClearModeControl.Items.Add(ClearModeComboItem0)

            Case 1 '1
              ClearModeComboItem1 = New ComboItem
              ClearModeComboItem1.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeComboItem1.Tag = 1
              ClearModeControl.Items.Add(ClearModeComboItem1)

            Case 2 '2
              ClearModeComboItem2 = New ComboItem
              ClearModeComboItem2.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeComboItem2.Tag = 2
              ClearModeControl.Items.Add(ClearModeComboItem2)

            Case 3 '3
              ClearModeComboItem3 = New ComboItem
              ClearModeComboItem3.Tag = 3
              ClearModeComboItem3.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeControl.Items.Add(ClearModeComboItem3)

            Case 4 '4
              ClearModeComboItem4 = New ComboItem
              ClearModeComboItem4.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeComboItem4.Tag = 4
              ClearModeControl.Items.Add(ClearModeComboItem4)

            Case 5 '5
              ClearModeComboItem5 = New ComboItem
              ClearModeComboItem5.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeComboItem5.Tag = 5
              ClearModeControl.Items.Add(ClearModeComboItem5)

            Case 6 '6
              ClearModeComboItem6 = New ComboItem
              ClearModeComboItem6.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeComboItem6.Tag = 6
              ClearModeControl.Items.Add(ClearModeComboItem6)

            Case 7 '7
              ClearModeComboItem7 = New ComboItem
              ClearModeComboItem7.Tag = 7
              ClearModeComboItem7.Text = CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).TableDesc(j)
              ClearModeControl.Items.Add(ClearModeComboItem7)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(ClearModeControl)
          Controls.Add(ClearModeLabel)
          ClearModeControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          ClearModeLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          ClearModeLabel.Text = My.Resources.Resources.sClearMode
          AddHandler ClearModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        ClearModeControl.SelectedIndex = CInt(CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("ClearMode"), IMcCaptDevAttribute2).Min) 'ClearModeEntry

        'Update top
        lsTop += ClearModeControl.Height + 6

        'Set control tips
        SetSuperToolTip(ClearModeControl, My.Resources.Resources.sClearMode, Nothing, My.Resources.SuperToolTips.sClearModeInfo, Nothing)

      End If

      'Shutter Mode Control
      If m_CaptAttrs.IsSupported("ShutterOpenMode") = 1 Then
        ' This list is shared with the "ShutterMode" block further down, which fills the same
        ' ShutterModeControl, ShutterModeLabel and m_ShutterModeAttrID. This block runs when
        ' "ShutterOpenMode" is supported, and the later block runs only when it is not. At most
        ' one of the two touches the control in any call.
        If ShutterModeControl Is Nothing Then
          ShutterModeLabel = New LabelX
          ShutterModeLabel.Size = New System.Drawing.Size(100, 21)
          ShutterModeLabel.Name = "ShutterModeLabel"
          ShutterModeControl = New ComboBoxEx
          ShutterModeControl.DisplayMember = "Text"
          ShutterModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          ShutterModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          ShutterModeControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ShutterModeControl.FormattingEnabled = True
          ShutterModeControl.Name = "ShutterModeControl"
          ShutterModeControl.Size = New System.Drawing.Size(188, 21)
          ShutterModeControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_ShutterModeAttrID = CType(CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ShutterModeControl.Tag = m_ShutterModeAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        ' The list is rebuilt from the "ShutterOpenMode" attribute. Its text comes from that
        ' attribute's TableDesc, and values outside 0 to 7 add no item.
        ShutterModeControl.Items.Clear()
        For j = CInt(CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'mode0
              ShutterModeComboItem0 = New ComboItem
              ShutterModeComboItem0.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem0.Tag = 0
              ShutterModeControl.Items.Add(ShutterModeComboItem0)

            Case 1 'mode1
              ShutterModeComboItem1 = New ComboItem
              ShutterModeComboItem1.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem1.Tag = 1
              ShutterModeControl.Items.Add(ShutterModeComboItem1)

            Case 2 'mode2
              ShutterModeComboItem2 = New ComboItem
              ShutterModeComboItem2.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem2.Tag = 2
              ShutterModeControl.Items.Add(ShutterModeComboItem2)

            Case 3 'mode3
              ShutterModeComboItem3 = New ComboItem
              ShutterModeComboItem3.Tag = 3
              ShutterModeComboItem3.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeControl.Items.Add(ShutterModeComboItem3)

            Case 4 'mode4
              ShutterModeComboItem4 = New ComboItem
              ShutterModeComboItem4.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem4.Tag = 4
              ShutterModeControl.Items.Add(ShutterModeComboItem4)

            Case 5 'mode5
              ShutterModeComboItem5 = New ComboItem
              ShutterModeComboItem5.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem5.Tag = 5
              ShutterModeControl.Items.Add(ShutterModeComboItem5)

            Case 6 'mode6
              ShutterModeComboItem6 = New ComboItem
              ShutterModeComboItem6.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem6.Tag = 6
              ShutterModeControl.Items.Add(ShutterModeComboItem6)

            Case 7 'mode7
              ShutterModeComboItem7 = New ComboItem
              ShutterModeComboItem7.Tag = 7
              ShutterModeComboItem7.Text = CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeControl.Items.Add(ShutterModeComboItem7)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(ShutterModeControl)
          Controls.Add(ShutterModeLabel)
          ShutterModeControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          ShutterModeLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          ShutterModeLabel.Text = My.Resources.Resources.sShutterMode
          AddHandler ShutterModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        ShutterModeControl.SelectedIndex = CInt(CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("ShutterOpenMode"), IMcCaptDevAttribute2).Min) 'ShutterModeEntry

        'Update top
        lsTop += ShutterModeControl.Height + 6

        'Set control tips
        SetSuperToolTip(ShutterModeControl, My.Resources.Resources.sShutterMode, Nothing, My.Resources.SuperToolTips.sShutterModeInfo, Nothing)

      End If

      'Shutter Control
      If m_CaptAttrs.IsSupported("ShutterState") = 1 Then
        ' The shutter-state list follows the same steps, keyed by "ShutterState". Its label and
        ' tooltip use the shutter-command resource strings.
        If ShutterStateControl Is Nothing Then
          ShutterStateLabel = New LabelX
          ShutterStateLabel.Size = New System.Drawing.Size(100, 21)
          ShutterStateLabel.Name = "ShutterStateLabel"
          ShutterStateControl = New ComboBoxEx
          ShutterStateControl.DisplayMember = "Text"
          ShutterStateControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          ShutterStateControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          ShutterStateControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ShutterStateControl.FormattingEnabled = True
          ShutterStateControl.Name = "ShutterStateControl"
          ShutterStateControl.Size = New System.Drawing.Size(188, 21)
          ShutterStateControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_ShutterStateAttrID = CType(CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ShutterStateControl.Tag = m_ShutterStateAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        ShutterStateControl.Items.Clear()
        For j = CInt(CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'state0
              ShutterStateComboItem0 = New ComboItem
              ShutterStateComboItem0.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateComboItem0.Tag = 0
              ShutterStateControl.Items.Add(ShutterStateComboItem0)

            Case 1 'state1
              ShutterStateComboItem1 = New ComboItem
              ShutterStateComboItem1.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateComboItem1.Tag = 1
              ShutterStateControl.Items.Add(ShutterStateComboItem1)

            Case 2 'state2
              ShutterStateComboItem2 = New ComboItem
              ShutterStateComboItem2.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateComboItem2.Tag = 2
              ShutterStateControl.Items.Add(ShutterStateComboItem2)

            Case 3 'state3
              ShutterStateComboItem3 = New ComboItem
              ShutterStateComboItem3.Tag = 3
              ShutterStateComboItem3.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateControl.Items.Add(ShutterStateComboItem3)

            Case 4 'state4
              ShutterStateComboItem4 = New ComboItem
              ShutterStateComboItem4.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateComboItem4.Tag = 4
              ShutterStateControl.Items.Add(ShutterStateComboItem4)

            Case 5 'state5
              ShutterStateComboItem5 = New ComboItem
              ShutterStateComboItem5.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateComboItem5.Tag = 5
              ShutterStateControl.Items.Add(ShutterStateComboItem5)

            Case 6 'state6
              ShutterStateComboItem6 = New ComboItem
              ShutterStateComboItem6.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateComboItem6.Tag = 6
              ShutterStateControl.Items.Add(ShutterStateComboItem6)

            Case 7 'state7
              ShutterStateComboItem7 = New ComboItem
              ShutterStateComboItem7.Tag = 7
              ShutterStateComboItem7.Text = CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterStateControl.Items.Add(ShutterStateComboItem7)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(ShutterStateControl)
          Controls.Add(ShutterStateLabel)
          ShutterStateControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          ShutterStateLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          ShutterStateLabel.Text = My.Resources.Resources.sShutterCommand
          AddHandler ShutterStateControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        ShutterStateControl.SelectedIndex = CInt(CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("ShutterState"), IMcCaptDevAttribute2).Min) 'ShutterStateEntry

        'Update top
        lsTop += ShutterStateControl.Height + 6

        'Set control tips
        SetSuperToolTip(ShutterStateControl, My.Resources.Resources.sShutterCommand, Nothing, My.Resources.SuperToolTips.sShutterCommandInfo, Nothing)

      End If

      'Clear Cycles Control
      If m_CaptAttrs.IsSupported("ClearCycles") = 1 Then

        ' Slider groups are built differently from the other rows. ctlCaptSliderGroup.Initialize
        ' receives the shared application, capture and attribute objects plus the attribute ID,
        ' and its Boolean result decides whether the group is kept. On False the field is reset to
        ' Nothing, so the next call tries to create the group again.
        If ClearCyclesControl Is Nothing Then

          ClearCyclesControl = New ctlCaptSliderGroup

          'Set param ID
          m_ClearCyclesAttrID = CType(CType(m_CaptAttrs("ClearCycles"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)

          ' After the ID come the arguments False, the value type "Integer", -1, Nothing, False
          ' and False. Only the type string differs from the temperature call, which passes
          ' "Double".
          If ClearCyclesControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs,
                                           m_ClearCyclesAttrID, False, "Integer", -1, Nothing, False, False) Then
            ' The group is added only after Initialize succeeds, so a group that failed to
            ' initialize never becomes a child of the panel.
            Controls.Add(ClearCyclesControl)
            ' The group spans the row from x 0 with a width of 298, ending next to the 297 right
            ' edge used elsewhere. Its slider label width of 106 puts the slider close to the 109
            ' column where the lists start.
            ClearCyclesControl.Location = New Drawing.Point(0, lsTop)
            ClearCyclesControl.Size = New System.Drawing.Size(298, 24)
            ClearCyclesControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            ClearCyclesControl.sldControl.LabelWidth = 106

            ClearCyclesControl.sldControl.Text = My.Resources.Resources.sClearCycles

          Else
            ClearCyclesControl = Nothing
          End If

        End If

        'Skip if control refresh error
        If ClearCyclesControl Is Nothing Then GoTo NextSkip

        ' Called on every pass, for new and reused groups alike. This block reads no value from
        ' m_CaptAttrs itself; updating the group is left to this call.
        ClearCyclesControl.RefreshControl()

        'Update top
        lsTop += ClearCyclesControl.Height + 6

        'Set control tips
        SetSuperToolTip(ClearCyclesControl.sldControl, My.Resources.Resources.sClearCycles, Nothing,
                        My.Resources.SuperToolTips.sClearCyclesInfo, Nothing)
        SetSuperToolTip(ClearCyclesControl.nudControl, My.Resources.Resources.sClearCycles, Nothing,
                        My.Resources.SuperToolTips.sClearCyclesInfo, Nothing)

      End If

' Jump target used when no clear-cycles group exists. Arriving here by GoTo skips the
' RefreshControl call, the lsTop increase and both tooltips, so the missing row takes no vertical
' space.
NextSkip:
      'Temperature Control
      If m_CaptAttrs.IsSupported("Temperature") = 1 Then

        ' A temperature group is created only when the range has width. With Max equal to or below
        ' Min no group is made, the field stays Nothing, and the GoTo below skips the row. Because
        ' this test sits inside the Nothing check, it is repeated on every call until a group
        ' exists.
        If TemperatureControl Is Nothing Then

          If CType(m_CaptAttrs("Temperature"), IMcCaptDevAttribute2).Max > CType(m_CaptAttrs("Temperature"), IMcCaptDevAttribute2).Min Then

            TemperatureControl = New ctlCaptSliderGroup

            'Set param ID
            m_TemperatureAttrID = CType(CType(m_CaptAttrs("Temperature"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)

            If TemperatureControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_TemperatureAttrID, False, "Double", -1, Nothing, False, False) Then
              Controls.Add(TemperatureControl)
              TemperatureControl.Location = New Drawing.Point(0, lsTop)
              TemperatureControl.Size = New System.Drawing.Size(298, 24)
              TemperatureControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
              TemperatureControl.sldControl.LabelWidth = 106

              TemperatureControl.sldControl.Text = My.Resources.Resources.sTemperature

            Else
              ' Resetting the field on failure lets the Nothing check above retry creation on the
              ' next call.
              TemperatureControl = Nothing
            End If

          End If

        End If

        'Skip if control refresh error
        If TemperatureControl Is Nothing Then GoTo NextSkip2

        ' Each pass refreshes the group before its height is added to lsTop.
        TemperatureControl.RefreshControl()

        'Update top
        lsTop += TemperatureControl.Height + 6

        'Set control tips
        SetSuperToolTip(TemperatureControl.sldControl, My.Resources.Resources.sTemperature, Nothing,
                        My.Resources.SuperToolTips.sTemperatureInfo, Nothing)
        SetSuperToolTip(TemperatureControl.nudControl, My.Resources.Resources.sTemperature, Nothing,
                        My.Resources.SuperToolTips.sTemperatureInfo, Nothing)

      End If

' Reached either after the temperature row or by GoTo when there is no temperature group. The flip
' checkboxes and every later row start from lsTop as it stands here.
NextSkip2:
      'Flip horizontal
      If m_CaptAttrs.IsSupported("FlipHorizontal") = 1 Then
        ' Checkbox rows keep the create-once pattern but have no separate label. The box's own
        ' Text is the caption, and the row starts at x 3 with a width of 120.
        If FlipHorzControl Is Nothing Then
          FlipHorzControl = New CheckBoxX
          FlipHorzControl.Name = "FlipHorzControl"
          FlipHorzControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          FlipHorzControl.Text = My.Resources.Resources.sFlipHorizontal

          'Set param ID
          m_FlipHorzAttrID = CType(CType(m_CaptAttrs("FlipHorizontal"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ' Every checkbox in this method uses the one CheckBoxXControl_CheckedChanged handler.
          ' The attribute ID in Tag gives each box a distinct ID for that handler.
          FlipHorzControl.Tag = m_FlipHorzAttrID
          Controls.Add(FlipHorzControl)

          FlipHorzControl.Location = New System.Drawing.Point(3, lsTop)
          FlipHorzControl.Size = New System.Drawing.Size(LabelWidth + 20, 23)
          FlipHorzControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler FlipHorzControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
        End If

        ' The attribute value maps to a two-state box: 0 is unchecked and any other value is
        ' checked, so a value of 2 or -1 also shows as checked. The check state is rewritten on
        ' every call, after the handler was attached at creation.
        If CType(m_CaptAttrs("FlipHorizontal"), IMcCaptDevAttribute2).Value = 0 Then
          FlipHorzControl.Checked = False
        Else
          FlipHorzControl.Checked = True
        End If

        'Update top
        lsTop += FlipHorzControl.Height + 6

        'Set control tips
        SetSuperToolTip(FlipHorzControl, My.Resources.Resources.sFlipHorizontal, Nothing,
        My.Resources.SuperToolTips.sFlipHorizontalInfo, Nothing)

      End If

      'Flip Vertical
      If m_CaptAttrs.IsSupported("FlipVertical") = 1 Then
        ' Vertical flip repeats the horizontal-flip steps with its own attribute key and its own
        ' ID field.
        If FlipVertControl Is Nothing Then
          FlipVertControl = New CheckBoxX
          FlipVertControl.Name = "FlipVertControl"
          FlipVertControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          FlipVertControl.Text = My.Resources.Resources.sFlipVertical

          'Set param ID
          m_FlipVertAttrID = CType(CType(m_CaptAttrs("FlipVertical"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          FlipVertControl.Tag = m_FlipVertAttrID
          Controls.Add(FlipVertControl)

          FlipVertControl.Location = New System.Drawing.Point(3, lsTop)
          FlipVertControl.Size = New System.Drawing.Size(LabelWidth + 20, 23)
          FlipVertControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler FlipVertControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
        End If

        If CType(m_CaptAttrs("FlipVertical"), IMcCaptDevAttribute2).Value = 0 Then
          FlipVertControl.Checked = False
        Else
          FlipVertControl.Checked = True
        End If

        'Update top
        lsTop += FlipVertControl.Height + 6

        'Set control tips
        SetSuperToolTip(FlipVertControl, My.Resources.Resources.sFlipVertical, Nothing,
                        My.Resources.SuperToolTips.sFlipVerticalInfo, Nothing)

      End If

      'Readout speed Control
      If m_CaptAttrs.IsSupported("ReadoutSpeed") = 1 Then
        ' Readout speed list with cases 0 to 7. Its key, "ReadoutSpeed", is a different attribute
        ' from the readout-port list's "ReadOutPort", and it has its own controls.
        If ReadoutSpeedControl Is Nothing Then
          ReadoutSpeedLabel = New LabelX
          ReadoutSpeedLabel.Size = New System.Drawing.Size(100, 21)
          ReadoutSpeedLabel.Name = "ReadoutSpeedLabel"
          ReadoutSpeedControl = New ComboBoxEx
          ReadoutSpeedControl.DisplayMember = "Text"
          ReadoutSpeedControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          ReadoutSpeedControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          ReadoutSpeedControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ReadoutSpeedControl.FormattingEnabled = True
          ReadoutSpeedControl.Name = "ReadoutSpeedControl"
          ReadoutSpeedControl.Size = New System.Drawing.Size(188, 21)
          ReadoutSpeedControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_ReadoutSpeedAttrID = CType(CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ReadoutSpeedControl.Tag = m_ReadoutSpeedAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        ReadoutSpeedControl.Items.Clear()
        ' With Min 2 and Max 4, the loop builds three items tagged 2, 3 and 4 at positions 0 to 2.
        ' A current value of 4 then gives SelectedIndex 4 - 2 = 2, the item tagged 4.
        For j = CInt(CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'readoutmode0
              ReadoutSpeedComboItem0 = New ComboItem
              ReadoutSpeedComboItem0.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedComboItem0.Tag = 0
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem0)

            Case 1 'readoutmode1
              ReadoutSpeedComboItem1 = New ComboItem
              ReadoutSpeedComboItem1.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedComboItem1.Tag = 1
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem1)

            Case 2 'readoutmode2
              ReadoutSpeedComboItem2 = New ComboItem
              ReadoutSpeedComboItem2.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedComboItem2.Tag = 2
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem2)

            Case 3 'readoutmode3
              ReadoutSpeedComboItem3 = New ComboItem
              ReadoutSpeedComboItem3.Tag = 3
              ReadoutSpeedComboItem3.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem3)

            Case 4 'readoutmode4
              ReadoutSpeedComboItem4 = New ComboItem
              ReadoutSpeedComboItem4.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedComboItem4.Tag = 4
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem4)

            Case 5 'readoutmode5
              ReadoutSpeedComboItem5 = New ComboItem
              ReadoutSpeedComboItem5.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedComboItem5.Tag = 5
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem5)

            Case 6 'readoutmode6
              ReadoutSpeedComboItem6 = New ComboItem
              ReadoutSpeedComboItem6.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedComboItem6.Tag = 6
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem6)

            Case 7 'readoutmode7
              ReadoutSpeedComboItem7 = New ComboItem
              ReadoutSpeedComboItem7.Tag = 7
              ReadoutSpeedComboItem7.Text = CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).TableDesc(j)
              ReadoutSpeedControl.Items.Add(ReadoutSpeedComboItem7)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(ReadoutSpeedControl)
          Controls.Add(ReadoutSpeedLabel)
          ReadoutSpeedControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          ReadoutSpeedLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          ReadoutSpeedLabel.Text = My.Resources.Resources.sReadoutSpeed
          AddHandler ReadoutSpeedControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        ReadoutSpeedControl.SelectedIndex = CInt(CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("ReadoutSpeed"), IMcCaptDevAttribute2).Min) 'ReadoutSpeedEntry

        'Update top
        lsTop += ReadoutSpeedControl.Height + 6

        'Set control tips
        SetSuperToolTip(ReadoutSpeedControl, My.Resources.Resources.sReadoutSpeed, Nothing, My.Resources.SuperToolTips.sReadoutSpeedInfo, Nothing)

      End If

      'Shutter Mode Control
      If m_CaptAttrs.IsSupported("ShutterMode") = 1 AndAlso m_CaptAttrs.IsSupported("ShutterOpenMode") <> 1 Then
        ' Fallback for a device that reports "ShutterMode" but not "ShutterOpenMode", using the
        ' same control fields as the earlier shutter-mode block. If the control already exists
        ' from an earlier call, it is only refilled from "ShutterMode". m_ShutterModeAttrID and
        ' the Tag are set only when the control is created here, so a reused control keeps the ID
        ' it was given at creation.
        If ShutterModeControl Is Nothing Then
          ShutterModeLabel = New LabelX
          ShutterModeLabel.Size = New System.Drawing.Size(100, 21)
          ShutterModeLabel.Name = "ShutterModeLabel"
          ShutterModeControl = New ComboBoxEx
          ShutterModeControl.DisplayMember = "Text"
          ShutterModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          ShutterModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          ShutterModeControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ShutterModeControl.FormattingEnabled = True
          ShutterModeControl.Name = "ShutterModeControl"
          ShutterModeControl.Size = New System.Drawing.Size(188, 21)
          ShutterModeControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_ShutterModeAttrID = CType(CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ShutterModeControl.Tag = m_ShutterModeAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        ' The list is refilled from the "ShutterMode" attribute's range and descriptions, with the
        ' same 0 to 7 cases as the earlier block.
        ShutterModeControl.Items.Clear()
        For j = CInt(CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'mode0
              ShutterModeComboItem0 = New ComboItem
              ShutterModeComboItem0.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem0.Tag = 0
              ShutterModeControl.Items.Add(ShutterModeComboItem0)

            Case 1 'mode1
              ShutterModeComboItem1 = New ComboItem
              ShutterModeComboItem1.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem1.Tag = 1
              ShutterModeControl.Items.Add(ShutterModeComboItem1)

            Case 2 'mode2
              ShutterModeComboItem2 = New ComboItem
              ShutterModeComboItem2.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem2.Tag = 2
              ShutterModeControl.Items.Add(ShutterModeComboItem2)

            Case 3 'mode3
              ShutterModeComboItem3 = New ComboItem
              ShutterModeComboItem3.Tag = 3
              ShutterModeComboItem3.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeControl.Items.Add(ShutterModeComboItem3)

            Case 4 'mode4
              ShutterModeComboItem4 = New ComboItem
              ShutterModeComboItem4.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem4.Tag = 4
              ShutterModeControl.Items.Add(ShutterModeComboItem4)

            Case 5 'mode5
              ShutterModeComboItem5 = New ComboItem
              ShutterModeComboItem5.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem5.Tag = 5
              ShutterModeControl.Items.Add(ShutterModeComboItem5)

            Case 6 'mode6
              ShutterModeComboItem6 = New ComboItem
              ShutterModeComboItem6.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeComboItem6.Tag = 6
              ShutterModeControl.Items.Add(ShutterModeComboItem6)

            Case 7 'mode7
              ShutterModeComboItem7 = New ComboItem
              ShutterModeComboItem7.Tag = 7
              ShutterModeComboItem7.Text = CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).TableDesc(j)
              ShutterModeControl.Items.Add(ShutterModeComboItem7)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(ShutterModeControl)
          Controls.Add(ShutterModeLabel)
          ShutterModeControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          ShutterModeLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          ShutterModeLabel.Text = My.Resources.Resources.sShutterMode
          AddHandler ShutterModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        ShutterModeControl.SelectedIndex = CInt(CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("ShutterMode"), IMcCaptDevAttribute2).Min) 'ShutterModeEntry

        'Update top
        lsTop += ShutterModeControl.Height + 6

        'Set control tips
        SetSuperToolTip(ShutterModeControl, My.Resources.Resources.sShutterMode, Nothing, My.Resources.SuperToolTips.sShutterModeInfo, Nothing)

      End If

      'Cooler Control
      If m_CaptAttrs.IsSupported("Cooler") = 1 Then
        ' Cooler checkbox, 120 wide at x 3. Its state comes from the "Cooler" value, with 0 as off
        ' and anything else as on.
        If CoolerControl Is Nothing Then
          CoolerControl = New CheckBoxX
          CoolerControl.Name = "CoolerControl"
          CoolerControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          CoolerControl.Text = My.Resources.Resources.sCooling

          'Set param ID
          m_CoolerAttrID = CType(CType(m_CaptAttrs("Cooler"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          CoolerControl.Tag = m_CoolerAttrID

          Controls.Add(CoolerControl)

          CoolerControl.Location = New System.Drawing.Point(3, lsTop)
          CoolerControl.Size = New System.Drawing.Size(LabelWidth + 20, 23)
          CoolerControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler CoolerControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
        End If

        'Cooler state
        If CType(m_CaptAttrs("Cooler"), IMcCaptDevAttribute2).Value = 0 Then
          CoolerControl.Checked = False
        Else
          CoolerControl.Checked = True
        End If

        'Update top
        lsTop += CoolerControl.Height + 6

        'Set control tips
        SetSuperToolTip(CoolerControl, My.Resources.Resources.sCooling, Nothing,
                        My.Resources.SuperToolTips.sCoolingInfo, Nothing)

      End If

      'Blackout Control
      If m_CaptAttrs.IsSupported("Blackout") = 1 Then

        ' Blackout checkbox, built the same way as the cooler box and keyed by "Blackout".
        If BlackoutControl Is Nothing Then
          BlackoutControl = New CheckBoxX
          BlackoutControl.Name = "BlackoutControl"
          BlackoutControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          BlackoutControl.Text = My.Resources.Resources.sBlackout

          'Set param ID
          m_BlackoutAttrID = CType(CType(m_CaptAttrs("Blackout"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          BlackoutControl.Tag = m_BlackoutAttrID

          Controls.Add(BlackoutControl)

          BlackoutControl.Location = New System.Drawing.Point(3, lsTop)
          BlackoutControl.Size = New System.Drawing.Size(LabelWidth + 20, 23)
          BlackoutControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler BlackoutControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged

        End If

        'Blackout Control
        If CType(m_CaptAttrs("Blackout"), IMcCaptDevAttribute2).Value = 0 Then
          BlackoutControl.Checked = False
        Else
          BlackoutControl.Checked = True
        End If

        'Update top
        lsTop += BlackoutControl.Height + 6

        'Set control tips
        SetSuperToolTip(BlackoutControl, My.Resources.Resources.sBlackout, Nothing,
                        My.Resources.SuperToolTips.sBlackoutInfo, Nothing)

      End If

      'HighSensitivityMode Control
      If m_CaptAttrs.IsSupported("HighSensitivityMode") = 1 Then

        ' High-sensitivity checkbox. It differs from the other checkboxes only in its width.
        If HighSensitivityModeControl Is Nothing Then
          HighSensitivityModeControl = New CheckBoxX
          HighSensitivityModeControl.Name = "HighSensitivityModeControl"
          HighSensitivityModeControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          HighSensitivityModeControl.Text = My.Resources.Resources.sHighSensitivityMode

          'Set param ID
          m_HighSensitivityModeAttrID = CType(CType(m_CaptAttrs("HighSensitivityMode"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          HighSensitivityModeControl.Tag = m_HighSensitivityModeAttrID

          Controls.Add(HighSensitivityModeControl)

          HighSensitivityModeControl.Location = New System.Drawing.Point(3, lsTop)
          ' The width is 150 rather than the 120 used by the other checkboxes. The right anchor
          ' stretches the box with the panel either way.
          HighSensitivityModeControl.Size = New System.Drawing.Size(150, 23)
          HighSensitivityModeControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler HighSensitivityModeControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
        End If

        'HighSensitivityMode control
        If CType(m_CaptAttrs("HighSensitivityMode"), IMcCaptDevAttribute2).Value = 0 Then
          HighSensitivityModeControl.Checked = False
        Else
          HighSensitivityModeControl.Checked = True
        End If

        'Update top
        lsTop += HighSensitivityModeControl.Height + 6

        'Set control tips
        SetSuperToolTip(HighSensitivityModeControl, My.Resources.Resources.sHighSensitivityMode, Nothing, My.Resources.SuperToolTips.sHighSensitivityModeInfo, Nothing)

      End If

      'SyncB Control
      If m_CaptAttrs.IsSupported("SyncB") = 1 Then
        ' SyncB list. Only values 0 to 3 have cases, the same limit as the readout-port and
        ' speed-table lists.
        If SyncBControl Is Nothing Then
          SyncBLabel = New LabelX
          SyncBLabel.Size = New System.Drawing.Size(100, 21)
          SyncBLabel.Name = "SyncBLabel"
          SyncBControl = New ComboBoxEx
          SyncBControl.DisplayMember = "Text"
          SyncBControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          SyncBControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          SyncBControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          SyncBControl.FormattingEnabled = True
          SyncBControl.Name = "SyncBControl"
          SyncBControl.Size = New System.Drawing.Size(188, 21)
          SyncBControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_SyncBAttrID = CType(CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          SyncBControl.Tag = m_SyncBAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        SyncBControl.Items.Clear()
        ' With Min 0 and Max 1, the list holds two items, and a current value of 0 selects the
        ' first one, tagged 0.
        For j = CInt(CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'sync0
              SyncBComboItem0 = New ComboItem
              SyncBComboItem0.Text = CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).TableDesc(j)
              SyncBComboItem0.Tag = 0
              SyncBControl.Items.Add(SyncBComboItem0)

            Case 1 'sync1
              SyncBComboItem1 = New ComboItem
              SyncBComboItem1.Text = CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).TableDesc(j)
              SyncBComboItem1.Tag = 1
              SyncBControl.Items.Add(SyncBComboItem1)

            Case 2 'sync2
              SyncBComboItem2 = New ComboItem
              SyncBComboItem2.Text = CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).TableDesc(j)
              SyncBComboItem2.Tag = 2
              SyncBControl.Items.Add(SyncBComboItem2)

            Case 3 'sync3
              SyncBComboItem3 = New ComboItem
              SyncBComboItem3.Tag = 3
              SyncBComboItem3.Text = CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).TableDesc(j)
              SyncBControl.Items.Add(SyncBComboItem3)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(SyncBControl)
          Controls.Add(SyncBLabel)
          SyncBControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          SyncBLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          SyncBLabel.Text = My.Resources.Resources.sSyncB
          AddHandler SyncBControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        SyncBControl.SelectedIndex = CInt(CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("SyncB"), IMcCaptDevAttribute2).Min) 'SyncBEntry

        'Update top
        lsTop += SyncBControl.Height + 6

        'Set control tips
        SetSuperToolTip(SyncBControl, My.Resources.Resources.sSyncB, Nothing, My.Resources.SuperToolTips.sSyncBInfo, Nothing)

      End If

      'FilterExposure Control
      If m_CaptAttrs.IsSupported("FilterExposure") = 1 Then
        ' Filter exposure list with cases 0 to 3. A separate filter-exposure mode list, built the
        ' same way, follows it.
        If FilterExposureControl Is Nothing Then
          FilterExposureLabel = New LabelX
          FilterExposureLabel.Size = New System.Drawing.Size(100, 21)
          FilterExposureLabel.Name = "FilterExposureLabel"
          FilterExposureControl = New ComboBoxEx
          FilterExposureControl.DisplayMember = "Text"
          FilterExposureControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          FilterExposureControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          FilterExposureControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          FilterExposureControl.FormattingEnabled = True
          FilterExposureControl.Name = "FilterExposureControl"
          FilterExposureControl.Size = New System.Drawing.Size(188, 21)
          FilterExposureControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_FilterExposureAttrID = CType(CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          FilterExposureControl.Tag = m_FilterExposureAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        FilterExposureControl.Items.Clear()
        For j = CInt(CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'filter0
              FilterExposureComboItem0 = New ComboItem
              FilterExposureComboItem0.Text = CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureComboItem0.Tag = 0
              FilterExposureControl.Items.Add(FilterExposureComboItem0)

            Case 1 'filter1
              FilterExposureComboItem1 = New ComboItem
              FilterExposureComboItem1.Text = CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureComboItem1.Tag = 1
              FilterExposureControl.Items.Add(FilterExposureComboItem1)

            Case 2 'filter2
              FilterExposureComboItem2 = New ComboItem
              FilterExposureComboItem2.Text = CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureComboItem2.Tag = 2
              FilterExposureControl.Items.Add(FilterExposureComboItem2)

            Case 3 'filter3
              FilterExposureComboItem3 = New ComboItem
              FilterExposureComboItem3.Tag = 3
              FilterExposureComboItem3.Text = CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureControl.Items.Add(FilterExposureComboItem3)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(FilterExposureControl)
          Controls.Add(FilterExposureLabel)
          FilterExposureControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          FilterExposureLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          FilterExposureLabel.Text = My.Resources.Resources.sFilterExposure
          AddHandler FilterExposureControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        FilterExposureControl.SelectedIndex = CInt(CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("FilterExposure"), IMcCaptDevAttribute2).Min) 'FilterExposureEntry

        'Update top
        lsTop += FilterExposureControl.Height + 6

        'Set control tips
        SetSuperToolTip(FilterExposureControl, My.Resources.Resources.sFilterExposure, Nothing, My.Resources.SuperToolTips.sFilterExposureInfo, Nothing)

      End If

      'FilterExposureMode Control
      If m_CaptAttrs.IsSupported("FilterExposureMode") = 1 Then
        ' Filter exposure mode list with its own key and cases 0 to 3. Values of 4 and above in
        ' its range add no item.
        If FilterExposureModeControl Is Nothing Then
          FilterExposureModeLabel = New LabelX
          FilterExposureModeLabel.Size = New System.Drawing.Size(100, 21)
          FilterExposureModeLabel.Name = "FilterExposureModeLabel"
          FilterExposureModeControl = New ComboBoxEx
          FilterExposureModeControl.DisplayMember = "Text"
          FilterExposureModeControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
          FilterExposureModeControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
          FilterExposureModeControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          FilterExposureModeControl.FormattingEnabled = True
          FilterExposureModeControl.Name = "FilterExposureModeControl"
          FilterExposureModeControl.Size = New System.Drawing.Size(188, 21)
          FilterExposureModeControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_FilterExposureModeAttrID = CType(CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          FilterExposureModeControl.Tag = m_FilterExposureModeAttrID

          NewCtrl = True
        Else
          NewCtrl = False
        End If

        FilterExposureModeControl.Items.Clear()
        For j = CInt(CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).Min) To CInt(CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).Max)
          Select Case j

            Case 0 'mode0
              FilterExposureModeComboItem0 = New ComboItem
              FilterExposureModeComboItem0.Text = CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureModeComboItem0.Tag = 0
              FilterExposureModeControl.Items.Add(FilterExposureModeComboItem0)

            Case 1 'mode1
              FilterExposureModeComboItem1 = New ComboItem
              FilterExposureModeComboItem1.Text = CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureModeComboItem1.Tag = 1
              FilterExposureModeControl.Items.Add(FilterExposureModeComboItem1)

            Case 2 'mode2
              FilterExposureModeComboItem2 = New ComboItem
              FilterExposureModeComboItem2.Text = CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureModeComboItem2.Tag = 2
              FilterExposureModeControl.Items.Add(FilterExposureModeComboItem2)

            Case 3 'mode3
              FilterExposureModeComboItem3 = New ComboItem
              FilterExposureModeComboItem3.Tag = 3
              FilterExposureModeComboItem3.Text = CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).TableDesc(j)
              FilterExposureModeControl.Items.Add(FilterExposureModeComboItem3)

          End Select

        Next

        If NewCtrl Then
          Controls.Add(FilterExposureModeControl)
          Controls.Add(FilterExposureModeLabel)
          FilterExposureModeControl.Location = New System.Drawing.Point(LabelWidth + 9, lsTop + 3)
          FilterExposureModeLabel.Location = New System.Drawing.Point(3, lsTop + 3)
          FilterExposureModeLabel.Text = My.Resources.Resources.sFilterExposureMode
          AddHandler FilterExposureModeControl.SelectedValueChanged, AddressOf ComboBoxExControl_SelectedValueChanged
        End If

        'Set value
        FilterExposureModeControl.SelectedIndex = CInt(CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).Value - CType(m_CaptAttrs("FilterExposureMode"), IMcCaptDevAttribute2).Min) 'FilterExposureModeEntry

        'Update top
        lsTop += FilterExposureModeControl.Height + 6

        'Set control tips
        SetSuperToolTip(FilterExposureModeControl, My.Resources.Resources.sFilterExposureMode, Nothing, My.Resources.SuperToolTips.sFilterExposureModeInfo, Nothing)

      End If

      'Intensifier Gain Control
      If m_CaptAttrs.IsSupported("IntensifierGain") = 1 Then

        ' Intensifier gain uses the slider-group path and passes "Integer", as clear cycles does.
        ' Unlike the other two groups, it is placed at x 3, and no size, anchor or slider label
        ' width is set here.
        If IntensifierGainControl Is Nothing Then

          IntensifierGainControl = New ctlCaptSliderGroup

          'Set param ID
          m_IntensifierGainAttrID = CType(CType(m_CaptAttrs("IntensifierGain"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)

          If IntensifierGainControl.Initialize(m_App, m_CaptControls, m_Capture, m_CaptDevice, m_CaptAttrs, m_IntensifierGainAttrID, False, "Integer", -1, Nothing, False, False) Then
            Controls.Add(IntensifierGainControl)
            IntensifierGainControl.Location = New Drawing.Point(3, lsTop)

            IntensifierGainControl.sldControl.Text = My.Resources.Resources.sIntensifierGain

          Else
            IntensifierGainControl = Nothing
          End If
        End If

        'Skip if control refresh error
        If IntensifierGainControl Is Nothing Then GoTo NextSkip4

        ' Runs for new and reused groups alike, before the row height is added to lsTop.
        IntensifierGainControl.RefreshControl()

        'Update top
        lsTop += IntensifierGainControl.Height + 6

        'Set control tips
        SetSuperToolTip(IntensifierGainControl.sldControl, My.Resources.Resources.sIntensifierGain, Nothing, My.Resources.SuperToolTips.sIntensifierGainInfo, Nothing)
        SetSuperToolTip(IntensifierGainControl.nudControl, My.Resources.Resources.sIntensifierGain, Nothing, My.Resources.SuperToolTips.sIntensifierGainInfo, Nothing)

      End If

' Jump target used when the intensifier gain group does not exist. The fan checkbox then takes the
' row the group would have used.
NextSkip4:
      'Fan Control
      If m_CaptAttrs.IsSupported("FanControl") = 1 Then
        ' Fan checkbox, built with the same steps as the other checkboxes and keyed by
        ' "FanControl".
        If FanControlControl Is Nothing Then
          FanControlControl = New CheckBoxX
          FanControlControl.Name = "FanControlControl"
          FanControlControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          FanControlControl.Text = My.Resources.Resources.sFanControl

          'Set param ID
          m_FanControlAttrID = CType(CType(m_CaptAttrs("FanControl"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          FanControlControl.Tag = m_FanControlAttrID
          Controls.Add(FanControlControl)

          FanControlControl.Location = New System.Drawing.Point(3, lsTop)
          FanControlControl.Size = New System.Drawing.Size(LabelWidth + 20, 23)
          FanControlControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler FanControlControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
        End If

        If CType(m_CaptAttrs("FanControl"), IMcCaptDevAttribute2).Value = 0 Then
          FanControlControl.Checked = False
        Else
          FanControlControl.Checked = True
        End If

        'Update top
        lsTop += FanControlControl.Height + 6

        'Set control tips
        SetSuperToolTip(FanControlControl, My.Resources.Resources.sFanControl, Nothing,
                        My.Resources.SuperToolTips.sFanControlInfo, Nothing)

      End If

      'WS Acceleration Control
      If m_CaptAttrs.IsSupported("WS Acceleration") = 1 Then
        ' The key contains a space. The same literal is used for the support check and for every
        ' lookup below, so all of them must change together.
        If WSAccelerationControl Is Nothing Then
          WSAccelerationControl = New CheckBoxX
          ' This control's Name is "WSAcceleration", without the Control suffix that the other
          ' controls' names carry. Any code that finds controls by name must use this exact form.
          WSAccelerationControl.Name = "WSAcceleration"
          WSAccelerationControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          WSAccelerationControl.Text = My.Resources.Resources.sWSAcceleration

          'Set param ID
          m_WSAccelerationAttrID = CType(CType(m_CaptAttrs("WS Acceleration"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          WSAccelerationControl.Tag = m_WSAccelerationAttrID

          Controls.Add(WSAccelerationControl)

          WSAccelerationControl.Location = New System.Drawing.Point(3, lsTop)
          WSAccelerationControl.Size = New System.Drawing.Size(LabelWidth + 20, 23)
          WSAccelerationControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
          AddHandler WSAccelerationControl.CheckedChanged, AddressOf CheckBoxXControl_CheckedChanged
        End If

        If CType(m_CaptAttrs("WS Acceleration"), IMcCaptDevAttribute2).Value = 0 Then
          WSAccelerationControl.Checked = False
        Else
          WSAccelerationControl.Checked = True
        End If

        'Update top
        lsTop += WSAccelerationControl.Height + 6

        'Set control tips
        SetSuperToolTip(WSAccelerationControl, My.Resources.Resources.sWSAcceleration, Nothing,
                        My.Resources.SuperToolTips.sWSAccelerationInfo, Nothing)

      End If

      'Simulated Acquisition Control
      'Simulated acquisition file path
      If m_CaptAttrs.IsSupported("Image File Path") = 1 Then

        ' The simulated-image row has three parts created together. A caption label sits with a
        ' "..." button to its right, and below them a word-wrapping label shows the current path.
        ' The path label and the button both get the attribute ID in Tag; the caption does not.
        If ImageFilePathControl Is Nothing Then

          ImageFilePathControl = New LabelX
          ImageFilePathControl.Name = "ImageFilePathControl"
          ImageFilePathControl.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ' The path label starts empty. Its text is filled from the attribute on every call
          ' below, not only at creation.
          ImageFilePathControl.Text = ""
          ImageFilePathControl.WordWrap = True

          ImageFilePathButton = New ButtonX
          ImageFilePathButton.Name = "ImageFilePathButton"
          ImageFilePathButton.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ImageFilePathButton.ColorTable = eButtonColor.OrangeWithBackground
          ImageFilePathButton.Text = "..."

          ImageFilePathLabel = New LabelX
          ImageFilePathLabel.Name = "ImageFilePathLabel"
          ImageFilePathLabel.Style = Global.DevComponents.DotNetBar.eDotNetBarStyle.Office2007
          ImageFilePathLabel.Text = My.Resources.Resources.sSimImageFile
          ' Unlike the other rows, these positions are set before the controls are added to the
          ' panel. The order has no effect on where the controls end up.
          ImageFilePathLabel.Location = New System.Drawing.Point(3, lsTop)
          ImageFilePathLabel.Size = New System.Drawing.Size(268, 20)
          ImageFilePathLabel.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          ' The button sits at x 277 with a width of 20, the same right-hand slot the delay rows
          ' use for their units label. It is anchored right so it stays at the panel's edge.
          ImageFilePathButton.Location = New System.Drawing.Point(277, lsTop)
          ImageFilePathButton.Size = New System.Drawing.Size(20, 20)
          ImageFilePathButton.Anchor = AnchorStyles.Right Or AnchorStyles.Top

          ' The path text sits on a second line, at lsTop plus the caption's height plus 3, so
          ' this row is two lines tall.
          ImageFilePathControl.Location = New System.Drawing.Point(3, lsTop + ImageFilePathLabel.Height + 3)
          ImageFilePathControl.Size = New System.Drawing.Size(294, 20)
          ImageFilePathControl.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right

          'Set param ID
          m_ImageFilePathAttrID = CType(CType(m_CaptAttrs("Image File Path"), IMcCaptDevAttribute2).AttrID, mcCaptAttrIDs)
          ImageFilePathControl.Tag = m_ImageFilePathAttrID
          ImageFilePathButton.Tag = m_ImageFilePathAttrID

          Controls.Add(ImageFilePathLabel)
          Controls.Add(ImageFilePathControl)
          Controls.Add(ImageFilePathButton)

        End If

        ' The current path is looked up by the stored attribute ID rather than by name, so
        ' m_ImageFilePathAttrID must already hold the ID set at creation. The Value is shown
        ' directly as the label text.
        ImageFilePathControl.Text = CType(m_CaptAttrs(m_ImageFilePathAttrID), IMcCaptDevAttribute2).Value

        'Update top
        lsTop += ImageFilePathLabel.Height + ImageFilePathControl.Height + 6

        'Set control tips
        SetSuperToolTip(ImageFilePathButton, My.Resources.SuperToolTips.sImageFilePath, Nothing, My.Resources.SuperToolTips.sImageFilePathInfo, Nothing)
        ' The tooltip body is the path text itself, refreshed on each call, so the tooltip carries
        ' the full path string from this call.
        SetSuperToolTip(ImageFilePathControl, My.Resources.SuperToolTips.sSimImageFile, Nothing, ImageFilePathControl.Text, Nothing)

      End If

      ' Sets the title of the custom button on the grandparent container. Parent.Parent must be a
      ' McCapturePanel: CType throws InvalidCastException for any other type, and a missing Parent
      ' raises NullReferenceException. InitControls can therefore run only once the panel is
      ' placed inside that container.
      CType(CType(Parent.Parent, McCapturePanel).bxCustom, ButtonX).Text = My.Resources.Resources.cCaptCustomPanelTitle


      ' The height is the final lsTop plus 3 plus 19, and the width is kept. For example, two
      ' numeric rows 20 high give lsTop = 3 + 26 + 26 = 55, so the height becomes 55 + 22 = 77.
      ' With no supported attributes, the height is 3 + 22 = 25.
      Size = New System.Drawing.Size(Width, lsTop + 3 + 19)


      ' Layout resumes only after the final size is set, so the panel lays out once, with every
      ' added control and its new height.
      ResumeLayout()

      'Set control tips
      SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing,
                      My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)

    End Sub
#End Region

End Class
