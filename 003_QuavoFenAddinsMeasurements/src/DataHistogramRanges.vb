' Edits histogram range and class-colouring settings on an options object, which defaults to the
' global manual-measurement options. UpdateData(True) loads the options into the controls under a
' busy flag and redraws the palette preview. UpdateData(False) writes the range and colouring
' choices back and reports whether anything changed. The colour pickers and the spins box write
' straight into the options, rebuild the palette, mark the control dirty and reload it, so the
' preview follows each edit.
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb
Public Class DataHistogramRanges
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set while UpdateData(True) fills the controls, so the change handlers ignore those
    ''' assignments instead of writing them back.
    ''' </summary>
    Private m_Busy As Boolean
    ''' <summary>
    ''' Set by handlers that already changed the options directly; UpdateData(False) reports it as a
    ''' change and then clears it.
    ''' </summary>
    Private m_Dirty As Boolean
#Region "Properties"
    Private _Options As IMcMOptions
    Private ReadOnly Property m_OptionsLoc As IMcMOptions
        Get
            Return Options
        End Get
    End Property

    ''' <summary>
    ''' The first read with nothing assigned takes gManualMeasurements.Options and keeps it;
    ''' assigning Nothing makes the next read fall back again.
    ''' </summary>
    Public Property Options() As IMcMOptions
        Get
            If _Options Is Nothing Then
                _Options = gManualMeasurements.Options
            End If
            Return _Options
        End Get
        Set(ByVal Value As IMcMOptions)
            _Options = Value
        End Set
    End Property
#End Region
    Private Sub chAutoRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chAutoRange.Click
        EnableControls()
    End Sub
    Private Sub EnableControls()
        Me.tbHistStart.Enabled = Not chAutoRange.Checked
        Me.tbHistEnd.Enabled = Me.tbHistStart.Enabled
    End Sub
#Region "Initialization"
    ''' <summary>
    ''' Hiding the range container also makes UpdateData(False) skip every write-back, so only the
    ''' colour edits made by the handlers take effect.
    ''' </summary>
    Public Sub New(ByVal bOnlyClassColors As Boolean)
        Me.New()
        If bOnlyClassColors Then
            Me.ItemContainerHistRanges.Visible = False
        End If
    End Sub
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Sub SetPaletteToButton(ByVal b As ButtonItem)
        Dim g As System.Drawing.Graphics
        Dim w As Integer
        Dim H As Integer
        Dim i As Integer

        Dim thumbImage As System.Drawing.Image

        Dim Palette() As Byte
        Dim nSharedPalColors As Integer
        Dim br1 As Drawing.SolidBrush
        Dim clr As Color
        Dim clrIndex As Integer
        Palette = m_OptionsLoc.ClassPaletteBytes
        ' Each palette entry takes four bytes, so 1024 bytes give 256 colours; only the first
        ' three bytes of an entry are used, as red, green and blue.
        nSharedPalColors = (Palette.GetUpperBound(0) + 1) / 4

        w = b.ImageFixedSize.Width
        H = b.ImageFixedSize.Height

        thumbImage = New Bitmap(w, H, Drawing.Imaging.PixelFormat.Format32bppArgb)

        g = Drawing.Graphics.FromImage(thumbImage)
        For i = 0 To w - 1
            ' Spreads the palette evenly across the button width: with w = 64 and 256 colours,
            ' column 0 takes index 0, column 63 takes 255 and column 32 takes 32*255/63 = 129.5,
            ' which rounds to 130.
            clrIndex = CInt((i * (nSharedPalColors - 1)) / (w - 1))

            clr = System.Drawing.Color.FromArgb(Palette(clrIndex * 4 + 0), Palette(clrIndex * 4 + 1), Palette(clrIndex * 4 + 2))
            br1 = New System.Drawing.SolidBrush(clr)
            ' Fills one pixel-wide vertical stripe per column over the full height.
            g.FillRectangle(br1, New Rectangle(i, 0, 1, thumbImage.Height))
            br1.Dispose()
        Next
        g.Dispose()

        b.Image = thumbImage 'Show image
    End Sub

    Public Function UpdateData(ByVal bSetToDialog As Boolean) As Boolean
        Dim bRet As Boolean
        If bSetToDialog Then
            Me.m_Busy = True
            Me.chAutoRange.Checked = Me.m_OptionsLoc.HistOptions.HistogramRangeAuto
            Me.tbHistStart.Value = Me.m_OptionsLoc.HistOptions.HistogramRangeStart
            Me.tbHistEnd.Value = Me.m_OptionsLoc.HistOptions.HistogramRangeEnd

            Me.ColorPickerFrom.SelectedColor = Me.m_OptionsLoc.ClassColorStart
            Me.ColorPickerTo.SelectedColor = Me.m_OptionsLoc.ClassColorEnd
            Me.tbPalSpins.Value = Me.m_OptionsLoc.ClassColorSpins


            Me.CheckBoxItemUseClassColors.Checked = Me.m_OptionsLoc.HistOptions.HistogramColoring
            Me.SetPaletteToButton(Me.ButtonItemPalette)

            Me.m_Busy = False
            Me.EnableControls()
            Return True
        Else
            ' Starts from the dirty flag, so colour edits already applied by the handlers count as
            ' changes.
            bRet = m_Dirty
            If Me.ItemContainerHistRanges.Visible = True Then
                If Me.m_OptionsLoc.HistOptions.HistogramRangeAuto <> chAutoRange.Checked Then
                    Me.m_OptionsLoc.HistOptions.HistogramRangeAuto = chAutoRange.Checked
                    bRet = True
                End If
                ' Start and end are stored only in manual mode; in auto mode the previously stored
                ' limits are kept.
                If Not Me.m_OptionsLoc.HistOptions.HistogramRangeAuto Then
                    If Me.m_OptionsLoc.HistOptions.HistogramRangeStart <> Me.tbHistStart.Value Then
                        Me.m_OptionsLoc.HistOptions.HistogramRangeStart = Me.tbHistStart.Value
                        bRet = True
                    End If
                    If Me.m_OptionsLoc.HistOptions.HistogramRangeEnd <> Me.tbHistEnd.Value Then
                        Me.m_OptionsLoc.HistOptions.HistogramRangeEnd = Me.tbHistEnd.Value
                        bRet = True
                    End If
                End If
                If Me.m_OptionsLoc.HistOptions.HistogramColoring <> Me.CheckBoxItemUseClassColors.Checked Then
                    Me.m_OptionsLoc.HistOptions.HistogramColoring = Me.CheckBoxItemUseClassColors.Checked
                    bRet = True
                End If
            End If
            ' Cleared after every save, even when the range container is hidden.
            m_Dirty = False
            Return bRet
        End If
    End Function
