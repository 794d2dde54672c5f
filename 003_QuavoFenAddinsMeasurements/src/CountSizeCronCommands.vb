' Commands acting on an image's measurements: counting on every frame of a window, re-filtering
' existing measurements, switching blob outlines between lock and unlock, opening the dark, bright
' or manual threshold dialogs, and editing filter ranges. Each class derives from
' MeasurementsCommand and works through the inherited m_md. The counting and filtering commands
' push an undo backup from their SaveUndoState handlers. Counting follows a fixed order: record
' the auto-collect state, prepare the collector, run CountCommand on each frame, then restore
' auto-collect in a Finally block.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports QuavoFen.Commands
Imports QuavoFen.Controls
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.IO
Imports QuavoFen.Utilities

Public Class CountAllFramesCommand
    Inherits MeasurementsCommand


    ' Create a Button for Count measurements
    Public Sub New()
        Me.New(Nothing)
    End Sub

    ''' <summary>
    ''' Every command in this file chains its parameterless constructor here and passes the parent
    ''' with an empty string to the base constructor.
    ''' </summary>
    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    <CommandParameter> _
    Public Property ClearCollector() As Boolean = False

    <CommandParameter> _
     Public Property ClearMeasurements() As Boolean = False

    <CommandParameter> _
    <DefaultValue(True)> _
    Public Property SyncMeasurements() As Boolean = True

    ''' <summary>
    ''' Each step runs a clone of the application command marked non-recordable. Collector and
    ''' measurement clearing are opt-in. Syncing is on by default. Auto-collect is switched off
    ''' whenever it is checked.
    ''' </summary>
    Private Sub PrepareDataCollector()
        If ClearCollector Then
            Dim cleanData As McCommand = Application.Commands("Measure.Data.Collector.Clear").Clone
            cleanData.IsRecordable = False
            cleanData.Execute()
            cleanData = Nothing
        End If
        If ClearMeasurements Then
            Dim cleanData As McCommand = Application.Commands("Measure.Data.Collector.Measurements.Clear").Clone
            cleanData.IsRecordable = False
            cleanData.Execute()
            cleanData = Nothing
        End If
        If SyncMeasurements Then
            Dim syncclcMeasurement As McCommand = Application.Commands("Measure.Data.Collector.Measurements.Sync").Clone
            syncclcMeasurement.IsRecordable = False
            ' The same sync clone runs twice, first for the Image provider and then for the
            ' Measurements provider.
            syncclcMeasurement.Execute("ProviderName = 'Image'")
            syncclcMeasurement.Execute("ProviderName = 'Measurements'")
            syncclcMeasurement = Nothing
        End If

        ' Auto-collect is turned off for the counting run. The caller reads its state before this
        ' method, because afterwards it always reads unchecked.
        Dim bPauseRecording = Application.Commands("Measure.Data.Collector.AutoCollect").Checked
        If bPauseRecording Then
            Dim autoCollect As McCommand = Application.Commands("Measure.Data.Collector.AutoCollect").Clone
            autoCollect.IsRecordable = False
            autoCollect.Execute("CheckState='0'")
            autoCollect = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Called by MultiFrameProcessing.CollectDataFromAllFrames with a frame index and script. It
    ''' returns False only when the CountCommand ended as Canceled, which reports the cancellation
    ''' back to the caller.
    ''' </summary>
    Private Function CountOnActiveFrame(ind As Long, macroScript As SimpleScript) As Boolean
        Dim cmd = New CountCommand(macroScript)
        cmd.Execute()
        If cmd.Status = McCommand.TaskStatus.Canceled Then
            Return False
        End If
        cmd = Nothing
        Return True
    End Function


    Friend Sub CountSizeCollectDataFromAllFrames()
        ' Must be read before PrepareDataCollector unchecks auto-collect, otherwise the Finally
        ' block would never switch it back on.
        Dim bResumeAutoCollect = Application.Commands("Measure.Data.Collector.AutoCollect").Checked
        PrepareDataCollector()
        Try
            ' When no window matches m_md.Image, no frame is counted, but the Finally block still
            ' restores auto-collect.
            Dim window = CType(Application.Windows(m_md.Image, -1), McWindow)
            If window IsNot Nothing Then
                MultiFrameProcessing.CollectDataFromAllFrames(AddressOf CountOnActiveFrame, window, False)
            End If
        Finally
            ' Automatic collection is switched back on once the frames are counted.
            If bResumeAutoCollect Then
                Dim autoCollect As McCommand = Application.Commands("Measure.Data.Collector.AutoCollect").Clone
                autoCollect.IsRecordable = False
                autoCollect.Execute("CheckState='1'")
                autoCollect = Nothing
            End If
        End Try
    End Sub


    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        ' All frames are counted before the base OnExecuted runs.
        CountSizeCollectDataFromAllFrames()
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Private Sub CountCommand_SaveUndoState(sender As Object, e As EventArgs) Handles MyBase.SaveUndoState
        If m_md IsNot Nothing Then
            m_md.PushBackupMeasurements(LocalString("Measurement created"), False)
        End If
    End Sub

