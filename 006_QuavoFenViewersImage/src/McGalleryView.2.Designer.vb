Partial Class McGalleryView
    Inherits QuavoFen.IQL.Application.McDocumentViewTemplate

#Region " Components windows form designer "

    Friend WithEvents rbmcView As DevComponents.DotNetBar.RibbonBarMergeContainer
    Friend WithEvents rbStyle As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents icStyle01 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cpActive As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents cpSelected As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents rbFrames As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents biRemove As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biResetStyle As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rbOptions As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents udiRangeStart As QuavoFen.Controls.Common.Vb.McUpDownItem
    Friend WithEvents udiRangeEnd As QuavoFen.Controls.Common.Vb.McUpDownItem
    Friend WithEvents cbiShowRange As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents icRange01 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents rbContextBar As QuavoFen.Controls.Common.Vb.McRibbonBar
    Friend WithEvents icContextBar As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents icZoom As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents biZoom As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biZoom005 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biZoom010 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biZoom025 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biZoom050 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biZoom075 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biZoom100 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents siZoom As DevComponents.DotNetBar.SliderItem
    Friend WithEvents icButtons As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents biCBRemove As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents pFrames As DevComponents.DotNetBar.PanelEx
    Friend WithEvents icRange02 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents icShowEvery01 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents icShowEvery02 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbiShowEvery As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents udiShowEvery As QuavoFen.Controls.Common.Vb.McUpDownItem
    Friend WithEvents icShowEvery03 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents liFrame As DevComponents.DotNetBar.LabelItem
    Friend WithEvents biResetZoom As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biPaste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCBCopy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCBPaste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biPasteNew As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents icStyle02 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cpARange As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents biPasteNewByFrame As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCropByFrame As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biAdd As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents icOptions01 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents icOptions02 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbiFNumber As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents icMove As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents biLeft As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biRight As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents icCBMove As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents biCBLeft As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biCBRight As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cbiFTime As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents cbiFRelTime As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents biPaste2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents vScrollBar As DevComponents.DotNetBar.VScrollBarAdv
    Friend WithEvents hScrollBar As DevComponents.DotNetBar.ScrollBar.HScrollBarAdv
    Friend WithEvents biAddAll As DevComponents.DotNetBar.ButtonItem
#End Region

End Class
