' Shows a histogram on which the user edits measurement filter ranges, with a preview object that
' reports how many objects fall in range. SetParent is called in pairs. The first call passes an
' application: it builds the histogram panel, attaches the preview and pushes four histogram
' options onto a stack. It then loads preview values from the "Measurements/PreviewHistogram"
' settings. The closing call passes Nothing: it saves those values and pops the originals back. OK
' and Cancel only set DialogResult and hide the form, with Yes meaning apply on close.
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Vb

Public Class EditFilterRangesDlg
  Private m_MMData As McMMData
  Private _options As McMMOptions
  Friend WithEvents McDataHistogram1 As DataHistogramDlg
  Friend WithEvents _previewFilterObject As PreviewDataObject
  ''' <summary>
  ''' Backup of bins, log X, log Y and filters-pane options; pops must mirror the pushes in reverse
  ''' order.
  ''' </summary>
  Private _histBackup As Stack

  Private _app As Interop.McApplication

  ''' <summary>
  ''' Creates the histogram control and docks it to fill PanelEx1 beside PanelEx2, with layout
  ''' suspended so the changes apply in one pass.
  ''' </summary>
  Private Sub AddHistPanel()
    McDataHistogram1 = New DataHistogramDlg()
    PanelEx1.SuspendLayout()
    PanelEx2.SuspendLayout()
    SuspendLayout()

    PanelEx1.Controls.Clear()
    PanelEx1.Controls.Add(McDataHistogram1)
    PanelEx1.Controls.Add(PanelEx2)

    McDataHistogram1.Dock = System.Windows.Forms.DockStyle.Fill
    McDataHistogram1.Expanded = True
    McDataHistogram1.HistogramColoring = False
    McDataHistogram1.LoadSaveSettings = True
    McDataHistogram1.Location = New System.Drawing.Point(0, 0)
    McDataHistogram1.MinimumSize = New System.Drawing.Size(100, 100)
    McDataHistogram1.Name = "McDataHistogramTemplate1"
    McDataHistogram1.ShowFiltersPane = True
    McDataHistogram1.Size = New System.Drawing.Size(434, 232)
    McDataHistogram1.TabIndex = 2

    PanelEx1.Controls.Clear()
    PanelEx1.Controls.Add(McDataHistogram1)
    PanelEx1.Controls.Add(PanelEx2)

    PanelEx1.ResumeLayout(False)
    PanelEx2.ResumeLayout(False)
    ResumeLayout(False)
  End Sub

  Private Function Settings() As Interop.McSettings
    Return _app.Settings("Measurements", "PreviewHistogram")
  End Function

  ''' <summary>
  ''' A call with app set to Nothing relies on _options, _app and _histBackup stored by an earlier
  ''' call with an application.
  ''' </summary>
  Public Sub SetParent(app As Interop.McApplication, wnd As Interop.McWindow, im As QuavoFen.IQL.Engine.McImage, origIm As QuavoFen.IQL.Engine.McImage, opt As McMMOptions, bEnableApplyButton As Boolean, Optional ByVal left As Integer = 0, Optional ByVal top As Integer = 0)
    If app IsNot Nothing Then
      _options = opt
      _app = app

      AddHistPanel()

      _previewFilterObject = New PreviewDataObject(wnd, im, origIm, left, top, opt)
      McDataHistogram1.PreviewFilterObject = _previewFilterObject
      McDataHistogram1.EditRangeMode = True
      McDataHistogram1.ButtonXRemeasure.Visible = bEnableApplyButton

      _histBackup = New Stack
      _histBackup.Push(opt.HistOptions.HistogramBins)
      _histBackup.Push(opt.HistOptions.HistogramLogX)
      _histBackup.Push(opt.HistOptions.HistogramLogY)
      _histBackup.Push(opt.HistOptions.ShowFiltersPane)

      ' The filters pane is forced visible for editing; its earlier value is restored on teardown.
      opt.HistOptions.ShowFiltersPane = True


      With Settings()
        ' Preview values default to 16 bins and linear axes and override the shared options while
        ' the dialog is open.
        opt.HistOptions.HistogramBins = CInt(.Get("PreviewHistBinCount", 16))
        opt.HistOptions.HistogramLogX = CBool(.Get("PreviewHistogramLogX", False))
        opt.HistOptions.HistogramLogY = CBool(.Get("PreviewHistogramLogY", False))
        CheckBoxXApplyOnClose.Checked = CBool(.Get("ApplyOnClose", False))
      End With

      McDataHistogram1.Options = opt

      McDataHistogram1.HistogramBins = opt.HistOptions.HistogramBins
      McDataHistogram1.HistogramLogX = opt.HistOptions.HistogramLogX
      McDataHistogram1.HistogramLogY = opt.HistOptions.HistogramLogY


      McDataHistogram1.Application = app

    Else
      ' The options passed in are replaced by the ones stored earlier, so teardown always restores
      ' the same object it changed.
      opt = _options
      With Settings()
        .Set("PreviewHistBinCount", opt.HistOptions.HistogramBins)
        .Set("PreviewHistogramLogX", opt.HistOptions.HistogramLogX)
        .Set("PreviewHistogramLogY", opt.HistOptions.HistogramLogY)
      End With

      ' Reverse of the push order: filters pane, log Y, log X, then bins.
      opt.HistOptions.ShowFiltersPane = CBool(_histBackup.Pop)
      opt.HistOptions.HistogramLogY = CBool(_histBackup.Pop)
      opt.HistOptions.HistogramLogX = CBool(_histBackup.Pop)
      opt.HistOptions.HistogramBins = CInt(_histBackup.Pop)


      ' Clears the preview before detaching it from the histogram.
      _previewFilterObject.Clear()
      McDataHistogram1.PreviewFilterObject = Nothing

      McDataHistogram1.Application = Nothing
      _options = Nothing
      _app = Nothing
    End If
  End Sub

  ''' <summary>
  ''' The checkbox choice is saved for the next session; Yes tells the caller to apply the ranges,
  ''' while OK is a plain confirmation.
  ''' </summary>
  Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
    With Settings()
      .Set("ApplyOnClose", CheckBoxXApplyOnClose.Checked)
    End With
    If CheckBoxXApplyOnClose.Checked Then
      DialogResult = DialogResult.Yes
    Else
      DialogResult = DialogResult.OK
    End If

    Hide()
  End Sub

  Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Hide()
  End Sub

  Private Sub _previewFilterObject_SelectionChanged() Handles _previewFilterObject.SelectionChanged
    ' Percentage in range, computed in floating point: 25 of 200 objects gives 2500 / 200 =
    ' 12.50%. With a count of 0 the result is NaN rather than an error.
    Dim perc As Double = (CDbl(100 * _previewFilterObject.ObjectsInRange) / CDbl(_previewFilterObject.Count))
    LabelXObjectsInRange.Text = My.Resources.Resources.ObjectsInRange & " " & _previewFilterObject.ObjectsInRange.ToString() & "/" & CStr(_previewFilterObject.Count) & String.Format(" ({0:f2}%)", perc)
  End Sub


  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()


    ' Add any initialization after the InitializeComponent() call.
    MySuperTooltip.AddSuperTooltipToTree(Me, True, "")
  End Sub
End Class