End Class

Public Class ApplyFilterRangesCommand
    Inherits MeasurementsCommand


    ' Create a Button for Edit Filter Ranges
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        If m_md Is Nothing Then
            Return
        End If

        ' Parallel lists: subClasses(i) holds the class under which features(i) is re-added after
        ' filtering.
        Dim features As New List(Of McFeatures)()
        Dim subClasses As New List(Of Long)()

        Dim localFeature As McFeatures = Nothing
        For Each mmf As McMMFeature In m_md
            ' Feature sets at indices 0, 1 and 2 of every item are examined. A null set, an empty
            ' set or one already collected (by Contains) is skipped.
            For index As Integer = 0 To 2
                localFeature = mmf.GetFeatures(index)
                If localFeature IsNot Nothing AndAlso Not features.Contains(localFeature) AndAlso localFeature.Count > 0 Then
                    features.Add(localFeature)
                    ' The class comes from the item's first sub-feature, or 1 when it has none.
                    ' For example, two items each holding one distinct non-empty set at index 0
                    ' give two entries, and each carries its own class.
                    If mmf.ListOfSubFeatures().Count > 0 Then
                        subClasses.Add(mmf.ListOfSubFeatures()(0).SfClass)
                    Else
                        subClasses.Add(1)
                    End If

                End If
            Next
        Next


        Dim newFeatures As New List(Of McFeatures)()
        Dim changes = False
        For Each f In features
            ' Filters run on a duplicate, so the current sets stay intact. The results are ORed,
            ' so a change in any set triggers the rebuild.
            Dim newFeature = CType(f.Duplicate, McFeatures)
            newFeatures.Add(newFeature)
            Dim lChanges = ApplyFiltersToFeatures(newFeature, m_md.Options, m_md.Image, Nothing, 0, 0)
            changes = changes Or lChanges
        Next

        If changes Then
            ' All measurements are cleared and each filtered set is re-added as manual
            ' measurements. ActiveClass is switched to that set's recorded class for each add and
            ' restored afterwards. CInt throws if a stored class lies outside the Integer range.
            m_md.Reset()
            Dim currentClass As Long = m_md.Options.ActiveClass
            Dim i = 0
            For Each f In newFeatures
                Dim subClass = subClasses(i)
                m_md.Options.ActiveClass = CInt(subClass)
                m_md.AddFeaturesAsManualMeasurements(f, False)
                i += 1
            Next

            m_md.Options.ActiveClass = CInt(currentClass)
            m_md.UpdateDataTable(McMMData.enumSFDirtyFlags.sfdfAll)

            ' The measurements XML is saved only when something changed and ShouldBackup is set.
            If ShouldBackup Then
                ' Persist measurements
                m_md.SaveLastValidXML()
            End If
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub


    Private Sub ApplyFilterRangesCommand_SaveUndoState(sender As Object, e As EventArgs) Handles MyBase.SaveUndoState
        If m_md IsNot Nothing Then
            m_md.PushBackupMeasurements(My.Resources.MeasurementFiltersApplied, False)
        End If
    End Sub
End Class

