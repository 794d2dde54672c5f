' Changes display options of a tiling document, but only the options explicitly assigned on this
' command. Each property setter records its option in _toSet the first time it is assigned.
' Execution, code recording, cloning and IsPropertyActive all read that list, so options never
' assigned leave the document unchanged and are not recorded. CreateFrom fills the backing fields
' directly, which bypasses the setters, so a command built from a document starts with its current
' values and no pending changes.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports System.IO

<QuavoFen.IQL.Application.CanMergeProperties>
<QuavoFen.IQL.Application.CanDisplaySelection>
Public Class Options
    Inherits TilingCommand

    ''' <summary>
    ''' Member names must match the property names exactly, because SaveParametersAsCode and
    ''' IsPropertyActive map between the two by name.
    ''' </summary>
    Private Enum ToSet
        AllowResize
        AspectRatio
        Transparency
        ShowInfo
        Boundaries
        Background
        Font
        FontColor
        FontShadow
    End Enum

    Private _AllowResize As Boolean = False
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property AllowResize As Boolean
        Set(value As Boolean)
            _AllowResize = value
            ' The Contains check keeps each option in the list once, so the list keeps the order
            ' of first assignment.
            If Not _toSet.Contains(ToSet.AllowResize) Then _toSet.Add(ToSet.AllowResize)
        End Set
        Get
            Return _AllowResize
        End Get
    End Property

    Private _AspectRatio As Boolean = True
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property AspectRatio As Boolean
        Set(value As Boolean)
            _AspectRatio = value
            If Not _toSet.Contains(ToSet.AspectRatio) Then _toSet.Add(ToSet.AspectRatio)
        End Set
        Get
            Return _AspectRatio
        End Get
    End Property

    Private _Transparency As Boolean = True
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property Transparency As Boolean
        Set(value As Boolean)
            _Transparency = value
            If Not _toSet.Contains(ToSet.Transparency) Then _toSet.Add(ToSet.Transparency)
        End Set
        Get
            Return _Transparency
        End Get
    End Property

    Private _ShowInfo As Boolean = False
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property ShowInfo As Boolean
        Set(value As Boolean)
            _ShowInfo = value
            If Not _toSet.Contains(ToSet.ShowInfo) Then _toSet.Add(ToSet.ShowInfo)
        End Set
        Get
            Return _ShowInfo
        End Get
    End Property

    Private _Boundaries As Boolean = False
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property Boundaries As Boolean
        Set(value As Boolean)
            _Boundaries = value
            If Not _toSet.Contains(ToSet.Boundaries) Then _toSet.Add(ToSet.Boundaries)
        End Set
        Get
            Return _Boundaries
        End Get
    End Property

    Private _Background As Color = Color.Black
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property Background As Color
        Set(value As Color)
            _Background = value
            If Not _toSet.Contains(ToSet.Background) Then _toSet.Add(ToSet.Background)
        End Set
        Get
            Return _Background
        End Get
    End Property

    ''' <summary>
    ''' Each command instance creates its own default font, which CreateFrom may replace with the
    ''' document's font.
    ''' </summary>
    Private _Font As Font = New Drawing.Font("Arial", 10)
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property Font As Font
        Set(value As Font)
            _Font = value
            If Not _toSet.Contains(ToSet.Font) Then _toSet.Add(ToSet.Font)
        End Set
        Get
            Return _Font
        End Get
    End Property

    Private _FontColor As Color = Color.Red
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property FontColor As Color
        Set(value As Color)
            _FontColor = value
            If Not _toSet.Contains(ToSet.FontColor) Then _toSet.Add(ToSet.FontColor)
        End Set
        Get
            Return _FontColor
        End Get
    End Property

    Private _FontShadow As Boolean = False
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property FontShadow As Boolean
        Set(value As Boolean)
            _FontShadow = value
            If Not _toSet.Contains(ToSet.FontShadow) Then _toSet.Add(ToSet.FontShadow)
        End Set
        Get
            Return _FontShadow
        End Get
    End Property

    ''' <summary>
    ''' Holds the options assigned so far, in first-assignment order and without duplicates.
    ''' </summary>
    Dim _toSet As New List(Of ToSet)

    Public Sub New()
    End Sub

    Public Sub New(parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    Public Overrides Function Clone(newParent As QuavoFen.IQL.Application.McCommand) As QuavoFen.IQL.Application.McCommand
        Dim c = MyBase.Clone(newParent)

        ' The clone's list is cleared and then refilled with this command's entries. This makes
        ' the clone apply and record exactly the same subset, in the same order.
        With TryCast(c, Options)
            ._toSet.Clear()
            ._toSet.InsertRange(0, _toSet)
        End With

        Return c
    End Function

    Public Overrides Sub SaveParametersAsCode(writer As TextWriter, tabs As String, Optional Flags As QuavoFen.IQL.Application.McCommand.RecordingFlags = 0)
        ' Records only the assigned options, in assignment order. Each name is resolved to its
        ' property descriptor through the enum member name.
        For Each e As ToSet In _toSet
            SaveParameterAsCode(writer, tabs, GetPropertyDescriptor(System.Enum.GetName(GetType(ToSet), e)), CType(1, QuavoFen.IQL.Application.McCommand.RecordingFlags))
        Next
    End Sub

    Public Overrides Function IsPropertyActive(ByVal Name As String) As Boolean
        Dim e As ToSet
        ' Names matching a ToSet member are active only if assigned. For example, "Font" is
        ' inactive when only Background was set. Any other name counts as active.
        If System.Enum.TryParse(Of ToSet)(Name, e) Then
            Return _toSet.Contains(e)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writing the backing fields instead of the properties leaves _toSet empty, so executing this
    ''' command unchanged sets nothing.
    ''' </summary>
    Public Shared Function CreateFrom(tiling As McTilingDocument) As Options
        Dim c As New Options
        c.Input.Value = tiling
        With tiling
            c._AllowResize = .AllowResize
            c._AspectRatio = .AspectRatio
            c._Transparency = .Transparency
            c._ShowInfo = .ShowInfo
            c._Boundaries = .Boundaries
            c._Background = .Background
            c._Font = .Font
            c._FontColor = .FontColor
            c._FontShadow = .FontShadow
        End With
        Return c
    End Function

    Private Sub Options_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        ' Applies only the listed options, in the order they were first assigned.
        For Each p In _toSet
            Select Case p
                Case ToSet.AllowResize : m_Tiling.AllowResize = _AllowResize
                Case ToSet.AspectRatio : m_Tiling.AspectRatio = _AspectRatio
                Case ToSet.Transparency : m_Tiling.Transparency = _Transparency
                Case ToSet.ShowInfo : m_Tiling.ShowInfo = _ShowInfo
                Case ToSet.Boundaries : m_Tiling.Boundaries = _Boundaries
                Case ToSet.Background : m_Tiling.Background = _Background
                Case ToSet.Font : m_Tiling.Font = _Font
                Case ToSet.FontColor : m_Tiling.FontColor = _FontColor
                Case ToSet.FontShadow : m_Tiling.FontShadow = _FontShadow
            End Select
        Next
    End Sub

    Private Sub Options_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted

    End Sub

    Private Sub Options_Recording(source As QuavoFen.IQL.Application.McScript, e As System.ComponentModel.CancelEventArgs) Handles Me.Recording

    End Sub

End Class
