' Builds new images from the measured objects held in m_md: a mask, a mask sequence over all
' frames, an image with objects coloured by a chosen measurement, and a Voronoi map. Each command
' stores its image in Output.Value before calling the base OnExecuted. The sorted-objects and
' Voronoi commands hold an options sub-command. It is created lazily from an options object and
' copied into m_md's options just before the image is made. When recording, that sub-command
' writes all of its own properties under the name "<InstanceName>.Options".
Imports QuavoFen.IQL.Application
Imports QuavoFen.Commands.Overlays
Imports Janus.Windows.GridEX

''' <summary>
'''    Create a mask from objects in the current selection 
''' </summary>
Public Class CreateMaskCommand
    Inherits MeasurementsCommandCreateImage
    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub


    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        ' Both flag values are passed together, so the mask is made at the source's size and type
        ' and keeps the measurements, as the flag names state.
        Output.Value = m_md.CreateMask(IQL.Engine.mcImageCreateFlags.mcImageCreateInitToSourceSizeAndType +
                                       IQL.Engine.mcImageCreateFlags.mcImageCreateSaveMeasurements)
        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class


''' <summary>
''' Create Mask for all frames
''' </summary>
Public Class CreateMaskAllFramesCommand
    Inherits MeasurementsCommandCreateImage
    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Collects one mask frame per processed frame across the MaskOfActiveFrame callbacks. Nothing
    ''' means no frame has produced a mask yet in this run.
    ''' </summary>
    Private _outSeq As IQL.Engine.McImage = Nothing


    ''' <summary>
    ''' Called once per frame by CollectDataFromAllFrames. It first re-counts objects on the active
    ''' frame with a CountCommand under the given script, then builds that frame's mask. It returns
    ''' False when the count is aborted, in which case no mask is made for that frame.
    ''' </summary>
    Private Function MaskOfActiveFrame(ByVal ind As Long, ByVal macroScript As Commands.SimpleScript) As Boolean
        'first count the objects of the current image
        Dim cnt As New CountCommand(macroScript)

        ' m_md.Image is the image whose active frame is being handled, so the count runs on the
        ' current frame's objects.
        cnt.Input.Value = m_md.Image

        cnt.Execute()
        If cnt.Status = McCommand.TaskStatus.mcTaskAborted Then Return False
        cnt = Nothing

        Dim maskImg As IQL.Engine.McImage = m_md.CreateMask(IQL.Engine.mcImageCreateFlags.mcImageCreateInitToSourceSizeAndType +
                                       IQL.Engine.mcImageCreateFlags.mcImageCreateSaveMeasurements)

        'if we are the first frame  save the maskedImage as the output image, else we copy the masked image to the output image

        If _outSeq Is Nothing Then
            ' The first frame's mask image becomes the output sequence itself rather than being
            ' copied.
            _outSeq = maskImg
        Else
            ' Later masks move their single frame (index 0, count 1) to the end of _outSeq. For
            ' example, after three frames _outSeq holds three frames in processing order.
            maskImg.MoveFrames(0, 1, _outSeq, _outSeq.FrameCount)
        End If
        Return True

    End Function

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        ' 
        '  Create the mask from the objects of the current image for all frames of the current image
        ' 
        _outSeq = Nothing


        ' The window showing m_md.Image supplies the frames. If no window is found, no frame is
        ' processed and Output receives Nothing.
        Dim win As McWindow = Me.Application.Windows(m_md.Image, -1)


        If Not win Is Nothing Then
            QuavoFen.Commands.MultiFrameProcessing.CollectDataFromAllFrames( _
                      AddressOf MaskOfActiveFrame, win, False)

        End If
        ' This is Nothing when there is no window or when no frame produced a mask.
        Output.Value = _outSeq


        MyBase.OnExecuted(commandSource, e)
        ' Cleared after the base call so the command does not keep the sequence alive between
        ' runs.
        _outSeq = Nothing

    End Sub
End Class


''' <summary>
'''   Create a map of objects colored to a certain property values
''' </summary>
Public Class CreateSortedObjectsImageCommand
    Inherits MeasurementsCommandCreateImage

    ''' <summary>
    ''' Options object used to seed the Options sub-command the first time it is read.
    ''' </summary>
    Private opt As SortedObjectImageOptions
    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub
    ''' <summary>
    ''' A Nothing obj falls back to the add-in's SortedOptions. The measurement defaults to the
    ''' default region measurement name.
    ''' </summary>
    Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent)
        If obj Is Nothing Then obj = McMeasurements.ThisAddin.Options.SortedOptions
        Me.Measurement = New MeasEntry(McMeasurements.ThisAddin.Options.GetDefaultMeasurementName(McMMSubFeature.mcmmsfTypes.mcmmsfRegion).CombinedName)
        opt = obj
    End Sub

    Private _options As SortedObjectsOptionsCommand

    <CommandParameter()> _
    Public Property Options() As SortedObjectsOptionsCommand

        Get
            ' The sub-command is created lazily, so it reflects opt as it is on first access.
            If _options Is Nothing Then
                _options = New SortedObjectsOptionsCommand(Nothing, opt)
            End If
            Return _options
        End Get

        Set(ByVal value As SortedObjectsOptionsCommand)
            ' A clone is stored, so later changes to the caller's instance do not affect this
            ' command.
            _options = value.Clone
        End Set
    End Property

    Private _measurement As MeasEntry

    <CommandParameter()> _
    Public Property Measurement() As MeasEntry
        Get
            Return _measurement
        End Get
        Set(ByVal value As MeasEntry)
            ' A new MeasEntry is built from the combined name, so the command never shares the
            ' caller's entry.
            _measurement = New MeasEntry(value.CombinedName)
        End Set
    End Property

    ''' <summary>
    ''' Options is recorded as a nested command with all of its properties, and only when its
    ''' descriptor is visible. Measurement is written as one assignment line. Every other parameter
    ''' uses the base recording.
    ''' </summary>
    Overrides Sub SaveParameterAsCode(ByVal writer As IO.TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As RecordingFlags = RecordingFlags.None)
        If p.Name = "Options" Then
            Dim mco As McCommandExtended = CallByName(Me, p.Name, CallType.Get)
            If Not mco Is Nothing AndAlso GetPropertyDescriptor(p.Name).Visible Then
                mco.RecordAllProperties = True
                mco.InstanceName = Me.InstanceName & "." & p.Name
                mco.SaveParametersAsCode(writer, tabs)
            End If

        ElseIf p.Name = "Measurement" Then
            ' For an instance named "cmd", this writes tabs, one extra tab, then "cmd.Measurement
            ' = " followed by the entry's recording string.
            Dim buf As String = tabs & vbTab & String.Format("{0}.{1} = {2}", Me.InstanceName, p.Name, Measurement.CreateRecordingString(Me))
            writer.WriteLine(buf)
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub


    ''' <summary>
    ''' Filled by CreateSortedImage and held until the command reaches the done status.
    ''' </summary>
    Dim sObjs As McSortedObjects = Nothing
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        ' The recorded options are pushed into m_md before the image is made, so the sorted image
        ' uses them.
        Options.ApplyProperties(m_md.Options.SortedOptions)
        'pause recording since we recorded all properties of sorted Options above
        Using New PauseRecording
            ' Recording is paused because the sorted options were already recorded as properties
            ' of Options.
            Output.Value = m_md.CreateSortedImage(Measurement, sObjs)
        End Using
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Overrides Sub OnStatusChanged(ByVal sender As IQL.Application.McCommand, ByVal e As EventArgs)
        MyBase.OnStatusChanged(sender, e)
        ' Only on completion are the sorted objects' events attached to the output image and the
        ' reference dropped. On other status changes sObjs is kept.
        If Me.Status = McCommand.TaskStatus.mcTaskDone Then
            If Not sObjs Is Nothing Then
                sObjs.AttachEvents(Output.Value)
            End If
            sObjs = Nothing

        End If
    End Sub

End Class

''' <summary>
'''   Create a voronoi map of all objects on the screen
''' </summary>
Public Class CreateVoronoiMapCommand
    Inherits MeasurementsCommandCreateImage

    ''' <summary>
    ''' Options object used to seed the Voronoi options sub-command lazily.
    ''' </summary>
    Private opt As VoronoiOptions
    Sub New()
        Me.New(Nothing)
    End Sub
    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub
    Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent)
        ' A Nothing obj falls back to the add-in's Voronoi options.
        If obj Is Nothing Then obj = McMeasurements.ThisAddin.Options.Voronoi
        opt = obj
    End Sub

    Private _options As VoronoiOptionsCommand

    <CommandParameter()> _
    Public Property Options() As VoronoiOptionsCommand

        Get
            If _options Is Nothing Then
                _options = New VoronoiOptionsCommand(Nothing, opt)
            End If
            Return _options
        End Get

        Set(ByVal value As VoronoiOptionsCommand)
            ' A clone is stored, so the caller's instance stays independent.
            _options = value.Clone
        End Set
    End Property

    Overrides Sub SaveParameterAsCode(ByVal writer As IO.TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As RecordingFlags = RecordingFlags.None)
        If p.Name = "Options" Then
            Dim mco As McCommandExtended = CallByName(Me, p.Name, CallType.Get)
            If Not mco Is Nothing AndAlso GetPropertyDescriptor(p.Name).Visible Then
                mco.RecordAllProperties = True
                mco.InstanceName = Me.InstanceName & "." & p.Name
                mco.SaveParametersAsCode(writer, tabs)
            End If

        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        ' The options are copied into m_md before the map is built, so CreateVoronoiMap sees them.
        Options.ApplyProperties(m_md.Options.Voronoi)
        Output.Value = m_md.CreateVoronoiMap()

        MyBase.OnExecuted(commandSource, e)
    End Sub

End Class
