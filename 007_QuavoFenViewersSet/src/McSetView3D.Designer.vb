<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McSetView3D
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McSetView3D))
        Me.AxMcView3D1 = New QuavoFen.IQL.Display.AxViewer3D.AxMcView3D()
        CType(Me.AxMcView3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxMcView3D1
        '
        Me.AxMcView3D1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AxMcView3D1.Enabled = True
        Me.AxMcView3D1.Location = New System.Drawing.Point(0, 0)
        Me.AxMcView3D1.Name = "AxMcView3D1"
        Me.AxMcView3D1.OcxState = CType(resources.GetObject("AxMcView3D1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMcView3D1.Size = New System.Drawing.Size(147, 150)
        Me.AxMcView3D1.TabIndex = 0
        '
        'McSetView3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AxMcView3D1)
        Me.Name = "McSetView3D"
        CType(Me.AxMcView3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxMcView3D1 As QuavoFen.IQL.Display.AxViewer3D.AxMcView3D

End Class
