<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McImageView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McImageView))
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
		Me.AxMcView.Dock = System.Windows.Forms.DockStyle.Fill
		Me.AxMcView.Enabled = True
		Me.AxMcView.Location = New System.Drawing.Point(0, 0)
		Me.AxMcView.Name = "AxMcView"
		Me.AxMcView.OcxState = CType(resources.GetObject("AxMcView.OcxState"), System.Windows.Forms.AxHost.State)
		Me.AxMcView.Size = New System.Drawing.Size(359, 282)
		Me.AxMcView.TabIndex = 0
		'
		'PanelBottomDecoration
		'
		Me.PanelBottomDecoration.Controls.Add(Me.SeqToolbarDecoration1)
		Me.PanelBottomDecoration.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelBottomDecoration.Location = New System.Drawing.Point(0, 282)
		Me.PanelBottomDecoration.Name = "PanelBottomDecoration"
		Me.PanelBottomDecoration.Size = New System.Drawing.Size(359, 18)
		Me.PanelBottomDecoration.TabIndex = 2
		'
		'SeqToolbarDecoration1
		'
		Me.SeqToolbarDecoration1.ActiveImage = Nothing
		Me.SeqToolbarDecoration1.Application = Nothing
		Me.SeqToolbarDecoration1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SeqToolbarDecoration1.LoadSaveSettings = True
		Me.SeqToolbarDecoration1.Location = New System.Drawing.Point(0, 0)
		Me.SeqToolbarDecoration1.Name = "SeqToolbarDecoration1"
		Me.SeqToolbarDecoration1.Size = New System.Drawing.Size(359, 18)
		Me.SeqToolbarDecoration1.TabIndex = 0
		Me.SeqToolbarDecoration1.UseActiveDocument = False
		'
		'McImageView
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		MyBase.Controls.Add(Me.AxMcView)
		MyBase.Controls.Add(Me.PanelBottomDecoration)
		Me.Name = "McImageView"
		Me.Size = New System.Drawing.Size(359, 300)
		CType(Me.AxMcView, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelBottomDecoration.ResumeLayout(False)
		CType(Me.SeqToolbarDecoration1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
	Friend WithEvents AxMcView As QuavoFen.IQL.Display.AxViewer.AxMcView
	Friend WithEvents PanelBottomDecoration As System.Windows.Forms.Panel
	Friend WithEvents SeqToolbarDecoration1 As QuavoFen.Viewers.Image.SeqToolbarDecoration

End Class
