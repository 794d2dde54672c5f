Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.AxViewer

Partial Public Class McColorCompositeView

    ''' <summary>
    ''' Makes the viewer in the view panel, with the background of the image settings, showing the
    ''' composite of the document; the composite is shown again after each change of the document.
    ''' </summary>
    Private Sub InitControls()
        m_axMcView = New AxMcView()
        CType(m_axMcView, System.ComponentModel.ISupportInitialize).BeginInit()
        m_axMcView.Dock = DockStyle.Fill
        m_axMcView.Name = "m_axMcView"
        pxView.Controls.Add(m_axMcView)
        CType(m_axMcView, System.ComponentModel.ISupportInitialize).EndInit()
        UpdateViewColors()
        ShowComposite()
        AddHandler m_mcDocument.PropertyChanged, Sub(sender, e) ShowComposite()
    End Sub

    ''' <summary>The document's composite image in the viewer (Nothing when it has no image).</summary>
    Private Sub ShowComposite()
        m_axMcView.SetImageToDisplay(m_mcDocument.CreateImage())
    End Sub

    ''' <summary>
    ''' Tells the host the viewer's zoom mode and magnification (percent), except while settings
    ''' are applied (init mode).
    ''' </summary>
    Private Sub RaiseEventViewSettingsChanged()
        If m_bInit Then Return
        Dim vsc As New ViewSettingsChangedEventArgs
        vsc.AutoZoomMode = CInt(m_axMcView.AutoZoomMode)
        vsc.MagnificationValue = CInt(Math.Round(m_axMcView.Magnification * 100))
        RaiseEvent ViewSettingsChanged(Me, vsc)
    End Sub

    ''' <summary>The view closes: its sequence toolbars close with it.</summary>
    Public Sub OnClose() Implements IMcDocumentView.OnClose
        SetToolbar(True)
    End Sub

End Class
