' Commands that attach a dye either to the camera and application settings or to an image.
' SetSystemDye makes the dye the camera's active dye and the global active dye, then asks the
' add-in to refresh its controls. ApplyDye works in two phases. OnPreviewExecuted resolves Input2
' to an image set or a single image and caches it in fields. OnExecuted reads that cache, tints or
' untints the target, and then clears it. Because of this, the preview step must succeed before
' execution does anything.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports QuavoFen.Commands.Image
Imports System.Windows.Forms
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Engine
Namespace Commands
    Public Class SetSystemDye
        Inherits DyeInputCommand
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            MyBase.OnPreviewExecuted(commandSource, e)
            ' The comparison is by reference ("Is"), so choosing the dye that is already active
            ' cancels the command without changing anything.
            e.Cancel = (LensCals(CameraName).ActiveCameraDye Is Input.Value)
        End Sub

        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            ' A Nothing dye passes this check, so a Nothing input clears the camera and global
            ' active dyes. If a script is active and the dye is not one of its variables, the
            ' check defines one and aborts when that fails.
            If Not CheckDyeVariable(Application, Input.Value) Then
                Exit Sub
            End If
            Dim cmm As McDye = Input.Value
            ' LensCals is keyed by CameraName, and the default key is the empty string.
            LensCals(CameraName).ActiveCameraDye = cmm
            Dyes.ActiveDye = cmm
            McSystemSettings.ThisAddin().OnUpdateControls()
        End Sub
    End Class
    Public Class ApplyDye
        Inherits DyeInputCommand
        ''' <summary>
        ''' Input2 is typed Object because preview accepts anything that resolves to an image set or
        ''' an image.
        ''' </summary>
        Private _Input2 As McCommandInputArgument(Of Object)
        ''' <summary>
        ''' _image and _imSet are filled only by OnPreviewExecuted, read by OnExecuted, and reset to
        ''' Nothing afterwards.
        ''' </summary>
        Private _image As McImage
        Private _imSet As McImageSet
        Public Sub New()
            MyBase.New()
            _Input2 = New McCommandInputArgument(Of Object)(Me, True)
        End Sub
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
            _Input2 = New McCommandInputArgument(Of Object)(Me, True)
        End Sub
        Public Property Input2() As McCommandInputArgument(Of Object)
            Get
                Return _Input2
            End Get
            Set(ByVal value As McCommandInputArgument(Of Object))
                _Input2 = value
            End Set
        End Property
        ''' <summary>
        ''' Fills both inputs before running, so callers can apply a dye to a target without setting
        ''' the arguments themselves.
        ''' </summary>
        Public Overridable Overloads Sub Run(ByVal image As Object, ByVal dye As McDye)

            OnRunning()

            Me.Input.Value = dye
            Me.Input2.Value = image
            Me.Run()
        End Sub
        ''' <summary>
        ''' Input2 (the target) is listed before Input (the dye).
        ''' </summary>
        Public Overrides Function GetInputArguments() As System.Collections.Generic.List(Of McCommandInputArgument)
            Dim x As New List(Of McCommandInputArgument)
            x.Add(Me.Input2)
            x.Add(Me.Input)
            Return x
        End Function
        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            MyBase.OnPreviewExecuted(commandSource, e)
            ' An image set is tried first. A single image is looked up only when no set is found,
            ' and the command cancels if neither resolves.
            _imSet = QuavoFen.Commands.Image.Common.GetImageSet(Input2.Value)
            If _imSet Is Nothing Then
                _image = QuavoFen.Commands.Image.Common.GetImage(Input2.Value)
                If _image Is Nothing Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End Sub
        Private Sub ApplyDyeToImage(ByVal im As McImage, ByVal dye As McDye)
            ' A Nothing dye removes the tint and its properties instead of applying a new tint.
            If dye IsNot Nothing Then

                Dim cc As New QuavoFen.Commands.Image.Tint
                cc.DyeName = dye.Name
                cc.ApplyProperties = True
                cc.Run(im)
                cc = Nothing

            Else
                Dim cc As New QuavoFen.Commands.Image.TintRemove
                cc.RemoveProperties = True
                cc.Run(im)
                cc = Nothing
            End If

        End Sub
        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            Dim im As McImage = _image
            ' This guard stops execution when preview did not run or found no target.
            If _imSet Is Nothing AndAlso im Is Nothing Then
                Exit Sub
            End If

            Dim dye As McDye = Input.Value
            If Not CheckDyeVariable(Application, Input.Value) Then
                Exit Sub
            End If

            If _imSet IsNot Nothing Then
                Dim loc As McImageSetLocation
                ' Only the source at the exact current location is tinted, so one channel image
                ' changes, unlike ApplyLens, which covers all channels.
                Dim src As McImageSetSource = _imSet.GetSourceAtLocation(_imSet.GetCurrentLocation(), mcImageSetLocationMatchTypes.Exact)
                ApplyDyeToImage(src.Image, dye)
                ' The channel coordinate of the current location selects the channel, so the dye
                ' is also recorded in that channel's metadata.
                loc = _imSet.GetCurrentLocation().Item(mcImageSetDimensions.Channel)
                Dim srcChan As McImageSetImageChannel = _imSet.Channels(loc)
                srcChan.Dye = dye
            Else
                ApplyDyeToImage(im, dye)
            End If
            ' Clearing the cache stops a later run from reusing a stale target.
            _image = Nothing
            _imSet = Nothing
        End Sub
    End Class
End Namespace
