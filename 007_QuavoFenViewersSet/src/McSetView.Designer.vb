<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McSetView
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McSetView))
        Me.PanelNav = New System.Windows.Forms.Panel
        Me.PanelImage = New System.Windows.Forms.Panel
        Me.AxMcView1 = New QuavoFen.IQL.Display.AxViewer.AxMcView
        Me.PanelImage.SuspendLayout()
        CType(Me.AxMcView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelNav
        '
        Me.PanelNav.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNav.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelNav.Location = New System.Drawing.Point(0, 233)
        Me.PanelNav.Name = "PanelNav"
        Me.PanelNav.Size = New System.Drawing.Size(309, 88)
        Me.PanelNav.TabIndex = 1
        '
        'PanelImage
        '
        Me.PanelImage.Controls.Add(Me.AxMcView1)
        Me.PanelImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelImage.Location = New System.Drawing.Point(0, 0)
        Me.PanelImage.Name = "PanelImage"
        Me.PanelImage.Size = New System.Drawing.Size(309, 233)
        Me.PanelImage.TabIndex = 2
        '
        'AxMcView1
        '
        Me.AxMcView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AxMcView1.Enabled = True
        Me.AxMcView1.Location = New System.Drawing.Point(0, 0)
        Me.AxMcView1.Name = "AxMcView1"
        Me.AxMcView1.OcxState = CType(resources.GetObject("AxMcView1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMcView1.Size = New System.Drawing.Size(309, 233)
        Me.AxMcView1.TabIndex = 0
        '
        'McSetView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelImage)
        Me.Controls.Add(Me.PanelNav)
        Me.Name = "McSetView"
        Me.Size = New System.Drawing.Size(309, 321)
        Me.PanelImage.ResumeLayout(False)
        CType(Me.AxMcView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelNav As System.Windows.Forms.Panel
    Friend WithEvents PanelImage As System.Windows.Forms.Panel
    Friend WithEvents AxMcView1 As QuavoFen.IQL.Display.AxViewer.AxMcView
End Class
