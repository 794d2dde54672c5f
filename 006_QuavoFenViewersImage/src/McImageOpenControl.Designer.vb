<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McImageOpenControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(McImageOpenControl))
        Me.chkOpenBestFit = New System.Windows.Forms.CheckBox
        Me.chkOpenAsSequence = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'chkOpenBestFit
        '
        resources.ApplyResources(Me.chkOpenBestFit, "chkOpenBestFit")
        Me.chkOpenBestFit.Name = "chkOpenBestFit"
        Me.chkOpenBestFit.UseVisualStyleBackColor = True
        '
        'chkOpenAsSequence
        '
        resources.ApplyResources(Me.chkOpenAsSequence, "chkOpenAsSequence")
        Me.chkOpenAsSequence.Name = "chkOpenAsSequence"
        Me.chkOpenAsSequence.UseVisualStyleBackColor = True
        '
        'McImageOpenControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkOpenBestFit)
        Me.Controls.Add(Me.chkOpenAsSequence)
        Me.Name = "McImageOpenControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkOpenBestFit As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpenAsSequence As System.Windows.Forms.CheckBox

End Class
