Partial Class ConfigurationWizard
    Inherits System.Windows.Forms.Form

    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents btnAutoConfigure As DevComponents.DotNetBar.ButtonX
    Private WithEvents cbCOMMPort As DevComponents.DotNetBar.Controls.ComboBoxEx
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents atControllers As DevComponents.AdvTree.AdvTree
    Private WithEvents btnCOMMOptions As DevComponents.DotNetBar.ButtonX
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents ItemPanelParent As DevComponents.DotNetBar.ItemPanel
    Private WithEvents panelHeader As DevComponents.DotNetBar.PanelControl
    Private WithEvents panelFooter As DevComponents.DotNetBar.PanelControl
    Private WithEvents tabsWizard As DevComponents.DotNetBar.SuperTabControl
    Private WithEvents tcpWelcome As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabWelcome As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents tcpCameras As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabCameras As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents tcpLenses As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabLenses As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents tcpCalibrations As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabCalibrations As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents tcpHardware As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabHardware As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents lblPageTitle As DevComponents.DotNetBar.LabelX
    Private WithEvents lblPageDescription As DevComponents.DotNetBar.LabelX
    Private WithEvents btnFinishCancel As DevComponents.DotNetBar.ButtonX
    Private WithEvents btnNext As DevComponents.DotNetBar.ButtonX
    Private WithEvents btnBack As DevComponents.DotNetBar.ButtonX
    Private WithEvents tcpOptions As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabOptions As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents TabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents tabSummary As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents atSummary As DevComponents.AdvTree.AdvTree
    Private WithEvents Node1 As DevComponents.AdvTree.Node
    Private WithEvents sTooltipTabs As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents atHardwareOptions As DevComponents.AdvTree.AdvTree
    Private WithEvents colHdrController As DevComponents.AdvTree.ColumnHeader
    Private WithEvents colHdrComponent As DevComponents.AdvTree.ColumnHeader
    Private WithEvents colHdrSetting As DevComponents.AdvTree.ColumnHeader
    Private WithEvents colHdrValue As DevComponents.AdvTree.ColumnHeader
    Private WithEvents btnShowAll As DevComponents.DotNetBar.ButtonX
    Private WithEvents btnHideController As DevComponents.DotNetBar.ButtonX
End Class
