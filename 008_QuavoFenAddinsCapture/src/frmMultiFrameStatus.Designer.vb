<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiFrameStatus
    Inherits System.Windows.Forms.Form
#Region "Constructors"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

    'Form overrides dispose to clean up the component list.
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
        Me.MultiFrameStatusControl = New QuavoFen.Addins.Capture.ctlMultiFrameStatus
        Me.SuspendLayout()
        '
        'MultiFrameStatusControl
        '
        Me.MultiFrameStatusControl.BackColor = System.Drawing.Color.Transparent
        Me.MultiFrameStatusControl.ExpandableButton = Nothing
        Me.MultiFrameStatusControl.Location = New System.Drawing.Point(10, 9)
        Me.MultiFrameStatusControl.Name = "MultiFrameStatusControl"
        Me.MultiFrameStatusControl.Size = New System.Drawing.Size(292, 151)
        Me.MultiFrameStatusControl.TabIndex = 0
        '
        'frmMultiFrameStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 160)
        Me.Controls.Add(Me.MultiFrameStatusControl)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMultiFrameStatus"
        Me.Text = "Movie Capture Status"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MultiFrameStatusControl As ctlMultiFrameStatus
End Class