#End Region

    Private Sub ColorPickerFrom_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerFrom.SelectedColorChanged
        If m_Busy Then Exit Sub
        Me.m_OptionsLoc.ClassColorStart = Me.ColorPickerFrom.SelectedColor
        ' Each colour or spins edit is recorded before the palette is rebuilt, then
        ' UpdateData(True) reloads the controls and redraws the preview from the new palette
        ' bytes.
        OptionsCommandFromObject(Me.m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ClassColorStart)

        Me.m_OptionsLoc.CreateClassificationPalette()
        m_Dirty = True
        Me.UpdateData(True)
    End Sub

    Private Sub ColorPickerTo_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPickerTo.SelectedColorChanged
        If m_Busy Then Exit Sub
        Me.m_OptionsLoc.ClassColorEnd = Me.ColorPickerTo.SelectedColor
        OptionsCommandFromObject(Me.m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ClassColorEnd)

        Me.m_OptionsLoc.CreateClassificationPalette()
        m_Dirty = True
        Me.UpdateData(True)
    End Sub

    Private Sub tbPalSpins_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPalSpins.ValueChanged
        If m_Busy Then Exit Sub
        ' CInt rounds a fractional spins value to the nearest integer.
        Me.m_OptionsLoc.ClassColorSpins = CInt(Me.tbPalSpins.Value)
        OptionsCommandFromObject(Me.m_OptionsLoc).RecordProperty(OptionsCommand.Properties.ClassColorSpins)

        Me.m_OptionsLoc.CreateClassificationPalette()
        m_Dirty = True
        Me.UpdateData(True)
    End Sub

    Private Sub CheckBoxItemUseClassColors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxItemUseClassColors.Click
        If m_Busy Then Exit Sub
        ' Only marks the control dirty; the checkbox state reaches HistogramColoring on
        ' UpdateData(False), and only while the range container is visible.
        m_Dirty = True

    End Sub

    Private Sub LabelItemSpins_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelItemSpins.Click
        Me.tbPalSpins.Focus()
    End Sub
End Class
