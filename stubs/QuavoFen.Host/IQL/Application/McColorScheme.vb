' Stand-in for the host's colour scheme: preferred colours, applied to grids.
Imports System.Drawing

Namespace QuavoFen.IQL.Application
    Public Class McColorScheme
        Public Enum McPreferredColors
            Background
            Text
            Selection
            ColorScheme_NoImageRect = 1
            PanelBackgroundHi = 2
            Timeline = 3
            SliderAxis = 4
            mcForeground
            DisplayActiveSubFeature
            mcBackground
            mcFirstColorForBorderGradient
            mcSecondColorForBorderGradient
        End Enum

        Public Event PreferredColorsChanged(ByVal preferredColors As Dictionary(Of McPreferredColors, Color))

        Public ReadOnly Property PreferredColors As New Dictionary(Of McPreferredColors, Color) From {
            {McPreferredColors.Background, SystemColors.Window}, {McPreferredColors.Text, SystemColors.WindowText}, {McPreferredColors.Selection, SystemColors.Highlight},
            {McPreferredColors.mcForeground, SystemColors.ControlText}, {McPreferredColors.DisplayActiveSubFeature, Color.Yellow},
            {McPreferredColors.mcBackground, SystemColors.Window}, {McPreferredColors.mcFirstColorForBorderGradient, SystemColors.Control},
            {McPreferredColors.mcSecondColorForBorderGradient, SystemColors.ControlLight}, {McPreferredColors.Timeline, SystemColors.ControlLight}, {McPreferredColors.SliderAxis, SystemColors.ControlText}}

        Public Sub SetPreferredColor(ByVal part As McPreferredColors, ByVal c As Color)
            PreferredColors(part) = c
            RaiseEvent PreferredColorsChanged(PreferredColors)
        End Sub

        Public Sub UpdateGridEXColorScheme(ByVal grid As Janus.Windows.GridEX.GridEX)
            grid.BackgroundColor = PreferredColors(McPreferredColors.Background)
            grid.DefaultCellStyle.ForeColor = PreferredColors(McPreferredColors.Text)
            grid.DefaultCellStyle.SelectionBackColor = PreferredColors(McPreferredColors.Selection)
        End Sub

        ''' <summary>Applies the program's colours to a ribbon container.</summary>
        Public Sub UpdateColorScheme(ByVal container As System.Windows.Forms.Control)
            container.BackColor = SystemColors.Control
        End Sub
        ''' <summary>Applies the scheme to the controls that follow it (the stand-in's colours are fixed).</summary>
        Public Sub Apply()
        End Sub
    End Class
End Namespace
