' Commands that choose, apply and remove lenses. SetSystemLens switches the camera's active lens
' and the global active lens. If that switch replaces the system camera calibration held under the
' empty camera key, it passes the new calibration to the application. ApplyLens follows the same
' two-phase pattern as ApplyDye: preview resolves Input2, and execution writes the lens properties
' and calibration onto every channel image at the current set location, or onto a single image.
' ApplySystemLens wraps ApplyLens using the camera's active lens. DeleteLens removes a lens from
' the selection and then clears the active lens.
Imports QuavoFen.IQL.Application
Imports System.ComponentModel
Imports QuavoFen.Commands.Image
Imports System.Windows.Forms
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Calibrations
Namespace Commands
    Public Class SetSystemLens
        Inherits LensInputCommand
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub
        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            ' Reference comparison: reselecting the current lens cancels the command.
            e.Cancel = (LensCals(CameraName).ActiveCameraLens Is Input.Value)
        End Sub

        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            If Not CheckLensVariable(Application, Input.Value) Then
                Exit Sub
            End If
            Dim ln As McLens = Input.Value
            ' The calibration is captured before the switch so it can be compared by reference
            ' afterwards. The application's system calibration is reassigned only when the lens
            ' change produced a different calibration object.
            Dim oldcal As McSpatialCalib = LensCals("").SystemCameraCalib
            LensCals(CameraName).ActiveCameraLens = ln
            Lenses.ActiveLens = ln
            If oldcal IsNot LensCals("").SystemCameraCalib Then
                Application.SpatialCalibs.SystemCalib = LensCals("").SystemCameraCalib
            End If
            McSystemSettings.ThisAddin().OnUpdateControls()
        End Sub
    End Class
    Public Class ApplyLens
        Inherits LensInputCommand
        Private _Input2 As McCommandInputArgument(Of Object)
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
        ''' Sets the lens and target inputs, then runs, so callers avoid setting the arguments
        ''' directly.
        ''' </summary>
        Public Overridable Overloads Sub Run(ByVal image As Object, ByVal lens As McLens)

            OnRunning()

            Me.Input.Value = lens
            Me.Input2.Value = image
            Me.Run()
        End Sub
        Public Overrides Function GetInputArguments() As System.Collections.Generic.List(Of McCommandInputArgument)
            Dim x As New List(Of McCommandInputArgument)
            x.Add(Me.Input2)
            x.Add(Me.Input)
            Return x
        End Function
        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            MyBase.OnPreviewExecuted(commandSource, e)
            ' An image set is tried first and a single image second; preview cancels when neither
            ' resolves.
            _imSet = QuavoFen.Commands.Image.Common.GetImageSet(Input2.Value)
            If _imSet Is Nothing Then
                _image = QuavoFen.Commands.Image.Common.GetImage(Input2.Value)
                If _image Is Nothing Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End Sub

        Private Sub ApplyLensToImage(ByVal im As McImage, ByVal lens As McLens)

            If lens IsNot Nothing Then
                ' The lens writes its properties onto the image first. The spatial calibration is
                ' replaced only when the camera's table holds a calibration for this lens;
                ' otherwise the image keeps its existing calibration.
                lens.ApplyProperties(im)
                Dim cal As McSpatialCalib = Globals.LensCals(CameraName).GetCal(lens)
                If cal IsNot Nothing Then
                    im.SpatialCalibration = cal
                End If

            Else
                ' A Nothing lens is passed to RemoveLens instead of being applied.
                RemoveLens(im)
            End If
        End Sub
        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            Dim im As McImage = _image
            If _imSet Is Nothing AndAlso im Is Nothing Then
                Exit Sub
            End If
            Dim lens As McLens = Input.Value
            If Not CheckLensVariable(Application, Input.Value) Then
                Exit Sub
            End If

            If _imSet IsNot Nothing Then

                ' Every source along the channel dimension from the current location is processed,
                ' so all channels of the displayed frame get the same lens and calibration.
                For Each src As McImageSetSource In _imSet.GetSourcesAlongDimension(_imSet.GetCurrentLocation(), mcImageSetDimensions.Channel, -1)
                    ApplyLensToImage(src.Image, lens)
                Next

            Else
                ApplyLensToImage(im, lens)
            End If
            ' Clearing the cache stops a later run from reusing a stale target.
            _image = Nothing
            _imSet = Nothing


        End Sub
    End Class
    <ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.STA)> _
    Public Class ApplySystemLens
        Inherits OneInputCommand(Of Object)
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        ''' <summary>
        ''' CameraName selects which camera's active lens is applied; the empty default matches the
        ''' default LensCals key.
        ''' </summary>
        <DefaultValue("")> _
        <CommandParameter()> _
        Public Property CameraName() As String = ""

        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            MyBase.OnPreviewExecuted(commandSource, e)
            ' When Application.Commands.Exists reports this command, the input is replaced by the
            ' currently selected image. Otherwise the value already supplied is kept.
            If Application.Commands.Exists(Me) Then
                Input.Value = Application.SelectedData.Image
            End If
            If QuavoFen.Commands.Image.Common.GetImage(Input.Value) Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If
        End Sub
        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            ' The inner ApplyLens is marked not recordable, so it is not recorded as a step of its
            ' own.
            Dim cc As New ApplyLens
            cc.IsRecordable = False
            ' If the camera has no active lens, this value is Nothing and ApplyLens removes the
            ' lens from the image.
            cc.Input.Value = LensCals(CameraName).ActiveCameraLens
            cc.Input2.Value = Input.Value
            cc.Execute()
            cc = Nothing
        End Sub
    End Class
    Public Class DeleteLens
        Inherits LensInputCommand
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As CancelEventArgs)
            If Application.Commands.Exists(Me) Then
                Dim ln As McLens = Nothing
                ' OnGetActiveLens fills ln by reference, so an interactive delete always targets
                ' the currently active lens.
                McSystemSettings.ThisAddin().OnGetActiveLens(ln)
                Input.Value = ln
            End If
            e.Cancel = (Input.Value Is Nothing)
        End Sub
        Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As EventArgs)
            If Not CheckLensVariable(Application, Input.Value) Then
                Exit Sub
            End If
            Dim cmm As McLens = Input.Value
            ' The active lens is cleared only when RemoveLensFromSelected reports success.
            If RemoveLensFromSelected(cmm) Then
                McSystemSettings.ThisAddin().OnActivateLens(Nothing)
            End If
        End Sub
    End Class
End Namespace
