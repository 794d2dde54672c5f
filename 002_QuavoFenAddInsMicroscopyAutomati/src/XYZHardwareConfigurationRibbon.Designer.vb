<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XYZHardwareConfigurationRibbon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XYZHardwareConfigurationRibbon))
        Me.HardwareConfigurationRibbonGroup = New DevComponents.DotNetBar.RibbonBar
        Me.Configure = New DevComponents.DotNetBar.ButtonItem
        Me.SuspendLayout()
        '
        'HardwareConfigurationRibbonGroup
        '
        Me.HardwareConfigurationRibbonGroup.AutoOverflowEnabled = True
        '
        '
        '
        Me.HardwareConfigurationRibbonGroup.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.HardwareConfigurationRibbonGroup.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.HardwareConfigurationRibbonGroup.ContainerControlProcessDialogKey = True
        Me.HardwareConfigurationRibbonGroup.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Configure})
        Me.HardwareConfigurationRibbonGroup.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        resources.ApplyResources(Me.HardwareConfigurationRibbonGroup, "HardwareConfigurationRibbonGroup")
        Me.HardwareConfigurationRibbonGroup.Name = "HardwareConfigurationRibbonGroup"
        Me.HardwareConfigurationRibbonGroup.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.HardwareConfigurationRibbonGroup.Tag = "COMMANDTAG"
        '
        '
        '
        Me.HardwareConfigurationRibbonGroup.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.HardwareConfigurationRibbonGroup.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'Configure
        '
        Me.Configure.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.Configure.Image = Global.QuavoFen.AddIns.Microscopy.AutomationConfiguration.My.Resources.Resources.gear_32
        Me.Configure.ImagePaddingHorizontal = 10
        Me.Configure.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.Configure.Name = "Configure"
        Me.Configure.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.Configure, "Configure")
        '
        'XYZHardwareConfigurationRibbon
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HardwareConfigurationRibbonGroup)
        Me.Name = "XYZHardwareConfigurationRibbon"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents HardwareConfigurationRibbonGroup As DevComponents.DotNetBar.RibbonBar
    Private WithEvents Configure As DevComponents.DotNetBar.ButtonItem

End Class
