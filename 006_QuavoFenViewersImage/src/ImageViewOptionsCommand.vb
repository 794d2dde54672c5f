' Exposes a frames host's frame selection as recordable command parameters: frame count, active
' frame index, active frame ranges, whether ranges are used, and a nested view command.
' OnPreviewExecuted resolves the host from the input, makes it the BaseObject and caches its frame
' count. ReadProperty and ApplyProperty then move values between the host and these properties,
' converting ActiveFrameRange between the host's loosely typed form and a List(Of RangeL).
' SaveParameterAsCode writes that list out as code, and ActiveFrameIndices flattens the selection
' into single frame numbers.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Engine
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Editors
Imports DevComponents.DotNetBar


<ThreadingBehavior(Behavior:=ThreadAffinity.UI)> _
Public Class ImageViewOptionsCommand
    Inherits BaseObjectCommand(Of ImageViewOptionsCommand.Properties)


  

    ''' <summary>
    ''' Filled only by OnPreviewExecuted, ReadProperty and Clone; FrameCount has no setter and
    ''' ApplyProperty never writes it back.
    ''' </summary>
    Protected _frameCount As Long
    Protected _view As McViewClassCommand
    Protected _framesHost As IMcFramesHost

    Public Sub New()
        Me.New(Nothing, Nothing)
    End Sub
    Public Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand, ByVal obj As Object)
        MyBase.New(parent, obj)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        Me._view = Nothing
    End Sub

    Public Overrides ReadOnly Property References As String()
        Get
            Return New String() {Me.AssemblyName, "QuavoFen.IQL.Display.Viewer.dll"}
        End Get
    End Property

    ''' <summary>
    ''' Holds either an McWindow or an IMcDocumentView, which OnPreviewExecuted resolves to the
    ''' frames host.
    ''' </summary>
    Public Property Input As New McCommandInputArgument(Of Object)(Me, True)

    Public Overridable Overloads Sub Run(ByVal input As Object)
        OnRunning()
        Me.Input.Value = input
        Run()
    End Sub
#Region " View "
    Private _activeFrameIndex As Long
    <CommandParameterAttribute()> _
    Public Property ActiveFrameIndex As Long
        Get
            Return Me._activeFrameIndex
        End Get
        Set(ByVal value As Long)
            Me._activeFrameIndex = value
            ' Every setter in this region registers its Properties member through AddProp.
            Me.AddProp(Properties.ActiveFrameIndex)
        End Set
    End Property

    Private _activeFrameRange As List(Of RangeL)

    <CommandParameterAttribute()> _
    Public Property ActiveFrameRange As List(Of RangeL)
        Get
            ' Created on first read, so the getter never returns Nothing and callers can add to it
            ' directly.
            If Me._activeFrameRange Is Nothing Then _activeFrameRange = New List(Of RangeL)
            Return Me._activeFrameRange
        End Get
        Set(ByVal value As List(Of RangeL))
            ' Going through the getter guarantees the backing list exists before InsertRange; the
            ' elements are copied rather than keeping the caller's list, and Nothing simply
            ' empties it.
            Me.ActiveFrameRange.Clear()
            If value IsNot Nothing Then
                Me._activeFrameRange.InsertRange(0, value)
            End If
            Me.AddProp(Properties.ActiveFrameRange)
        End Set
    End Property

    Private _useActiveFrameRange As Boolean
    <CommandParameterAttribute()> _
    Public Property UseActiveFrameRange As Boolean
        Get
            Return Me._useActiveFrameRange
        End Get
        Set(ByVal value As Boolean)
            Me._useActiveFrameRange = value
            Me.AddProp(Properties.UseActiveFrameRange)
        End Set
    End Property


    <CommandParameterAttribute()> _
    Public ReadOnly Property FrameCount As Long
        Get
            Return Me._frameCount
        End Get
    End Property

    <CommandParameterAttribute()> _
    Public Property View As McViewClassCommand
        Get
            ' Built lazily with this command as ParentObjectCommand, whereas the setter stores a
            ' clone of the given command, or Nothing.
            If Me._view Is Nothing Then
                Me._view = New McViewClassCommand()
                Me._view.ParentObjectCommand = Me
            End If
            Return Me._view
        End Get
        Set(ByVal value As McViewClassCommand)
            If value IsNot Nothing Then
                Me._view = value.Clone()
            Else
                Me._view = Nothing
            End If
            Me.AddProp(Properties.View)
        End Set
    End Property

    Protected Overrides Sub ApplyProperty(ByVal toObj As Object, ByVal prop As Properties)
        Select Case prop
            ' Empty case: FrameCount is never applied to the target object.
            Case Properties.FrameCount
            Case Properties.ActiveFrameRange
                ' The host receives an Object built by RangeLToLONGRANGE: either -1 or a LONGRANGE
                ' array.
                toObj.ActiveFrameRange = Me.RangeLToLONGRANGE(Me.ActiveFrameRange)
            Case Else
                MyBase.ApplyProperty(toObj, prop)
        End Select
    End Sub

    Public Overrides Function Clone(ByVal newParent As McCommand) As McCommand
        Dim cmd As McCommand = MyBase.Clone(newParent)
        Dim fc As ImageViewOptionsCommand = cmd
        ' _frameCount has no property setter, so the clone receives it by direct field assignment.
        fc._frameCount = Me.FrameCount

        Return cmd
    End Function

    Public Overrides Sub ReadProperty(ByVal fromObj As Object, ByVal prop As Properties)
        Select Case prop
            Case Properties.FrameCount
                _frameCount = fromObj.FrameCount
            Case Properties.ActiveFrameRange
                ' Assigned through the property setter, so the ranges are copied and registered
                ' with AddProp.
                ActiveFrameRange = LONGRANGEToRangeL(FrameRangeToList(fromObj.ActiveFrameRange, fromObj.FrameCount))
            Case Else
                MyBase.ReadProperty(fromObj, prop)
        End Select
    End Sub
