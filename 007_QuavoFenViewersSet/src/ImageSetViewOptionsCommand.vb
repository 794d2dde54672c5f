' A viewer command that reads, records and applies display options for an image set view: active
' region, color composite mode, per-dimension view location and active dimension. When it is built
' around a document view, it seeds its location and active dimension from the set's current
' location, and it marks dimensions of length one or less with -1. Before it executes,
' OnPreviewExecuted resolves the target view from the input or the active window, cancels unless
' the view shows an image set, checks the locations, and then defers to the base. ApplyProperty
' sends ViewLocation to the view itself, and SaveParameterAsCode writes it as explicit Add calls.
Imports System.IO
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Sets
Imports System.ComponentModel


''' <summary>
''' A viewer command for specifying how to display the image set.
''' </summary>
<ThreadingBehaviorAttribute(Behavior:=ThreadAffinity.AMC)> _
<CanDisplaySelectionAttribute()> _
<CanRecordSelectionAttribute()> _
<CanMergePropertiesAttribute()> _
Public Class ImageSetViewOptionsCommand
    Inherits BaseObjectCommand(Of Properties)

    ''' <summary>
    ''' Keys passed to AddProp by the property setters. SetCanColorComposite has no setter, so
    ''' nothing in this class marks it.
    ''' </summary>
    Public Enum Properties
        SetCanColorComposite
        ActiveRegionInUse
        ColorCompositeView
        ViewLocation
        ActiveDimension
    End Enum

    Private _view As IMcDocumentView = Nothing
    ''' <summary>
    ''' True only when the command is built with a parent and no object. Together with
    ''' _locationWasAccessed, it gates the location check in OnPreviewExecuted.
    ''' </summary>
    Private _setLocationOnGet As Boolean = False
    ''' <summary>
    ''' Set by the ViewLocation getter, so any read of the property counts, not only writes.
    ''' </summary>
    Private _locationWasAccessed As Boolean = False
    Private _setCanColorComposite As Boolean

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    ''' <summary>
    ''' obj is cast to a document view. If it is not one, _view stays Nothing and SetupFromImageSet
    ''' returns without changing anything.
    ''' </summary>
    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj)
        If Not obj Is Nothing Then
            _view = TryCast(obj, QuavoFen.IQL.Application.IMcDocumentView)
            SetupFromImageSet()
        ElseIf parent IsNot Nothing Then
            Me._setLocationOnGet = True
        End If
    End Sub

    Public Overrides ReadOnly Property [Imports]() As String()
        Get
            Return {"QuavoFen.Viewers.Set", "QuavoFen.IQL.Sets"}
        End Get
    End Property

    ''' <summary>
    ''' Seeds the command from the view but leaves Input unset, unlike FromDocumentView.
    ''' </summary>
    Public Overloads Shared Function FromObject(ByVal obj As McSetLocationViewBase) As ImageSetViewOptionsCommand
        Dim command = New ImageSetViewOptionsCommand(Nothing, obj)
        Return command
    End Function

    ''' <summary>
    ''' Input argument is an Image Set, a view or a window, else Active window is used
    ''' </summary>
    Public Property Input As McCommandInputArgument(Of Object) = New McCommandInputArgument(Of Object)(Me, True)

    ''' <summary>
    ''' Stores the argument in Input before the parameterless Run, so OnPreviewExecuted can resolve
    ''' the view from it.
    ''' </summary>
    Public Overloads Overridable Sub Run(ByVal inputValue As Object)
        OnRunning()
        Me.Input.Value = inputValue
        Me.Run()
    End Sub

    <CommandParameterAttribute()> _
    Public ReadOnly Property SetCanColorComposite() As Boolean
        Get
            Return Me._setCanColorComposite
        End Get
    End Property

    <CommandParameterAttribute()> _
    Public Property ActiveRegionInUse() As mcImageSetActivePortionTypes
        Get
            Return Me._activeRegionInUse
        End Get
        Set(ByVal value As mcImageSetActivePortionTypes)
            Me._activeRegionInUse = value
            AddProp(Properties.ActiveRegionInUse)
        End Set
    End Property
    Private _activeRegionInUse As mcImageSetActivePortionTypes

    <CommandParameterAttribute()> _
    Public Property ColorCompositeView() As Boolean
        Get
            Return Me._colorCompositeView
        End Get
        Set(ByVal value As Boolean)
            Me._colorCompositeView = value
            AddProp(Properties.ColorCompositeView)
        End Set
    End Property
    Private _colorCompositeView As Boolean

    ''' <summary>
    ''' Update view Location with image set values
    ''' </summary>
    <CommandParameterAttribute()> _
    Public Property ViewLocation As McImageSetLocations
        Get
            ' Marking the read here lets OnPreviewExecuted check and default the locations for
            ' parent-built commands.
            _locationWasAccessed = True
            Return Me._viewLocation
        End Get
        Set(ByVal value As McImageSetLocations)
            Me._viewLocation = value
            AddProp(Properties.ViewLocation)
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty collection, so the getter does not return Nothing before
    ''' SetupFromImageSet runs.
    ''' </summary>
    Private _viewLocation As McImageSetLocations = New McImageSetLocationsClass

    <CommandParameterAttribute()> _
    Public Property ActiveDimension As mcImageSetDimensions
        Get
            Return Me._activeDimension
        End Get
        Set(ByVal value As mcImageSetDimensions)
            Me._activeDimension = value
            AddProp(Properties.ActiveDimension)
        End Set
    End Property
    Private _activeDimension As mcImageSetDimensions


    ''' <summary>
    ''' _setCanColorComposite has no setter, so it is copied onto the clone here explicitly.
    ''' </summary>
    Public Overrides Function Clone(ByVal newParent As McCommand) As McCommand
        Dim newTarget As ImageSetViewOptionsCommand
        newTarget = DirectCast(MyBase.Clone(newParent), ImageSetViewOptionsCommand)
        newTarget._setCanColorComposite = Me.SetCanColorComposite
        Return newTarget
    End Function

    Public Overrides Sub SaveParameterAsCode(ByVal writer As TextWriter, ByVal tabs As String, ByVal p As PropertyDescriptor, Optional ByVal Flags As QuavoFen.IQL.Application.McCommand.RecordingFlags = 0)
        ' ViewLocation cannot be written as a single value, so it is emitted as a New statement
        ' followed by one Add line per kept dimension.
        If p.Name = "ViewLocation" Then
            writer.WriteLine(tabs + vbTab + String.Format("{0}.{1} = New McImageSetLocations", InstanceName, p.Name))
            For i As mcImageSetDimensions = 0 To mcImageSetDimensions.DimImagePage
                ' When ColorCompositeView is True, dimension 0 is skipped; when it is False, every
                ' dimension up to DimImagePage is considered.
                If i <> 0 Or ColorCompositeView = False Then
                    Dim loc As McImageSetLocation = _viewLocation(i)
                    ' -1 marks a dimension with length of at most one, so such dimensions produce
                    ' no Add line.
                    If loc.Location <> -1 Then
                        writer.WriteLine(tabs + vbTab + String.Format("{0}.{1}.Add(mcImageSetDimensions.{2}, {3})", InstanceName, p.Name, i, ValueToCodeString(loc.Location, Flags)))
                    End If
                End If
            Next
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub

    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.ViewLocation
                ' DirectCast of Nothing yields Nothing. Any non-Nothing _view must therefore be a
                ' McSetLocationViewBase, or the cast throws.
                Dim view As McSetLocationViewBase = DirectCast(_view, McSetLocationViewBase)
                If view IsNot Nothing Then
                    view.UpdateViewLocation(_viewLocation)
                End If
            Case Else
                MyBase.ApplyProperty(toObj, prop)
        End Select
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        ' A command already registered in Application.Commands always targets the active window,
        ' which replaces any caller-supplied input.
        If Application.Commands.Exists(Me) Then
            Me.Input.Value = Application.ActiveWindowEx
        End If
        If Me.Input.Value Is Nothing Then
            Me.Input.Value = Application.ActiveWindowEx
        End If
        If Me.Input.Value Is Nothing Then
            e.Cancel = True
            Return
        End If
        If TypeOf Me.Input.Value Is QuavoFen.IQL.Application.McWindow Then
            _view = TryCast(Input.Value.DocumentView, QuavoFen.IQL.Application.IMcDocumentView)
        ElseIf TypeOf Input.Value Is QuavoFen.IQL.Application.IMcDocumentView Then
            _view = TryCast(Input.Value, QuavoFen.IQL.Application.IMcDocumentView)
        End If
        ' Cancels when there is no view, no document, or the document is not an image set.
        ' BaseObject is only set after this check.
        If _view Is Nothing OrElse _view.Document Is Nothing OrElse _view.Document.DataType <> QuavoFen.IQL.Application.mcDocumentType.ImageSet Then
            e.Cancel = True
            Return
        End If
        Me.BaseObject = _view
        ' Runs only for commands built with a parent and no object, and only after ViewLocation
        ' has been read.
        If _setLocationOnGet And _locationWasAccessed Then
            Dim set_ As McImageSet = _view.Document.Data
            For Each _location As McImageSetLocation In _viewLocation
                ' Unused dimensions default to 0. Other values must lie in 0 to max-1; for
                ' example, with max 5, a location of 5 throws.
                If _location.Location = -1 Then
                    _location.Location = 0
                Else
                    Dim max = set_.GetMaximumDimensionLength(_location.Dimension)
                    If _location.Location < 0 Or _location.Location >= max Then
                        Throw New Exception(My.Resources.sLocationError)
                    End If
                End If
            Next
            ' Marks ViewLocation again so the checked values reach ApplyProperty.
            AddProp(Properties.ViewLocation)
        End If
        MyBase.OnPreviewExecuted(commandSource, e)
    End Sub

    Public Shared Function FromWindow(ByVal window As QuavoFen.IQL.Application.McWindow) As QuavoFen.Viewers.[Set].ImageSetViewOptionsCommand
        ' Returns Nothing rather than a command when there is no window or the window has no view.
        If window Is Nothing OrElse window.DocumentView Is Nothing Then Return Nothing
        Return FromDocumentView(window.DocumentView)
    End Function

    Public Shared Function FromDocumentView(ByVal view As QuavoFen.IQL.Application.IMcDocumentView) As QuavoFen.Viewers.[Set].ImageSetViewOptionsCommand
        ' The view is both the seed object and the Input, so OnPreviewExecuted targets it unless
        ' the command is registered in Application.Commands.
        Dim command = New ImageSetViewOptionsCommand(Nothing, view)
        command.Input.Value = view
        Return command
    End Function

    ''' <summary>
    ''' Returns Nothing as soon as any link from view to document to image set is missing.
    ''' </summary>
    Private Function GetSet() As McImageSet
        If _view Is Nothing Then Return Nothing
        Dim doc As SetDocument
        doc = TryCast(_view.Document, SetDocument)
        If doc Is Nothing Then Return Nothing
        Dim set_ As McImageSet
        set_ = TryCast(doc.Data, McImageSet)
        If set_ Is Nothing Then Return Nothing

        Return set_
    End Function

    Private Sub SetupFromImageSet()
        Dim set_ As McImageSet = GetSet()
        If set_ Is Nothing Then Return
        Dim location As IMcImageSetLocations = set_.GetCurrentLocation()
        ' The fields are filled directly rather than through the setters, so seeding marks no
        ' properties for applying.
        _viewLocation.CopyFrom(location)
        For i As mcImageSetDimensions = 0 To mcImageSetDimensions.DimImagePage
            ' Dimensions whose length at the current location is one or less get -1. They are then
            ' left out of recorded code and reset to 0 during the check in OnPreviewExecuted.
            If set_.GetDimensionLength(i, _viewLocation) <= 1 Then
                _viewLocation(i).Location = -1
            End If
        Next
        _activeDimension = set_.ActiveDimension
    End Sub

End Class
