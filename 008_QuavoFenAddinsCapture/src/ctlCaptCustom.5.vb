' Restores a fixed list of capture device attributes to their default values when the reset button
' is clicked, and re-initializes the panel's controls on refresh. The click handler works through
' the class's m_CaptAttrs collection by string key. For each name it asks IsSupported, and only
' when the answer is TM1_Yes does it copy Default into Value and, for attributes that report
' preview support, PvwDefault into PvwValue. Keys are visited in source order, four in the first
' group and seventeen in the second, so if a lookup, cast or assignment throws, the keys before it
' stay reset and those after it are never visited. Refresh runs InitControls before the base
' refresh.
#Region "Imports"
Imports IQDispD2CS = QuavoFen.IQL.Display.D2D2LUT

Imports IQCapt = QuavoFen.IQL.Capture
#End Region

#Region "ctlCaptCustom"

Partial Public Class ctlCaptCustom
    Inherits CaptureSubPanel

#Region "Private members"

#End Region

#Region "Init controls"

    ''' <summary>
    ''' Runs on each click of btnReset and changes only attribute values; it calls neither
    ''' InitControls nor Refresh itself. Every block below has the same shape, so adding an
    ''' attribute means copying one block and changing all ten occurrences of its key string
    ''' together, since a key changed in only some places would test one attribute and reset
    ''' another.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click

#Region "std attrs"

        ' IsSupported is compared against TM1_Yes only, so any other answer leaves the attribute
        ' exactly as it was, and the indexer lookups that follow run only for keys the collection
        ' reports as supported.
        If (m_CaptAttrs.IsSupported("ShutterOpenDelay") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            ' The indexed item must implement IMcCaptDevAttribute2, because DirectCast throws
            ' InvalidCastException otherwise. The main value is reset before the preview value,
            ' and each DirectCast repeats the lookup by key instead of holding one reference to
            ' the attribute.
            DirectCast(m_CaptAttrs("ShutterOpenDelay"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ShutterOpenDelay"), IQCapt.IMcCaptDevAttribute2).Default
            ' Preview values are touched only when SupportPvw is true; for example, a supported
            ' ShutterOpenDelay with SupportPvw False ends with Value equal to Default and PvwValue
            ' unchanged.
            If (DirectCast(m_CaptAttrs("ShutterOpenDelay"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ShutterOpenDelay"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ShutterOpenDelay"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ShutterCloseDelay") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ShutterCloseDelay"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ShutterCloseDelay"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ShutterCloseDelay"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ShutterCloseDelay"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ShutterCloseDelay"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        ' ReadOutPort here and ReadoutSpeed further down are separate keys, so each gets its own
        ' support check and its own reset.
        If (m_CaptAttrs.IsSupported("ReadOutPort") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ReadOutPort"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ReadOutPort"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ReadOutPort"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ReadOutPort"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ReadOutPort"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        ' Last of the four keys in the std attrs group; the region only groups the source and has
        ' no effect on which keys are reset or in what order.
        If (m_CaptAttrs.IsSupported("SpeedTableEntry") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("SpeedTableEntry"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("SpeedTableEntry"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("SpeedTableEntry"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("SpeedTableEntry"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("SpeedTableEntry"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

#End Region

#Region "Non supported proposed"

        ' The remaining seventeen keys follow the same test-then-reset pattern; for a device that
        ' reports none of them as TM1_Yes this whole group changes nothing.
        If (m_CaptAttrs.IsSupported("PMode") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("PMode"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("PMode"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("PMode"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("PMode"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("PMode"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ClearMode") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ClearMode"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ClearMode"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ClearMode"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ClearMode"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ClearMode"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ShutterOpenMode") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ShutterOpenMode"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ShutterOpenMode"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ShutterOpenMode"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ShutterOpenMode"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ShutterOpenMode"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ShutterState") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ShutterState"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ShutterState"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ShutterState"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ShutterState"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ShutterState"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ClearCycles") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ClearCycles"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ClearCycles"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ClearCycles"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ClearCycles"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ClearCycles"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        ' Temperature is handled like every other key: its Default is written straight to Value,
        ' and this handler does no range check or conversion of its own.
        If (m_CaptAttrs.IsSupported("Temperature") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("Temperature"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("Temperature"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("Temperature"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("Temperature"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("Temperature"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("FlipHorizontal") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("FlipHorizontal"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("FlipHorizontal"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("FlipHorizontal"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("FlipHorizontal"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("FlipHorizontal"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("FlipVertical") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("FlipVertical"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("FlipVertical"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("FlipVertical"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("FlipVertical"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("FlipVertical"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ReadoutSpeed") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ReadoutSpeed"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ReadoutSpeed"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ReadoutSpeed"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ReadoutSpeed"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ReadoutSpeed"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("ShutterMode") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("ShutterMode"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("ShutterMode"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("ShutterMode"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("ShutterMode"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("ShutterMode"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("Cooler") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("Cooler"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("Cooler"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("Cooler"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("Cooler"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("Cooler"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("Blackout") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("Blackout"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("Blackout"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("Blackout"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("Blackout"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("Blackout"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("HighSensitivityMode") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("HighSensitivityMode"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("HighSensitivityMode"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("HighSensitivityMode"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("HighSensitivityMode"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("HighSensitivityMode"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("SyncB") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("SyncB"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("SyncB"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("SyncB"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("SyncB"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("SyncB"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        If (m_CaptAttrs.IsSupported("IntensifierGain") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("IntensifierGain"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("IntensifierGain"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("IntensifierGain"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("IntensifierGain"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("IntensifierGain"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        ' Keys are matched by their string, including the embedded space, so this block and the
        ' next depend on the collection using exactly these spellings.
        If (m_CaptAttrs.IsSupported("WS Acceleration") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("WS Acceleration"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("WS Acceleration"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("WS Acceleration"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("WS Acceleration"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("WS Acceleration"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

        ' Image File Path is the final key visited; if no step has thrown by the end of this
        ' block, every key reported as TM1_Yes in both groups holds its default.
        If (m_CaptAttrs.IsSupported("Image File Path") = IQDispD2CS.EnmSupKind.TM1_Yes) Then
            DirectCast(m_CaptAttrs("Image File Path"), IQCapt.IMcCaptDevAttribute2).Value = DirectCast(m_CaptAttrs("Image File Path"), IQCapt.IMcCaptDevAttribute2).Default
            If (DirectCast(m_CaptAttrs("Image File Path"), IQCapt.IMcCaptDevAttribute2).SupportPvw) Then _
                DirectCast(m_CaptAttrs("Image File Path"), IQCapt.IMcCaptDevAttribute2).PvwValue = DirectCast(m_CaptAttrs("Image File Path"), IQCapt.IMcCaptDevAttribute2).PvwDefault
        End If

#End Region

    End Sub

    ''' <summary>
    ''' Overridden so that each refresh first rebuilds the controls through InitControls and then
    ''' runs the base class's own refresh.
    ''' </summary>
    Public Overrides Sub Refresh()
        ' Whatever InitControls sets on the controls is in place before MyBase.Refresh runs;
        ' reversing the two calls would run the base refresh first, against the controls as they
        ' were.
        Me.InitControls()
        MyBase.Refresh()
    End Sub

#End Region

End Class

#End Region