Public Class UnlockCommand
    Inherits MeasurementsCommand

    ' Create a Button for Unlock measurements
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    <CommandParameter()> _
    Public Property Lock As Boolean = False

    ''' <summary>
    ''' Derives caption, icon, Lock and Enabled from the image's blobs. For each blob with
    ''' sub-features, only the first displayed object of its first sub-feature is inspected. A
    ''' filled style sets bTestLock, and a style of 0 sets bTestUnlock.
    ''' </summary>
    Public Sub SetFromImage(image As McImage)
        Dim md = GetMD(image, False)
        Dim bEnabled = False, bTestLock = False, bTestUnlock = False, bFilled = False
        If md IsNot Nothing Then
            bFilled = md.Options.FilledOutlines

            For Each mdf In md.Features
                If mdf.IsBlob Then
                    bEnabled = True
                    If mdf.ListOfSubFeatures.Count > 0 Then
                        Dim subFeature = mdf.ListOfSubFeatures()(0)
                        Dim ddos = mdf.FeatureDisplayedObjects(subFeature.GetFeatures)
                        If ddos.Count > 0 Then
                            Dim ddo = ddos.Item(0)
                            If ddo IsNot Nothing Then
                                Dim style = ddo.Style(mcGraphObjStyle.mcGraphObjStyleFilled)
                                bTestLock = bTestLock Or (style = mcGraphObjStyle.mcGraphObjStyleFilled)
                                bTestUnlock = bTestUnlock Or (style = 0)
                            Else
                                ' A null displayed object clears both flags, dropping what earlier
                                ' blobs contributed.
                                bTestLock = False
                                bTestUnlock = False
                            End If
                        End If
                    End If
                End If
            Next
        End If

        ' Lock wins whenever any inspected object is filled. For example, one blob drawn filled
        ' gives the lock caption, Lock = True and an enabled button.
        Dim bCanUnlock = bEnabled
        If bTestLock Then
            Me.Text = My.Resources.LockObjects
            Me.Image = My.Resources.lock_32
            Lock = True
        ElseIf bTestUnlock Or Not bEnabled Then
            ' In the unlock case the button is enabled only when blobs exist and FilledOutlines is
            ' off. If neither flag is set while blobs exist, caption and Lock keep their previous
            ' values and the button stays enabled.
            bCanUnlock = (bEnabled AndAlso bFilled = False)
            Me.Text = My.Resources.UnlockObjects
            Me.Image = My.Resources.unlock_32
            Lock = False
        End If

        Me.Enabled = bCanUnlock
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        If m_md Is Nothing Then
            Return
        End If

        ' Passes the inverse of Lock, so a True Lock calls UnlockObjects(False).
        m_md.UnlockObjects(Not Lock)
    End Sub
End Class

Public Class SegmentDarkCommand
    Inherits MeasurementsCommand


    ' Create a Button for Segment Dark measurements
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        ' The dialog is toggled while recording is paused. Panel controls in any window are then
        ' told to refresh all dirty flags.
        Using New PauseRecording(Nothing)
            ToggleThresholdDialog(mcFindPhase.mcFindPhaseDark, m_md.Options)
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
        End Using
    End Sub
End Class

Public Class SegmentBrightCommand
    Inherits MeasurementsCommand


    ' Create a Button for Segment Bright measurements
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        ' Same sequence as the dark command, with the bright find phase.
        Using New PauseRecording(Nothing)
            ToggleThresholdDialog(mcFindPhase.mcFindPhaseBright, m_md.Options)
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
        End Using
    End Sub
End Class

Public Class SegmentManualCommand
    Inherits MeasurementsCommand


    ' Create a Button for Segment Manual measurements
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)

        Using New PauseRecording(Nothing)
            ' Same sequence, with the multiple-thresholds find phase.
            ToggleThresholdDialog(mcFindPhase.mcFindPhaseMultipleThresholds, m_md.Options)
            gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
        End Using
    End Sub
End Class

Public Class EditFilterRangesCommand
    Inherits MeasurementsCommand


    ' Create a Button for Edit Filter Ranges
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        Using New PauseRecording(Nothing)
            ' Panel controls are refreshed only when the dialog returns True. Nothing is refreshed
            ' on any other result.
            If ShowFilterRangesDialog(m_md.Image, m_md.Options) Then
                gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.PanelControls, Globals.eSource.AnyWindow, McMMData.enumSFDirtyFlags.sfdfAll)
            End If
        End Using
    End Sub
End Class
