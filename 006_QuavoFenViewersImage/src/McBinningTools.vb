' Provides a binning editor with a preset combo box for square power-of-two factors, separate X
' and Y up-down fields, and a reset button. User edits write into the held binning and raise
' BinningChanged, and the control handles its own event by running a named application command.
' Reset raises BinningReset, which runs the reset command. Assigning Binning redraws every control
' inside BeginInit/EndInit, so these updates do not come back as change events. Tag must hold an
' indexable pair of inputs before any edit, and Cleanup clears it.
Imports QuavoFen.IQL.Application

Partial Public Class McBinningTools
    Implements System.ComponentModel.ISupportInitialize

    ''' <summary>
    ''' True while controls are being filled in code; each change handler checks it and does nothing
    ''' while it is set.
    ''' </summary>
    Protected m_bInit As Boolean

    Private m_Binning As McBinning

    Public Delegate Sub BinningChangedEventHandler(ByVal sender As Object, ByVal binning As McBinning)

    Public Delegate Sub BinningResetEventHandler(ByVal sender As Object)

    Public Event BinningChanged As BinningChangedEventHandler

    Public Event BinningReset As BinningResetEventHandler

    Public Sub New()
        ' Keeps the change handlers quiet while the designer code and resource strings set up the
        ' controls.
        BeginInit()
        InitializeComponent()

        lxBinning.Text = My.Resources.Resources.sBinning_
        ' Items go in a fixed order, so index i means 2^i by 2^i binning: index 0 is 1x1 and index
        ' 4 is 16x16.
        cbBinning.Items.Add(My.Resources.Resources.s1x1)
        cbBinning.Items.Add(My.Resources.Resources.s2x2)
        cbBinning.Items.Add(My.Resources.Resources.s4x4)
        cbBinning.Items.Add(My.Resources.Resources.s8x8)
        cbBinning.Items.Add(My.Resources.Resources.s16x16)
        superTooltip.SetSuperTooltip(cbBinning, New DevComponents.DotNetBar.SuperTooltipInfo("", "", My.Resources.Resources.sBinningXbyY, Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
        lxXbyY.Text = My.Resources.Resources.sXbyY_
        udX.Tooltip = My.Resources.Resources.sHorizontalBinning
        udY.Tooltip = My.Resources.Resources.sVerticalBinning
        superTooltip.SetSuperTooltip(bxReset, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.Resources.sReset, "", My.Resources.Resources.sResetBinningInfo, My.Resources.Resources.reload_32, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))

        EndInit()
    End Sub

    Public Property Binning As McBinning
        Get
            Return m_Binning
        End Get
        Set(value As McBinning)
            m_Binning = value
            ' Refreshes all the controls from the new value without raising BinningChanged.
            UpdateControls()
        End Set
    End Property

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        m_bInit = True
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        m_bInit = False
    End Sub

    Private Sub cbBinning_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbBinning.SelectedIndexChanged
        If Not m_bInit Then
            ' Turns the index into a factor, so index 3 gives 2^3 = 8 on both axes.
            m_Binning.X = 2 ^ cbBinning.SelectedIndex
            m_Binning.Y = 2 ^ cbBinning.SelectedIndex
            RaiseEvent BinningChanged(Me, m_Binning)
        End If
    End Sub

    Private Sub udX_ValueChanged(sender As Object, e As System.EventArgs) Handles udX.ValueChanged
        If Not m_bInit Then
            m_Binning.X = udX.Value
            RaiseEvent BinningChanged(Me, m_Binning)
        End If
    End Sub

    Private Sub udY_ValueChanged(sender As Object, e As System.EventArgs) Handles udY.ValueChanged
        If Not m_bInit Then
            m_Binning.Y = udY.Value
            RaiseEvent BinningChanged(Me, m_Binning)
        End If
    End Sub

    Private Sub bxReset_Click(sender As System.Object, e As System.EventArgs) Handles bxReset.Click
        RaiseEvent BinningReset(Me)
    End Sub

    Private Sub McBinningTools_BinningChanged(sender As Object, binning As McBinning) Handles Me.BinningChanged
        ' Both Tag(0) and Tag(1) are read through late binding, so Tag must be an indexable object
        ' with at least two elements.
        Dim vpvargs As New Dictionary(Of String, Object)
        vpvargs.Add("Input", Me.Tag(0))
        vpvargs.Add("Input2", Me.Tag(1))
        vpvargs.Add("X", binning.X)
        vpvargs.Add("Y", binning.Y)
        ' Looks up the command by name in the application's command collection and passes the
        ' inputs and factors as named arguments.
        McApplication.ThisApplication.Commands.Item("Adjust.ColorComposite.SetBinning").Execute(vpvargs)
    End Sub

    Private Sub McBinningTools_BinningReset(sender As Object) Handles Me.BinningReset
        Dim vpvargs As New Dictionary(Of String, Object)
        vpvargs.Add("Input", Me.Tag(0))
        vpvargs.Add("Input2", Me.Tag(1))
        McApplication.ThisApplication.Commands.Item("Adjust.ColorComposite.ResetBinning").Execute(vpvargs)
    End Sub

    Private Sub UpdateControls()
        BeginInit()
        cbBinning.BeginUpdate()
        ' Clears the selection first, so a binning that matches no preset leaves the combo box
        ' empty.
        cbBinning.SelectedItem = Nothing
        If m_Binning.X = m_Binning.Y Then
            ' X=Y=4 gives log2 = 2, a whole number below the 5 items, so 4x4 is selected. X=Y=3
            ' gives about 1.585, and X=Y=32 gives 5, which is not below the count, so neither
            ' selects anything.
            Dim dLog As Double = Math.Log(m_Binning.X, 2)
            If dLog = CInt(dLog) Then
                If dLog < cbBinning.Items.Count Then
                    cbBinning.SelectedIndex = dLog
                End If
            End If
        End If
        cbBinning.EndUpdate()
        udX.Value = m_Binning.X
        udY.Value = m_Binning.Y
        bxReset.Enabled = m_Binning.CanReset
        EndInit()
    End Sub

    Public Sub Cleanup()
        ' Releases the input pair; the command handlers read Tag, so it must be set again before
        ' further edits.
        Tag = Nothing
    End Sub
End Class
