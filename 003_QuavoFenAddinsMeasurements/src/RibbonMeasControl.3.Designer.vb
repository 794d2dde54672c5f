Partial Class RibbonMeasControl
    Inherits QuavoFen.Controls.Common.Vb.McUserControl

    Private WithEvents m_RibbonMeasControls As QuavoFen.Controls.Common.Vb.McRibbonBar
    Private WithEvents m_BtnMMtSelect As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtDelete As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtSelectAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtDeleteAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtAppearanceSettings As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtVisibilityAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtShowSelected As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtHideSelected As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_ItemContainerAppearance As DevComponents.DotNetBar.ItemContainer
    Private WithEvents m_ControlContainerAppearance As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents m_BtnMMtCircle As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtCircleOptCtrRad As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtCircleOptBndBox As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPitchLine As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPitchLineShowBaseline As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtAngle As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtAngleOpt180180 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtAngleOpt180 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtAngleOpt360 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtManualTag As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents ControlContainerAppearance As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents m_BtnMMtCircleOptfind As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtBestFitCircle As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtBestFitArc As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMmtBestFitLine As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_cbPointsCircle As DevComponents.DotNetBar.ComboBoxItem
    Private WithEvents m_cbPointsLine As DevComponents.DotNetBar.ComboBoxItem
    Private WithEvents m_cbPointsArc As DevComponents.DotNetBar.ComboBoxItem
    Private WithEvents m_ControlContainerBestFit As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents m_BtnMMtAngleBtwnLines As DevComponents.DotNetBar.ButtonItem

    Public Sub New()
        MyBase.New()
        bMeasurementsVisible = True

        m_bIgnoreUpdates = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FillCombo(m_cbPointsCircle, 3)
        FillCombo(m_cbPointsArc, 3)
        FillCombo(m_cbPointsLine, 2)
        MySuperTooltip.AddSuperTooltipToTree(Me, True, My.Resources._sModule)
        If bInitialized Then
            m_BtnMMtSelect.CanCustomize = False
            m_BtnMMtDelete.CanCustomize = False
            m_BtnMMtDeleteAll.CanCustomize = False
            m_BtnMMtVisibilityAll.CanCustomize = False
            m_BtnMMtShowSelected.CanCustomize = False
            m_BtnMMtShowAll.CanCustomize = False
            m_BtnMMtHideSelected.CanCustomize = False
            m_BtnMMtShowOverlay.CanCustomize = False
        End If
        SetTags()
        bInitialized = True
    End Sub
    Private WithEvents m_BtnMMtLine As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPointToPoint As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPolyLine As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPolygon As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtDistBetweenCenters As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtMinDist As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtMaxDist As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtFirstPoint As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtCenterPoint As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtLastPoint As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPolyLineAuto As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_BtnMMtPolygonAuto As DevComponents.DotNetBar.ButtonItem
    Private WithEvents m_RibbonMeasRelative As QuavoFen.Controls.Common.Vb.McRibbonBar
End Class
