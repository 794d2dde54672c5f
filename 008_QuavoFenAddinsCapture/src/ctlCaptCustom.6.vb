' Provides helpers for the panel's custom device controls. These are an open-file dialog listing
' the loadable document formats for an image file path control, a parser for the name after " - "
' in a control key, a check for whether the device reports any of a fixed set of custom
' attributes, and release of the panel's references on disposal. GetImageFilePath reads its
' initial folder and preselected filter from the application's OpenFileDialog settings, then
' builds the filter from the formats the document controllers return. It depends on m_App, which
' the Disposed handler sets to Nothing.
Imports System.Text
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application

Partial Public Class ctlCaptCustom
    Inherits CaptureSubPanel

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' File Exposure Custom Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    ' This method presents a file dialog to allow the user to
    ' select one or more imge files - for ImageFilePath control.
    '
    Public Function GetImageFilePath(Optional ByVal directory As String = "", Optional ByVal type As String = "", Optional ByVal view As String = "") As String()
        ' Returns the chosen paths with multiselect on, or Nothing when the dialog is not closed
        ' with OK, so callers must test for Nothing. A non-empty directory argument overrides the
        ' stored initial folder, and type is passed to the controllers to choose which formats are
        ' listed.
        Dim openFileDialog As New McOpenFileDialog
        Dim sFilterAll As String = m_App.Localized("All files")
        ' The filter always starts with the All files pair, and every pair ends with "|". The
        ' trailing bar of the last pair is cut off before use.
        Dim sFilter As String = String.Format("{0} (*.*)|*.*|", sFilterAll)
        ' Set initial Directory.
        If String.IsNullOrEmpty(directory) Then
            ' When the setting is missing, the fallback folder is Images under the application
            ' path.
            directory = CType(m_App.Settings("Application", "OpenFileDialog"), Interop.IMcSettings).Get("InitialDirectory", m_App.Path + "Images\")
        End If
        ' Set initial file set in preferences.
        Dim nSelected As Integer = -1
        Dim sSelected As String = Nothing
        ' A stored document type name takes priority over a stored filter index. It is matched by
        ' name later because each format's sorted position is only known inside the loop.
        Dim initDoc As String = CType(m_App.Settings("Application", "OpenFileDialog"), Interop.IMcSettings).[Get]("DocType", DirectCast(Nothing, String))
        If Not String.IsNullOrEmpty(initDoc) Then
            sSelected = initDoc
        Else
            ' The stored index is treated as one-based, so the default of 0 becomes -1. A stored 3
            ' gives nSelected 2, which the loop then leaves alone because it only assigns while
            ' nSelected is negative.
            nSelected = CInt(CType(m_App.Settings("Application", "OpenFileDialog"), Interop.IMcSettings).[Get]("FilterIndex", (nSelected + 1)) - 1)
            ' ***Why does this work to preset initial file in preferences?***
            If -1 >= nSelected Then
                sSelected = sFilterAll
            End If
        End If
        Dim dpFormats As New System.Collections.Generic.Dictionary(Of String, String)()
        Dim dpFormatControls As New System.Collections.Generic.Dictionary(Of String, Object)()
        ' Get image formats.
        m_App.Controllers.GetDocumentFormats(type, IMcDocumentController.mcDocumentControllerMode.Load, dpFormats, dpFormatControls)
        ' Create string array of format names.
        Dim aPrefixes(dpFormats.Count) As String
        Dim sb As New StringBuilder(sFilter)
        aPrefixes(0) = sFilterAll
        Dim i As Integer = 1
        ' Formats are sorted by display name; the key is the extension pattern and the value is
        ' the name. i starts at 1 because position 0 is All files. Example: with formats Bitmap,
        ' JPEG and TIFF and a stored DocType "jpeg", the case-insensitive match comes at i = 2, so
        ' FilterIndex becomes 3, the third pair.
        For Each catPair As KeyValuePair(Of String, String) In dpFormats.OrderBy(Function(f2) f2.Value)
            If (nSelected < 0) AndAlso (0 = [String].Compare(sSelected, catPair.Value, True)) Then
                nSelected = i
            End If
            sb.AppendFormat("{0} ({1})|{1}|", catPair.Value, catPair.Key)
            aPrefixes(i) = catPair.Value
            i += 1
        Next
        ' Drops the trailing "|". With no formats, the filter is just the All files pair.
        Dim sFilterAllExts As String = sb.ToString(0, sb.Length - 1)
        openFileDialog.FileDlgFilter = sFilterAllExts
        openFileDialog.FileDlgInitialDirectory = directory
        ' Converts the zero-based position by adding one. When nothing matched, nSelected -1
        ' yields 0.
        openFileDialog.FileDlgFilterIndex = (nSelected + 1)
        openFileDialog.FileDlgMultiselect = True
        openFileDialog.SetFormatControls(dpFormatControls)
        ' Present dialog to the user.
        Dim res As DialogResult = openFileDialog.ShowDialog(m_App.MainForm)
        ' Return or update file list.
        If (res = DialogResult.OK) Then
            Return openFileDialog.FileDlgFilenames
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the text after the first " - " in the key, so "Exposure - Cam 2" gives "Cam 2".
    ''' Returns Nothing when the separator is absent; a Nothing key throws on Contains.
    ''' </summary>
    Private Function GetCameraName(ByVal sControlKey As String) As String
        Dim sControlName As String = Nothing
        If sControlKey.Contains(" - ") Then
            Dim nPosCameraID As Integer = sControlKey.IndexOf(" - ") + 3
            sControlName = sControlKey.Substring(nPosCameraID)
            Return sControlName
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True as soon as IsSupported gives 1 for any listed attribute name, checked in order.
    ''' Any other result for all of them gives False. Names must match the device's attribute names
    ''' exactly, including spaces, as in "WS Acceleration".
    ''' </summary>
    Private Function CustomControls(ByVal CaptAttrs As McCaptDevAttributes) As Boolean
        'Placeholder Code For Custom COntrols
        If CaptAttrs.IsSupported("ShutterOpenDelay") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ShutterCloseDelay") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ReadOutPort") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("SpeedTableEntry") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("PMode") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ClearMode") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ShutterOpenMode") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ShutterState") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ClearCycles") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("Temperature") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("FlipHorizontal") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("FlipVertical") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ReadoutSpeed") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("ShutterMode") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("Cooler") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("Blackout") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("HighSensitivityMode") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("SyncB") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("IntensifierGain") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("WS Acceleration") = 1 Then
            Return True
        ElseIf CaptAttrs.IsSupported("Image File Path") = 1 Then
            Return True
        End If
        Return False
    End Function


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   Custom Control Handlers
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub ctlCaptCustom_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Clears the application, the capture objects and each custom control field so the
        ' disposed panel holds no references to them. Any control field added to the panel belongs
        ' in this list.
        m_App = Nothing
        m_CaptControls = Nothing
        m_Capture = Nothing
        m_CaptDevice = Nothing
        m_CaptAttrs = Nothing
        ShutterOpenControl = Nothing
        ShutterOpenLabel = Nothing
        ShutterOpenUnitsLabel = Nothing
        ShutterCloseControl = Nothing
        ShutterCloseLabel = Nothing
        ShutterCloseUnitsLabel = Nothing
        TimeoutControl = Nothing
        ReadOutPortControl = Nothing
        ReadOutPortLabel = Nothing
        ReadOutPortComboItem0 = Nothing
        ReadOutPortComboItem1 = Nothing
        ReadOutPortComboItem2 = Nothing
        ReadOutPortComboItem3 = Nothing
        SpeedTableControl = Nothing
        SpeedTableLabel = Nothing
        SpeedTableComboItem0 = Nothing
        SpeedTableComboItem1 = Nothing
        SpeedTableComboItem2 = Nothing
        SpeedTableComboItem3 = Nothing
        PModeControl = Nothing
        PModeLabel = Nothing
        PModeComboItem0 = Nothing
        PModeComboItem1 = Nothing
        PModeComboItem2 = Nothing
        PModeComboItem3 = Nothing
        PModeComboItem4 = Nothing
        PModeComboItem5 = Nothing
        PModeComboItem6 = Nothing
        PModeComboItem7 = Nothing
        ClearModeControl = Nothing
        ClearModeLabel = Nothing
        ClearModeComboItem0 = Nothing
        ClearModeComboItem1 = Nothing
        ClearModeComboItem2 = Nothing
        ClearModeComboItem3 = Nothing
        ClearModeComboItem4 = Nothing
        ClearModeComboItem5 = Nothing
        ClearModeComboItem6 = Nothing
        ClearModeComboItem7 = Nothing
        ShutterModeControl = Nothing
        ShutterModeLabel = Nothing
        ShutterModeComboItem0 = Nothing
        ShutterModeComboItem1 = Nothing
        ShutterModeComboItem2 = Nothing
        ShutterModeComboItem3 = Nothing
        ShutterModeComboItem4 = Nothing
        ShutterModeComboItem5 = Nothing
        ShutterModeComboItem6 = Nothing
        ShutterModeComboItem7 = Nothing
        ShutterStateControl = Nothing
        ShutterStateLabel = Nothing
        ShutterStateComboItem0 = Nothing
        ShutterStateComboItem1 = Nothing
        ShutterStateComboItem2 = Nothing
        ShutterStateComboItem3 = Nothing
        ShutterStateComboItem4 = Nothing
        ShutterStateComboItem5 = Nothing
        ShutterStateComboItem6 = Nothing
        ShutterStateComboItem7 = Nothing
        ClearCyclesControl = Nothing
        TemperatureControl = Nothing
        ReadoutSpeedControl = Nothing
        ReadoutSpeedLabel = Nothing
        ReadoutSpeedComboItem0 = Nothing
        ReadoutSpeedComboItem1 = Nothing
        ReadoutSpeedComboItem2 = Nothing
        ReadoutSpeedComboItem3 = Nothing
        ReadoutSpeedComboItem4 = Nothing
        ReadoutSpeedComboItem5 = Nothing
        ReadoutSpeedComboItem6 = Nothing
        ReadoutSpeedComboItem7 = Nothing
        CoolerControl = Nothing
        BlackoutControl = Nothing
        HighSensitivityModeControl = Nothing
        SyncBControl = Nothing
        SyncBLabel = Nothing
        SyncBComboItem0 = Nothing
        SyncBComboItem1 = Nothing
        SyncBComboItem2 = Nothing
        SyncBComboItem3 = Nothing
        FilterExposureControl = Nothing
        FilterExposureLabel = Nothing
        FilterExposureComboItem0 = Nothing
        FilterExposureComboItem1 = Nothing
        FilterExposureComboItem2 = Nothing
        FilterExposureComboItem3 = Nothing
        FilterExposureModeControl = Nothing
        FilterExposureModeLabel = Nothing
        FilterExposureModeComboItem0 = Nothing
        FilterExposureModeComboItem1 = Nothing
        FilterExposureModeComboItem2 = Nothing
        FilterExposureModeComboItem3 = Nothing
        IntensifierGainControl = Nothing
        FanControlControl = Nothing
        WSAccelerationControl = Nothing
        ImageFilePathControl = Nothing
        ImageFilePathButton = Nothing
        ImageFilePathLabel = Nothing
        FlipHorzControl = Nothing
        FlipVertControl = Nothing
    End Sub
End Class  ' ctlCaptCustom
