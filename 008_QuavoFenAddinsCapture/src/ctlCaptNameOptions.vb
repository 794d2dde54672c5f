' Panel for the options that name captured snaps automatically: auto-name on or off, name format,
' prefix, number suffix, minimum suffix digits and start value. Init stores the capture controls
' object and fills every control from its current values. Each control's change handler writes its
' value straight back to that object and swallows any exception. A half-second timer redraws a
' sample name and re-reads the start value. Reset loads the default values, and the change
' handlers then store them.
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop

<System.Runtime.InteropServices.Guid("CB1E1867-1A5F-410D-A8EF-D70B98EEBDFC")> _
Public Class ctlCaptNameOptions
    Inherits CaptureSubPanel

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private WithEvents m_ExampleTimer As New Timer

    ''' <summary>
    ''' Set only by Init, so handlers that run before a successful Init find it Nothing; their Try
    ''' blocks absorb the resulting errors.
    ''' </summary>
    Private m_CaptControls As McAddInCaptureControls

    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        ' Returns before anything is stored or filled, so a panel without a device keeps its
        ' designer state and its timer never starts.
        If mcCaptDevice Is Nothing Then Return False
        ' Must be assigned before InitCaptNameControls, because setting each control there raises
        ' its change handler, which writes the same value back through this object.
        m_CaptControls = mcCaptureAddIn

        InitCaptNameControls()


        Return True
    End Function
    Private Sub InitCaptNameControls()

        ' Assumes the grandparent control is a McCapturePanel; the cast throws otherwise.
        CType(Parent.Parent, McCapturePanel).bxCaptNameOptions.Text = My.Resources.sCaptNameOptions


        chkAutoName.Checked = m_CaptControls.CaptOption("AutoNameSnaps", False)
        Me.SetSuperToolTip(chkAutoName, My.Resources.SuperToolTips.sAutoName, Nothing, My.Resources.SuperToolTips.sAutoNameInfo, Nothing)


        Dim i As Integer
        ' Display names fill the combo box, while Formats holds the matching format values, so a
        ' combo index is used directly as an index into Formats.
        Dim oFormatNames As Object = m_CaptControls.FormatNames, oFormatName As Object
        Dim oFormats As Object = m_CaptControls.Formats

        cmbFormat.Items.Clear()
        Me.SetSuperToolTip(cmbFormat, My.Resources.SuperToolTips.sAutoNameFormat, Nothing, My.Resources.SuperToolTips.sAutoNameFormatInfo, Nothing)

        For Each oFormatName In oFormatNames
            cmbFormat.Items.Add(oFormatName)
        Next

        ' When no format matches, the loop ends with i equal to UBound+1, which is past the last
        ' combo item when both lists have the same length.
        For i = 0 To UBound(oFormats)
            If oFormats(i) = m_CaptControls.AutoNameFormat(False) Then
                Exit For
            End If
        Next i

        If i < 0 Or i >= cmbFormat.Items.Count Then
            ' An unmatched format is shown as free text, leaving SelectedIndex at -1.
            cmbFormat.Text = m_CaptControls.AutoNameFormat(False)
        Else
            cmbFormat.SelectedIndex = i
        End If


        ' The range is set before Value because a NumericUpDown rejects a value outside its range.
        ' A stored digit count above 10 would throw here.
        NumUpDnDigits.Minimum = 0
        NumUpDnDigits.Maximum = 10
        NumUpDnDigits.Value = m_CaptControls.MinDigitsSuffix(False)
        Me.SetSuperToolTip(NumUpDnDigits, My.Resources.SuperToolTips.sAutoNameMinDigits, Nothing, My.Resources.SuperToolTips.sAutoNameMinDigitsInfo, Nothing)
        NumUpDnStart.Minimum = 0
        NumUpDnStart.Maximum = 1000000000
        NumUpDnStart.Value = m_CaptControls.StartAtSuffix(False)
        Me.SetSuperToolTip(NumUpDnStart, My.Resources.SuperToolTips.sAutoNameStartAt, Nothing, My.Resources.SuperToolTips.sAutoNameStartAtInfo, Nothing)

        txtPrefix.Text = m_CaptControls.AutoNamePrefix(False)
        Me.SetSuperToolTip(txtPrefix, My.Resources.SuperToolTips.sAutoNamePrefix, Nothing, My.Resources.SuperToolTips.sAutoNamePrefixInfo, Nothing)
        chkNumSuffix.Checked = m_CaptControls.CaptOption("NumberSuffix", False)
        Me.SetSuperToolTip(chkNumSuffix, My.Resources.SuperToolTips.sAutoNameNumberSuffix, Nothing, My.Resources.SuperToolTips.sAutoNameNumberSuffixInfo, Nothing)

        ' Calling Start again from Refresh leaves the running timer running.
        m_ExampleTimer.Interval = 500
        m_ExampleTimer.Start()

        Me.SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)

    End Sub

    Private Sub ShowExample()
        Dim sPrefix As String = txtPrefix.Text
        ' An empty prefix is replaced by the object's placeholder so the sample still shows where
        ' the prefix goes.
        If 0 = Len(sPrefix) Then sPrefix = m_CaptControls.csFormatNoValue
        Dim oFormats As Object = m_CaptControls.Formats
        If cmbFormat.SelectedIndex >= 0 Then
            ' CInt of a Boolean gives -1 for True and 0 for False, so the suffix flag is passed as
            ' -1 or 0. Date.MinValue is passed as the date.
            lblExample.Text = _
                m_CaptControls.FormattedName(m_CaptControls.Formats(cmbFormat.SelectedIndex), _
                                    CInt(NumUpDnDigits.Value), NumUpDnStart.Value, sPrefix, Date.MinValue, _
                                    CInt(chkNumSuffix.Checked), True)
        Else
            lblExample.Text = _
                m_CaptControls.FormattedName(m_CaptControls.AutoNameFormat(False), _
                                    CInt(NumUpDnDigits.Value), NumUpDnStart.Value, sPrefix, Date.MinValue, _
                                    CInt(chkNumSuffix.Checked), True)
        End If
    End Sub
    ''' <summary>
    ''' Re-reads every stored option into the controls before the base class repaints.
    ''' </summary>
    Public Overrides Sub Refresh()
        InitCaptNameControls()
        MyBase.Refresh()
    End Sub
    Private Sub m_ExampleTimer_Tick(ByVal myObject As Object, ByVal myEventArgs As EventArgs) Handles m_ExampleTimer.Tick
        ShowExample()
        Try
            ' Re-reading on every tick picks up any change made to the stored start value outside
            ' this panel. A value equal to the current one raises no ValueChanged event.
            NumUpDnStart.Value = m_CaptControls.StartAtSuffix(False)
        Catch ex As Exception
        End Try
    End Sub


    Private Sub chkAutoName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoName.CheckedChanged

        Try
            m_CaptControls.CaptOption("AutoNameSnaps", False) = chkAutoName.Checked

        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrefix.TextChanged

        Try
            If Not m_CaptControls Is Nothing Then
                m_CaptControls.AutoNamePrefix(False) = txtPrefix.Text
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged
        Try

            Dim oFormats As Object = m_CaptControls.Formats
            ' A SelectedIndex of -1 makes this lookup fail, so the exception is swallowed and the
            ' stored format stays unchanged.
            m_CaptControls.AutoNameFormat(False) = oFormats(cmbFormat.SelectedIndex)


        Catch ex As Exception

        End Try

    End Sub

    Private Sub chkNumSuffix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNumSuffix.CheckedChanged

        Try
            m_CaptControls.CaptOption("NumberSuffix", False) = chkNumSuffix.Checked

        Catch ex As Exception

        End Try

    End Sub

    Private Sub NumUpDnStart_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumUpDnStart.ValueChanged

        Try
            ' The control's maximum of 1,000,000,000 fits in an Integer, so CInt cannot overflow
            ' here.
            m_CaptControls.StartAtSuffix(False) = CInt(NumUpDnStart.Value)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub NumUpDnDigits_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumUpDnDigits.ValueChanged

        Try

            m_CaptControls.MinDigitsSuffix(False) = CInt(NumUpDnDigits.Value)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

        ' Passing True reads the default values. Each assignment raises the matching change
        ' handler, which stores that default as the current option.
        chkAutoName.Checked = m_CaptControls.CaptOption("AutoNameSnaps", True)
        txtPrefix.Text = m_CaptControls.AutoNamePrefix(True)

        Dim i As Integer
        Dim oFormats As Object = m_CaptControls.Formats

        For i = 0 To UBound(oFormats)
            If oFormats(i) = m_CaptControls.AutoNameFormat(True) Then
                Exit For
            End If
        Next i

        If i < 0 Or i >= cmbFormat.Items.Count Then
            cmbFormat.Text = m_CaptControls.AutoNameFormat(True)
        Else
            cmbFormat.SelectedIndex = i
        End If

        chkNumSuffix.Checked = m_CaptControls.CaptOption("NumberSuffix", True)
        NumUpDnStart.Value = m_CaptControls.StartAtSuffix(True)
        NumUpDnDigits.Value = m_CaptControls.MinDigitsSuffix(True)

    End Sub

    ''' <summary>
    ''' Stops the timer so no Tick runs against controls that have already been disposed.
    ''' </summary>
    Private Sub ctlCaptNameOptions_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        m_CaptControls = Nothing
        m_ExampleTimer.Stop()
        m_ExampleTimer.Dispose()
        m_ExampleTimer = Nothing

    End Sub
End Class
