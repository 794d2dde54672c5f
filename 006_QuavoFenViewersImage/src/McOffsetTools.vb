' Lets the user edit an X, Y and starting-frame offset through spin boxes and arrow buttons, and
' passes every edit to the application's command system. Each edit writes into m_Offset and raises
' OffsetChanged, which the control handles itself by running "Adjust.ColorComposite.SetOffset"
' with Tag(0) and Tag(1) as the inputs. Reset raises OffsetReset, which runs
' "Adjust.ColorComposite.ResetOffset" instead. Assigning Offset redraws the controls inside a
' BeginInit/EndInit guard, so that redraw does not raise OffsetChanged again. Tag must be
' indexable with at least two entries, and Tag(1) must be an McImage before Offset is assigned.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb

''' <summary>
''' Requires Tag set to "IQL input shortcut scripting string,IQL input 2"
''' In case there is Tag[1] set then the latter will be taken as reference for the input channel 2
''' </summary>
''' <remarks></remarks>
Public Class McOffsetTools
    Implements System.ComponentModel.ISupportInitialize

    ''' <summary>
    ''' True between BeginInit and EndInit, while the code itself sets control values; the spin-box
    ''' handlers check it so those assignments do not run the offset command again.
    ''' </summary>
    Protected m_bInit As Boolean
#Region "Properties"
    'Properties
    Private m_Offset As McOffset
    ''' <summary>
    ''' Setting Offset stores the value and then calls UpdateControls, which casts Tag(1) to
    ''' McImage, so Tag must be set first.
    ''' </summary>
    Public Property Offset As McOffset
        Get
            Return m_Offset
        End Get
        Set(ByVal value As McOffset)
            m_Offset = value
            UpdateControls()
        End Set
    End Property
#End Region

#Region "Events"
    'Event naming 
    Public Event OffsetChanged(ByVal sender As Object, ByVal offset As McOffset)
    Public Event OffsetReset(ByVal sender As Object)

#End Region

#Region "Methods"


    Public Sub New()
        MyBase.New()
        ' The guard covers the whole constructor, so values the designer setup gives the spin
        ' boxes are not written into m_Offset.
        BeginInit()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        lxX.Text = My.Resources.sX_
        udX.Tooltip = My.Resources.sHorizontalOffset

        lxY.Text = My.Resources.sY_
        udY.Tooltip = My.Resources.sVerticalOffset

        lxFrame.Text = My.Resources.sStartingFrame_
        udFrame.Tooltip = My.Resources.sStartingFrame

        superTooltip.SetSuperTooltip(bxLeft, New DevComponents.DotNetBar.SuperTooltipInfo("", "", My.Resources.sMoveImageLeft, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        superTooltip.SetSuperTooltip(bxRight, New DevComponents.DotNetBar.SuperTooltipInfo("", "", My.Resources.sMoveImageRight, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        superTooltip.SetSuperTooltip(bxUp, New DevComponents.DotNetBar.SuperTooltipInfo("", "", My.Resources.sMoveImageUp, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        superTooltip.SetSuperTooltip(bxDown, New DevComponents.DotNetBar.SuperTooltipInfo("", "", My.Resources.sMoveImageDown, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.System))
        superTooltip.SetSuperTooltip(bxReset, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.sReset, "", My.Resources.sResetOffsetInfo, My.Resources.reload_32, Nothing, DevComponents.DotNetBar.eTooltipColor.System))

        EndInit()
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        Me.m_bInit = True
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        Me.m_bInit = False
    End Sub

    ''' <summary>
    ''' The spin-box value is rounded to an integer by CInt before it replaces the horizontal
    ''' component.
    ''' </summary>
    Private Sub udX_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles udX.ValueChanged
        If Not m_bInit Then
            m_Offset.X = CInt(udX.Value)
            RaiseEvent OffsetChanged(Me, m_Offset)
        End If
    End Sub
    Private Sub udY_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles udY.ValueChanged
        If Not m_bInit Then
            m_Offset.Y = CInt(udY.Value)
            RaiseEvent OffsetChanged(Me, m_Offset)
        End If
    End Sub
    ''' <summary>
    ''' The arrow buttons step the offset by one: Up and Right add, Down and Left subtract. They do
    ''' not check m_bInit and do not change the spin boxes; the displayed values and button states
    ''' change only when Offset is assigned again.
    ''' </summary>
    Private Sub bxUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxUp.Click
        m_Offset.Y += 1
        RaiseEvent OffsetChanged(Me, m_Offset)
    End Sub
    Private Sub bxRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxRight.Click
        m_Offset.X += 1
        RaiseEvent OffsetChanged(Me, m_Offset)
    End Sub
    Private Sub bxDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxDown.Click
        m_Offset.Y -= 1
        RaiseEvent OffsetChanged(Me, m_Offset)
    End Sub
    Private Sub bxLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxLeft.Click
        m_Offset.X -= 1
        RaiseEvent OffsetChanged(Me, m_Offset)
    End Sub
    Private Sub udFrame_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles udFrame.ValueChanged
        If Not m_bInit Then
            m_Offset.Frame = CInt(udFrame.Value)
            RaiseEvent OffsetChanged(Me, m_Offset)
        End If
    End Sub
    ''' <summary>
    ''' Reset leaves m_Offset unchanged here and only raises the event that runs the reset command.
    ''' </summary>
    Private Sub bxReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxReset.Click
        RaiseEvent OffsetReset(Me)
    End Sub
    ''' <summary>
    ''' Runs the command on every change, including each single arrow click, with the full current
    ''' offset rather than only the changed part.
    ''' </summary>
    Private Sub McOffsetTools_OffsetChanged(ByVal sender As Object, ByVal changedOffset As McOffset) Handles Me.OffsetChanged
        'Execute Command to adjust
        Dim dictArgs As New Dictionary(Of String, Object)
        dictArgs.Add("Input", Me.Tag(0))
        dictArgs.Add("Input2", Me.Tag(1))
        dictArgs.Add("X", changedOffset.X)
        dictArgs.Add("Y", changedOffset.Y)
        dictArgs.Add("Frame", changedOffset.Frame)
        McApplication.ThisApplication.Commands.Item("Adjust.ColorComposite.SetOffset").Execute(dictArgs)
    End Sub
    Private Sub McOffsetTools_OffsetReset(ByVal sender As Object) Handles Me.OffsetReset
        'Execute Command to adjust
        Dim dictArgs As New Dictionary(Of String, Object)
        dictArgs.Add("Input", Me.Tag(0))
        dictArgs.Add("Input2", Me.Tag(1))
        McApplication.ThisApplication.Commands.Item("Adjust.ColorComposite.ResetOffset").Execute(dictArgs)
    End Sub
    ''' <summary>
    ''' Everything here runs under the init guard, so setting udX, udY and udFrame does not run
    ''' their ValueChanged handlers.
    ''' </summary>
    Private Sub UpdateControls()
        BeginInit()

        udX.Value = m_Offset.X
        udY.Value = m_Offset.Y

        'Enable / Disable corresponding buttons
        bxLeft.Enabled = (m_Offset.X > udX.Minimum)
        ' Each arrow is enabled only while one more step stays within its spin box's range; for
        ' example, with X equal to udX.Maximum, Right is disabled.
        bxRight.Enabled = (m_Offset.X < udX.Maximum)
        bxUp.Enabled = (m_Offset.Y < udY.Maximum)
        bxDown.Enabled = (m_Offset.Y > udY.Minimum)

        'Set maximum frame according to tag input
        ' Tag(1) must be an McImage here; with a FrameCount of 1 the frame label and spin box are
        ' disabled.
        udFrame.Maximum = CType(Me.Tag(1), McImage).FrameCount
        ' The frame maximum is set before the value, so the stored frame is compared with the
        ' current image's frame count.
        udFrame.Value = m_Offset.Frame
        lxFrame.Enabled = (udFrame.Maximum > 1)
        udFrame.Enabled = (udFrame.Maximum > 1)

        'Enable / Disable reset button
        bxReset.Enabled = m_Offset.CanReset()

        EndInit()
    End Sub
    ''' <summary>
    ''' After this, Tag is Nothing, so assigning Offset or raising either event would fail when Tag
    ''' is indexed.
    ''' </summary>
    Public Sub Cleanup()
        Me.Tag = Nothing
    End Sub
#End Region


End Class
