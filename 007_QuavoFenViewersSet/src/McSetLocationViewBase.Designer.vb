<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class McSetLocationViewBase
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
        Me.RBMCcomposite = New DevComponents.DotNetBar.RibbonBarMergeContainer()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.RBMCgrayscale = New DevComponents.DotNetBar.RibbonBarMergeContainer()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.RBMCcomposite.SuspendLayout()
        Me.RBMCgrayscale.SuspendLayout()
        Me.SuspendLayout()
        '
        'RBMCcomposite
        '
        Me.RBMCcomposite.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RBMCcomposite.Controls.Add(Me.RibbonBar1)
        Me.RBMCcomposite.Location = New System.Drawing.Point(15, 51)
        Me.RBMCcomposite.Name = "RBMCcomposite"
        Me.RBMCcomposite.Size = New System.Drawing.Size(255, 80)
        '
        '
        '
        Me.RBMCcomposite.Style.Class = ""
        Me.RBMCcomposite.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RBMCcomposite.StyleMouseDown.Class = ""
        Me.RBMCcomposite.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RBMCcomposite.StyleMouseOver.Class = ""
        Me.RBMCcomposite.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RBMCcomposite.TabIndex = 0
        Me.RBMCcomposite.Visible = False
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.BackgroundStyle.Class = ""
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Size = New System.Drawing.Size(75, 80)
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar1.TabIndex = 0
        Me.RibbonBar1.Text = "RibbonBar1"
        '
        '
        '
        Me.RibbonBar1.TitleStyle.Class = ""
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.TitleStyleMouseOver.Class = ""
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RBMCgrayscale
        '
        Me.RBMCgrayscale.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RBMCgrayscale.Controls.Add(Me.RibbonBar2)
        Me.RBMCgrayscale.Location = New System.Drawing.Point(12, 151)
        Me.RBMCgrayscale.Name = "RBMCgrayscale"
        Me.RBMCgrayscale.Size = New System.Drawing.Size(255, 80)
        '
        '
        '
        Me.RBMCgrayscale.Style.Class = ""
        Me.RBMCgrayscale.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RBMCgrayscale.StyleMouseDown.Class = ""
        Me.RBMCgrayscale.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RBMCgrayscale.StyleMouseOver.Class = ""
        Me.RBMCgrayscale.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RBMCgrayscale.TabIndex = 1
        Me.RBMCgrayscale.Visible = False
        '
        'RibbonBar2
        '
        Me.RibbonBar2.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar2.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.BackgroundStyle.Class = ""
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Location = New System.Drawing.Point(0, 0)
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Size = New System.Drawing.Size(75, 80)
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar2.TabIndex = 0
        Me.RibbonBar2.Text = "RibbonBar2"
        '
        '
        '
        Me.RibbonBar2.TitleStyle.Class = ""
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.TitleStyleMouseOver.Class = ""
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'McSetLocationViewBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RBMCcomposite)
        Me.Controls.Add(Me.RBMCgrayscale)
        Me.Name = "McSetLocationViewBase"
        Me.Size = New System.Drawing.Size(287, 289)
        Me.RBMCcomposite.ResumeLayout(False)
        Me.RBMCgrayscale.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RBMCcomposite As DevComponents.DotNetBar.RibbonBarMergeContainer
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents RBMCgrayscale As DevComponents.DotNetBar.RibbonBarMergeContainer
    Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar

End Class
