<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McSeqView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McSeqView))
        Me.AxMcView = New QuavoFen.IQL.Display.AxViewer.AxMcView()
        Me.PanelBottomDecoration = New System.Windows.Forms.Panel()
        Me.SeqToolbarDecoration1 = New QuavoFen.Viewers.Image.SeqToolbarDecoration()
        CType(Me.AxMcView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottomDecoration.SuspendLayout()
        CType(Me.SeqToolbarDecoration1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxMcView
        '
        resources.ApplyResources(Me.AxMcView, "AxMcView")
        Me.AxMcView.Name = "AxMcView"
        Me.AxMcView.OcxState = CType(resources.GetObject("AxMcView.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'PanelBottomDecoration
        '
        Me.PanelBottomDecoration.Controls.Add(Me.SeqToolbarDecoration1)
        resources.ApplyResources(Me.PanelBottomDecoration, "PanelBottomDecoration")
        Me.PanelBottomDecoration.Name = "PanelBottomDecoration"
        '
        'SeqToolbarDecoration1
        '
        Me.SeqToolbarDecoration1.Application = Nothing
        resources.ApplyResources(Me.SeqToolbarDecoration1, "SeqToolbarDecoration1")
        Me.SeqToolbarDecoration1.LoadSaveSettings = True
        Me.SeqToolbarDecoration1.Name = "SeqToolbarDecoration1"
        '
        'McSeqView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        CType(Me, System.Windows.Forms.Control).Controls.Add(Me.AxMcView)
        CType(Me, System.Windows.Forms.Control).Controls.Add(Me.PanelBottomDecoration)
        Me.Name = "McSeqView"
        CType(Me.AxMcView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottomDecoration.ResumeLayout(False)
        CType(Me.SeqToolbarDecoration1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxMcView As QuavoFen.IQL.Display.AxViewer.AxMcView
    Friend WithEvents PanelBottomDecoration As System.Windows.Forms.Panel
    Friend WithEvents SeqToolbarDecoration1 As SeqToolbarDecoration

End Class
