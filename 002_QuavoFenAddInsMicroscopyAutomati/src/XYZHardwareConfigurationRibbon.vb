Imports DevComponents.DotNetBar

''' <summary>
''' UserControl hosting one ribbon group with a single Configure button.
''' </summary>
Public Class XYZHardwareConfigurationRibbon



End Class
