' Declares the appearance panel's controls as public WithEvents fields, so that handlers in other
' parts of this partial class can bind to them through Handles clauses. The fields stay Nothing
' until assigned, so they must be created before any code touches them.
Imports QuavoFen.Controls.Common.Vb

Partial Public Class AppearanceOptionsPanel
    Inherits McUserControlPanel

#Region "--- Initialize Form Controls ---"

    ''' <summary>
    ''' Since these fields are WithEvents, assigning a new instance to one moves its Handles-bound
    ''' handlers to that new instance.
    ''' </summary>
    Public WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Public WithEvents Width_fpLongInteger As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents ComboBoxExLineEnds As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public WithEvents cbLabel As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public WithEvents chShowUnits As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents chShowAbbrev As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents Syle_ImageList As System.Windows.Forms.ImageList
    Public WithEvents ImListEndPoints As System.Windows.Forms.ImageList
    Public WithEvents fpDecimals As QuavoFen.Controls.Common.Vb.McNumericUpDownForm
    Public WithEvents CheckBoxItemFill As DevComponents.DotNetBar.CheckBoxItem
    Public WithEvents GroupPanelFont As DevComponents.DotNetBar.Controls.GroupPanel
    Public WithEvents GroupPanelOutlines As DevComponents.DotNetBar.Controls.GroupPanel
#End Region


End Class
