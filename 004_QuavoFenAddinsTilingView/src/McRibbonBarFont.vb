' Provides a ribbon bar for choosing a font family, size, bold, italic and underline styles, a
' colour and a shadow flag, and exposes them as ActiveFont, ActiveFontColor and ActiveFontShadow.
' Control changes reach either SetFont, which builds a new Font, or a property setter directly.
' Each setter stores the value, calls UpdateControls to push the state back into every control,
' and raises its matching event. The handlers and the setters share the m_bInit flag: each handler
' does nothing while it is set, and UpdateControls wraps its writes in BeginInit and EndInit. The
' constructor must create the items with InitControls before UpdateControls, which reads them.
Imports DevComponents.DotNetBar

''' <summary>
''' This class implements font ribbon bar for mc applications font manipulation
''' </summary>
Public Class McRibbonBarFont
    Inherits QuavoFen.Controls.Common.Vb.McRibbonBar

#Region "Initialisation"
    Public Sub New()
        InitializeComponent()
        ' Starting font shown by the first UpdateControls; colour and shadow start from their
        ' field initialisers instead.
        m_Font = New Font("Arial", 10)

        ' UpdateControls comes last because it writes into the items that InitControls creates
        ' here.
        BeginInit()
        InitControls()
        EndInit()
        UpdateControls()
    End Sub

    Private Sub InitControls()
        icFont = New DevComponents.DotNetBar.ItemContainer
        cbFont = New DevComponents.DotNetBar.ComboBoxItem
        icParams = New DevComponents.DotNetBar.ItemContainer
        icParams2 = New DevComponents.DotNetBar.ItemContainer
        biShadow = New DevComponents.DotNetBar.ButtonItem
        biBold = New DevComponents.DotNetBar.ButtonItem
        biItalic = New DevComponents.DotNetBar.ButtonItem
        biUnder = New DevComponents.DotNetBar.ButtonItem
        cpColor = New DevComponents.DotNetBar.ColorPickerDropDown
        udSize = New QuavoFen.Controls.Common.Vb.McUpDownItem
        '
        'icFont
        '
        icFont.Name = "icFont"
        ' Vertical layout puts the font combo on top and the row of style buttons and size box
        ' beneath it.
        icFont.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        icFont.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {cbFont, icParams})
        '
        'cbFont
        '
        cbFont.CanCustomize = False
        cbFont.Name = "cbFont"
        ' The combo lists fonts, and both UpdateControls and SetFont treat each item's text as a
        ' font family name.
        cbFont.FontCombo = True
        Me.SetSuperToolTip(cbFont, My.Resources.Resources.sFontName, Nothing, My.Resources.Resources.sFontNameInfo, "")
        '
        'icParams
        '
        icParams.Name = "icParams"
        icParams.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {icParams2, udSize})
        '
        'icParams2
        '
        icParams2.BeginGroup = True
        icParams2.Name = "icParams2"
        icParams2.BackgroundStyle.MarginLeft = 3
        ' This order is the left-to-right order of the toggle buttons and the colour picker.
        icParams2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {biShadow, biBold, biItalic, biUnder, cpColor})
        '
        'biShadow
        '
        biShadow.CanCustomize = False
        biShadow.Name = "biShadow"
        biShadow.Image = My.Resources.Resources.shadow_16
        ' AutoCheckOnClick flips Checked on each click, which raises the CheckedChanged handler
        ' for this button; bold, italic and underline below work the same way.
        biShadow.AutoCheckOnClick = True

        Me.SetSuperToolTip(biShadow, My.Resources.Resources.sShadow, Nothing, My.Resources.Resources.sShadowInfo, "")
        '
        'biBold
        '
        biBold.CanCustomize = False
        biBold.Name = "biBold"
        biBold.Image = My.Resources.Resources.Font_Bold_16
        biBold.AutoCheckOnClick = True
        Me.SetSuperToolTip(biBold, My.Resources.Resources.sFontBold, Nothing, My.Resources.Resources.sFontBoldInfo, "")
        '
        'biItalic
        '
        biItalic.CanCustomize = False
        biItalic.Name = "biItalic"
        biItalic.Image = My.Resources.Resources.Font_Itaic_16
        biItalic.AutoCheckOnClick = True
        Me.SetSuperToolTip(biItalic, My.Resources.Resources.sFontItalic, Nothing, My.Resources.Resources.sFontItalicInfo, "")
        '
        'biUnder
        '
        biUnder.CanCustomize = False
        biUnder.Name = "biUnder"
        biUnder.Image = My.Resources.Resources.Font_Underline_16
        biUnder.AutoCheckOnClick = True
        Me.SetSuperToolTip(biUnder, My.Resources.Resources.sFontUnder, Nothing, My.Resources.Resources.sFontUnderInfo, "")
        '
        'cpColor
        '
        cpColor.CanCustomize = False
        cpColor.AutoExpandOnClick = True
        cpColor.Name = "cpColor"
        cpColor.Image = My.Resources.Resources.ColorPickerImage
        cpColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.SetSuperToolTip(cpColor, My.Resources.Resources.sFontColor, My.Resources.Resources.palette_32, My.Resources.Resources.sFontColorInfo, "")
        '
        'udSize
        '
        udSize.CanCustomize = False
        udSize.Name = "udSize"
        udSize.Value = 1
        ' A minimum of 1 keeps the size that SetFont passes to the Font constructor at one or
        ' more.
        udSize.Minimum = 1
        udSize.TextBoxWidth = 46
        udSize.DigitsAfterDecimal = 0
        Me.SetSuperToolTip(udSize, My.Resources.Resources.sFontSize, Nothing, My.Resources.Resources.sFontSizeInfo, "")
        '
        'McRibbonBarFont
        '
        Me.SuspendLayout()
        Me.OverflowButtonImage = My.Resources.Resources.Font_32
        ' icFont is the only top-level item; every other control sits inside it.
        Me.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {icFont})
        Me.ResumeLayout()

    End Sub

#End Region

#Region "Control Code handlers"

    ' Delegate declaration.
    Public Delegate Sub ActiveFontChangedEventHandler(ByVal sender As Object)
    ' Event declaration.
    Public Event ActiveFontChanged As ActiveFontChangedEventHandler
    ' Delegate declaration.
    Public Delegate Sub ActiveFontColorChangedEventHandler(ByVal sender As Object)
    ' Event declaration.
    Public Event ActiveFontColorChanged As ActiveFontColorChangedEventHandler
    ' Delegate declaration.
    Public Delegate Sub ActiveFontShadowChangedEventHandler(ByVal sender As Object)
    ' Event declaration.
    Public Event ActiveFontShadowChanged As ActiveFontShadowChangedEventHandler

    ''' <summary>
    ''' Replaced by a new Font on each change, never modified in place.
    ''' </summary>
    Private m_Font As Font
    ''' <summary>
    ''' Colour and shadow are kept apart from m_Font because a Font object carries neither.
    ''' </summary>
    Private m_FontColor As Color = Color.Red
    Private m_FontShadow As Boolean = False

    Public Property ActiveFont() As Font
        Get
            Return m_Font
        End Get
        Set(ByVal value As Font)
            ' Setting the value also resyncs every control, so SetFont's result shows up in the
            ' combo, buttons and size box.
            m_Font = value
            UpdateControls()
            ' While m_bInit is set, the value is stored and shown but no event fires.
            If Not m_bInit Then
                RaiseEvent ActiveFontChanged(Me)
            End If
        End Set
    End Property

    Public Property ActiveFontColor() As Color
        Get
            Return m_FontColor
        End Get
        Set(ByVal value As Color)
            m_FontColor = value
            UpdateControls()
            If Not m_bInit Then
                RaiseEvent ActiveFontColorChanged(Me)
            End If
        End Set
    End Property
    Public Property ActiveFontShadow() As Boolean
        Get
            Return m_FontShadow
        End Get
        Set(ByVal value As Boolean)
            m_FontShadow = value
            UpdateControls()
            If Not m_bInit Then
                RaiseEvent ActiveFontShadowChanged(Me)
            End If
        End Set
    End Property

    Private Sub cbFont_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbFont.SelectedIndexChanged
        Dim bBold = False
        Dim bItalic = False
        Dim bDeleted = False
        Dim bUnderline = False
        If cbFont.SelectedItem IsNot Nothing Then
            ' If the family has no Regular style, all three style buttons stay disabled even when
            ' it offers Bold or Italic.
            Dim OneFont = New FontFamily(cbFont.SelectedItem.text.ToString())
            If OneFont.IsStyleAvailable(Drawing.FontStyle.Regular) Then
                bBold = OneFont.IsStyleAvailable(Drawing.FontStyle.Bold)
                bItalic = OneFont.IsStyleAvailable(Drawing.FontStyle.Italic)
                bDeleted = OneFont.IsStyleAvailable(Drawing.FontStyle.Strikeout)
                bUnderline = OneFont.IsStyleAvailable(Drawing.FontStyle.Underline)
            End If
            OneFont.Dispose()
            OneFont = Nothing
        End If
        biBold.Enabled = bBold
        biItalic.Enabled = bItalic
        biUnder.Enabled = bUnderline
        ' SetFont reads SelectedItem without a check, so it is called only when an item is
        ' selected.
        If (Not m_bInit) AndAlso (cbFont.SelectedItem IsNot Nothing) Then
            SetFont()
        End If
    End Sub

    Private Sub biShadow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles biShadow.CheckedChanged
        If Not m_bInit Then
            ' Going through the property makes UpdateControls and ActiveFontShadowChanged follow.
            ActiveFontShadow = biShadow.Checked()
        End If
    End Sub
    Private Sub biBold_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles biBold.CheckedChanged
        If Not m_bInit Then
            ' Bold, italic, underline and size changes all rebuild the whole font from the current
            ' control states.
            SetFont()
        End If
    End Sub

    Private Sub biItalic_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles biItalic.CheckedChanged
        If Not m_bInit Then
            SetFont()
        End If
    End Sub

    Private Sub biUnder_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles biUnder.CheckedChanged
        If Not m_bInit Then
            SetFont()
        End If
    End Sub

    Private Sub cpColor_SelectedColorChanged(sender As System.Object, e As System.EventArgs) Handles cpColor.SelectedColorChanged
        If Not m_bInit Then
            ' As with shadow, colour goes through its property, not SetFont, because it is not
            ' part of the Font.
            ActiveFontColor = cpColor.SelectedColor
        End If
    End Sub

    Private Sub udSize_ValueChanged(sender As System.Object, e As System.EventArgs) Handles udSize.ValueChanged
        If Not m_bInit Then
            SetFont()
        End If
    End Sub


    Private Sub UpdateControls()
        If Not m_bInit Then
            BeginInit()
            ' Clearing the selection first means a font whose name matches no item leaves the
            ' combo empty instead of showing the previous font.
            cbFont.SelectedItem = Nothing
            With m_Font
                For Each oItem As DevComponents.Editors.ComboItem In cbFont.Items
                    If oItem.Text = .Name Then
                        cbFont.SelectedItem = oItem
                        Exit For
                    End If
                Next
                biShadow.Checked = m_FontShadow
                biBold.Checked = .Bold
                biItalic.Checked = .Italic
                biUnder.Checked = .Underline
                cpColor.SelectedColor = m_FontColor
                ' Font.Size is in the font's own unit, which is points for the fonts built in this
                ' class.
                udSize.Value = .Size
            End With
            EndInit()
        End If
    End Sub
    Private Sub SetFont()
        ' found stays False until the first style the family supports has been seen.
        Dim found As Boolean = False, oFStyle As FontStyle
        Dim OneFont = New FontFamily(cbFont.SelectedItem.text.ToString())
        ' Because found is still False here, a family that supports Regular always starts from
        ' Regular (value 0).
        If OneFont.IsStyleAvailable(Drawing.FontStyle.Regular) Then
            If found Then
                oFStyle += Drawing.FontStyle.Regular
            Else
                oFStyle = Drawing.FontStyle.Regular
            End If
            found = True
        End If
        ' When Regular exists, Bold is added only if its button is checked. Without Regular, the
        ' first available style is forced on regardless of the buttons. Example: a family with
        ' Regular, Bold and Underline, with Bold and Underline checked, gives 0 + 1 + 4 = 5.
        If OneFont.IsStyleAvailable(Drawing.FontStyle.Bold) Then
            If found Then
                If biBold.Checked Then oFStyle += Drawing.FontStyle.Bold
            Else
                oFStyle = Drawing.FontStyle.Bold
            End If
            found = True
        End If
        If OneFont.IsStyleAvailable(Drawing.FontStyle.Italic) Then
            If found Then
                ' Each style is added at most once, so += yields the same value as combining the
                ' flags with Or.
                If biItalic.Checked Then oFStyle += Drawing.FontStyle.Italic
            Else
                oFStyle = Drawing.FontStyle.Italic
            End If
            found = True
        End If
        If OneFont.IsStyleAvailable(Drawing.FontStyle.Underline) Then
            If found Then
                If biUnder.Checked Then oFStyle += Drawing.FontStyle.Underline
            Else
                oFStyle = Drawing.FontStyle.Underline
            End If
            found = True
        End If
        ' The family is released once its available styles have been read, before the Font is
        ' built.
        OneFont.Dispose()
        OneFont = Nothing
        Dim oFont As Font = Nothing
        ' A family that supports none of the four styles gets a Font built without a style
        ' argument.
        If Not found Then
            oFont = New Font(cbFont.SelectedItem.text.ToString(), udSize.Value)
        Else
            oFont = New Font(cbFont.SelectedItem.text.ToString(), udSize.Value, oFStyle)
        End If
        ' Assigning through the property resyncs the controls and raises ActiveFontChanged when
        ' m_bInit is not set.
        ActiveFont = oFont
    End Sub
#End Region
End Class
