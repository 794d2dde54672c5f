' Lays out the three up-down controls with labels in a column and the three buttons in a row
' below, then routes each edit to the colour-composite document held in Tag. The m_bInit flag
' separates code-driven updates from user edits: while it is set, ValueChanged does nothing, so
' filling the controls in the constructor or through Display never writes back to the document.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Controls.Common.Vb

''' <summary>
''' The display editor of a colour-composite channel (or of the whole composite): brightness,
''' contrast and gamma, best fit, true range and reset. Requires Tag set to {document, image};
''' an image of Nothing edits the composite-wide display. Assigning Display refreshes the controls
''' without changing the document.
''' </summary>
Public Class McDisplayTools
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents udBrightness As New McUpDown With {.Minimum = 0, .Maximum = 100}
    Friend WithEvents udContrast As New McUpDown With {.Minimum = 0, .Maximum = 100}
    Friend WithEvents udGamma As New McUpDown With {.Minimum = 1, .Maximum = 100}
    Friend WithEvents bxBestFit As New DevComponents.DotNetBar.ButtonX With {.Text = My.Resources.sBestFit}
    Friend WithEvents bxTrueRange As New DevComponents.DotNetBar.ButtonX With {.Text = My.Resources.sTrueRangeOption}
    Friend WithEvents bxReset As New DevComponents.DotNetBar.ButtonX With {.Text = My.Resources.sResetDisplayInfo}

    Private m_bInit As Boolean
    Private m_Display As McDisplayInfo

    Public Sub New()
        m_bInit = True
        ' Rows stack downward: each step adds the control's height plus a 3-pixel gap, and each
        ' label sits 3 pixels lower to line up with the control's text.
        Dim y As Integer = 3
        For Each pair As KeyValuePair(Of String, McUpDown) In {New KeyValuePair(Of String, McUpDown)(My.Resources.sBrightness, udBrightness),
                                                               New KeyValuePair(Of String, McUpDown)(My.Resources.sContrast, udContrast),
                                                               New KeyValuePair(Of String, McUpDown)(My.Resources.sGamma, udGamma)}
            Controls.Add(New Label With {.Text = pair.Key, .Location = New Point(3, y + 3), .AutoSize = True})
            pair.Value.Location = New Point(80, y)
            pair.Value.Width = 60
            Controls.Add(pair.Value)
            y += pair.Value.Height + 3
        Next
        Dim x As Integer = 3
        For Each b As DevComponents.DotNetBar.ButtonX In {bxBestFit, bxTrueRange, bxReset}
            b.Location = New Point(x, y)
            b.AutoSize = True
            Controls.Add(b)
            x += b.Width + 3
        Next
        ' x ends 3 pixels past the last button, so with three 75-pixel buttons it is 3 + 3 × 78 =
        ' 237; narrower rows still get a width of 150.
        Width = Math.Max(150, x)
        Height = y + bxReset.Height + 3
        m_bInit = False
    End Sub

    ''' <summary>The display settings shown.</summary>
    Public Property Display As McDisplayInfo
        Get
            Return m_Display
        End Get
        Set(ByVal value As McDisplayInfo)
            m_Display = value
            ' Raised before the controls are filled, so their ValueChanged events do not push the
            ' incoming values straight back into the document.
            m_bInit = True
            udBrightness.Value = m_Display.Brightness
            udContrast.Value = m_Display.Contrast
            ' Clamped into the control's range, so a NormalisedGamma of 0 or 250 shows as 1 or
            ' 100.
            udGamma.Value = Math.Max(udGamma.Minimum, Math.Min(udGamma.Maximum, m_Display.NormalisedGamma))
            bxReset.Enabled = m_Display.CanReset()
            m_bInit = False
        End Set
    End Property

    Private ReadOnly Property Document As McColorCompositeDocument
        Get
            ' Anything but an Object array in Tag yields Nothing, and every handler then returns
            ' without touching a document.
            Return TryCast(If(TypeOf Tag Is Object(), CType(Tag, Object())(0), Nothing), McColorCompositeDocument)
        End Get
    End Property

    Private ReadOnly Property Image As McImage
        Get
            Return TryCast(If(TypeOf Tag Is Object(), CType(Tag, Object())(1), Nothing), McImage)
        End Get
    End Property

    Private Sub ud_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles udBrightness.ValueChanged, udContrast.ValueChanged, udGamma.ValueChanged
        If m_bInit OrElse Document Is Nothing Then Return
        ' All three values are copied even when only one changed, and the whole McDisplayInfo is
        ' assigned back for the tagged image (Nothing meaning the composite-wide display).
        m_Display.Brightness = CInt(udBrightness.Value)
        m_Display.Contrast = CInt(udContrast.Value)
        m_Display.NormalisedGamma = CInt(udGamma.Value)
        Document.ImageDisplay(Image) = m_Display
    End Sub

    Private Sub bxBestFit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxBestFit.Click
        If Document IsNot Nothing Then Document.BestFitDisplay(Image)
    End Sub

    Private Sub bxTrueRange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxTrueRange.Click
        If Document IsNot Nothing Then Document.TrueRangeDisplay(Image)
    End Sub

    Private Sub bxReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bxReset.Click
        If Document IsNot Nothing Then Document.ResetDisplay(Image)
    End Sub

    ''' <summary>Drops the document and image the tools edit.</summary>
    Public Sub Cleanup()
        ' With Tag cleared, Document is Nothing, so later clicks and value changes are ignored.
        Tag = Nothing
    End Sub
End Class