#End Region

    Public Shared Shadows Function FromWindow(ByVal window As McWindow) As ImageViewOptionsCommand
        ' Returns Nothing for a missing window or a window without a document view.
        If window Is Nothing OrElse window.DocumentView Is Nothing Then Return Nothing
        Return ImageViewOptionsCommand.FromDocumentView(window.DocumentView)
    End Function

    Public Shared Shadows Function FromDocumentView(ByVal view As IMcDocumentView) As ImageViewOptionsCommand
        ' The same view serves as base object, as IMcFramesHost, and as input, so
        ' OnPreviewExecuted resolves it to that host again.
        Dim framesHost As IMcFramesHost = view
        Dim iv As New ImageViewOptionsCommand(Nothing, framesHost)
        iv.Input.Value = view
        Return iv
    End Function

    ''' <summary>
    ''' Normalises the host's ActiveFrameRange into ranges. Nothing yields one range over every
    ''' frame, so 10 frames give 0..9. A LONGRANGE array is copied, and any other array is read as
    ''' ascending frame indices split into consecutive runs. A single LONGRANGE is used as is, a
    ''' non-negative number n gives n..n, and a negative number keeps the whole-frame default.
    ''' </summary>
    Private Function FrameRangeToList(ByVal objRange As Object, ByVal nFrameCount As Integer) As List(Of LONGRANGE)
        Dim lst As New List(Of LONGRANGE)
        Dim current As New LONGRANGE()
        current.start = 0
        current.end = nFrameCount - 1

        Dim objNothing As Object = objRange Is Nothing
        Dim objIsArray As Object = If(Not objNothing AndAlso TypeOf objRange Is Array, True, False)
        If objNothing Then
            lst.Add(current)
        ElseIf TypeOf objRange Is Array Then
            Dim objGetUpper As Integer = objRange.GetUpperBound(0)
            Dim objIsInt As Object = TypeOf objRange Is LONGRANGE()
            If objIsInt Then
                Dim objRanges As LONGRANGE() = objRange
                For Each obj As LONGRANGE In objRanges
                    lst.Add(obj)
                Next
            Else
                Dim objInt As Integer() = objRange
                Dim bFirst As Boolean = True
                Dim lInd As Integer
                ' Example: {2,3,4,7,8} opens a run at 2 with lInd expecting 3 and extends it
                ' through 4. When 7 breaks the sequence, 2..4 is closed, and 7..8 is closed after
                ' the loop. Leading negative entries are skipped until the first non-negative one,
                ' and an array with none gives an empty list.
                For l As Integer = 0 To objGetUpper
                    If bFirst AndAlso objInt(l) >= 0 Then
                        current.start = objInt(l)
                        lInd = current.start + 1
                        bFirst = False
                    ElseIf Not bFirst AndAlso objInt(l) <> lInd Then
                        current.end = lInd - 1
                        lst.Add(current)
                        current.start = objInt(l)
                        lInd = current.start + 1
                    ElseIf Not bFirst AndAlso objInt(l) = lInd Then
                        lInd += 1
                    End If
                Next
                If Not bFirst Then
                    current.end = lInd - 1
                    lst.Add(current)
                End If
            End If
        Else
            Dim objIsRange As Object = TypeOf objRange Is LONGRANGE
            If objIsRange Then
                Dim objR As LONGRANGE = CType(objRange, LONGRANGE)
                current = objR
            ElseIf CInt(objRange) >= 0 Then
                current.start = objRange
                current.end = objRange
            End If
            lst.Add(current)
        End If

        Return lst
    End Function
    Public Function LONGRANGEToRangeL(ByVal list As List(Of LONGRANGE)) As List(Of RangeL)
        Dim lst As New List(Of RangeL)
        ' Keeps order and each start/end pair unchanged.
        For Each range As LONGRANGE In list
            lst.Add(New RangeL(range.start, range.end))
        Next
        Return lst
    End Function
    Public Function RangeLToLONGRANGE(ByVal list As List(Of RangeL)) As Object
        ' An empty selection is sent as -1 rather than an empty array, and FrameRangeToList reads
        ' -1 back as the full 0..FrameCount-1 range.
        If list Is Nothing OrElse list.Count = 0 Then
            Return -1
        Else
            Dim lst As New List(Of LONGRANGE)
            Dim newR As LONGRANGE
            For Each range In list
                newR.start = range.Start
                newR.end = range.End
                lst.Add(newR)
            Next
            Return lst.ToArray
        End If
    End Function
    ''' <summary>
    ''' True for an empty list or a single range from 0 to FrameCount-1. More than one range gives
    ''' False, and the final Return Nothing also converts to False for a Boolean.
    ''' </summary>
    Private Function IsWholeRange() As Boolean
        If Me.ActiveFrameRange Is Nothing OrElse Me.ActiveFrameRange.Count < 1 Then Return True
        If Me.ActiveFrameRange.Count > 1 Then Return False
        If Me.ActiveFrameRange(0).Start = 0 AndAlso Me.ActiveFrameRange(0).End = Me.FrameCount - 1 Then _
        Return True
        Return Nothing
    End Function
   
    ''' <summary>
    ''' With UseActiveFrameRange each range expands inclusively, so 2..4 and 7..8 give 2,3,4,7,8.
    ''' Overlapping ranges repeat indices, and no ranges give an empty result. Otherwise the list
    ''' holds only ActiveFrameIndex.
    ''' </summary>
    Public Function ActiveFrameIndices() As List(Of Long)
        Dim lst As New List(Of Long)
        If Me.UseActiveFrameRange Then
            For Each r In Me.ActiveFrameRange
                For l As Long = r.Start To r.End
                    lst.Add(l)
                Next
            Next
        Else
            lst.Add(Me.ActiveFrameIndex)

        End If
        Return lst
    End Function
    Public Overrides Sub SaveParameterAsCode(ByVal writer As System.IO.TextWriter, ByVal tabs As String, ByVal p As System.ComponentModel.PropertyDescriptor, Optional ByVal Flags As QuavoFen.IQL.Application.McCommand.RecordingFlags = QuavoFen.IQL.Application.McCommand.RecordingFlags.None)
        ' ActiveFrameRange is written as statements, one tab deeper than other parameters. When it
        ' covers every frame, the output is Nothing, which the setter turns back into an empty
        ' list; otherwise it is a new list followed by one Add per range.
        If p.Name = "ActiveFrameRange" Then
            With writer
                tabs += vbTab
                Dim s As String
                If Me.IsWholeRange Then
                    .WriteLine(tabs & "{0}.{1} = Nothing", InstanceName, p.Name)
                Else
                    .WriteLine(tabs & "{0}.{1} = New System.Collections.Generic.List(Of {2})", InstanceName, p.Name, GetType(RangeL).Name)
                    For Each r In Me.ActiveFrameRange
                        s = tabs + vbTab + String.Format("{0}.{1}.Add(New {2}({3},{4}))", InstanceName, p.Name, GetType(RangeL).Name, ValueToCodeString(r.Start, Flags), ValueToCodeString(r.End, Flags))
                        .WriteLine(s)
                    Next
                End If
            End With
        Else
            MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End If
    End Sub


    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.ComponentModel.CancelEventArgs)
        If Application.Commands.Exists(Me) Then
            Input.Value = Application.ActiveWindowEx
        End If
        If Input.Value Is Nothing Then
            Input.Value = Application.ActiveWindowEx
        End If
        If Input.Value Is Nothing Then
            e.Cancel = True
            Return
        End If
        ' Other input types leave _framesHost as it was, and the check below then decides whether
        ' to cancel.
        If TypeOf Input.Value Is McWindow Then
            Me._framesHost = TryCast(Input.Value.DocumentView, IMcFramesHost)
        ElseIf TypeOf Input.Value Is IMcDocumentView Then
            Me._framesHost = Input.Value
        End If
        If _framesHost Is Nothing Then
            e.Cancel = True
            Return
        End If
        ' BaseObject and _frameCount are set before the base preview step runs.
        Me.BaseObject = Me._framesHost
        Me._frameCount = Me._framesHost.FrameCount
        MyBase.OnPreviewExecuted(commandSource, e)
    End Sub

    Public Enum Properties
        FrameCount
        UseActiveFrameRange
        ActiveFrameIndex
        ActiveFrameRange
        View
    End Enum
End Class
