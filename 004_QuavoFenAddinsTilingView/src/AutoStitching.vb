' Writes a stitching-order choice into a tiling document and then stitches its images, either by
' an explicit order or automatically. CreateFrom seeds the parameters from the document's current
' settings. On execution the parameters are written back to the document before either stitching
' routine runs. The undo label is pushed in SaveUndoState. The order list counts as active only
' while StitchingOrder is set, and it is recorded as one Add line per entry instead of through the
' base writer.
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Utils
Imports System.ComponentModel
Imports System.IO

<QuavoFen.IQL.Application.CanDisplaySelection>
<QuavoFen.IQL.Application.CanMergeProperties>
Public Class AutoStitching
    Inherits TilingCommand

    <QuavoFen.IQL.Application.CommandParameter>
    Public Property StitchingOrder As Boolean
    <QuavoFen.IQL.Application.CommandParameter>
    Public Property StitchingOrderList As List(Of Integer) = New List(Of Integer)

    Public Sub New()
    End Sub

    Public Sub New(parent As QuavoFen.IQL.Application.McCommand)
        MyBase.New(parent)
    End Sub

    Public Shared Function CreateFrom(tiling As McTilingDocument) As AutoStitching
        Dim c As New AutoStitching
        c.Input.Value = tiling
        c.StitchingOrder = tiling.StitchingOrder
        c.StitchingOrderList = tiling.StitchingOrderList
        Return c
    End Function

    Private Sub AutoStitching_Executed(sender As Object, e As System.EventArgs) Handles Me.Executed
        ' Both values are stored on the document even when the automatic path is taken, so a later
        ' CreateFrom reads them back.
        m_Tiling.StitchingOrder = StitchingOrder
        m_Tiling.StitchingOrderList = StitchingOrderList
        ' Ordered stitching needs StitchingOrder set and at least two entries. A Nothing list, an
        ' empty list or a single entry such as {3} falls back to AutoStitching.
        If StitchingOrder AndAlso StitchingOrderList IsNot Nothing AndAlso StitchingOrderList.Count > 1 Then
            m_Tiling.AutoStitchingByOrder()
        Else
            m_Tiling.AutoStitching()
        End If
    End Sub

    Private Sub AutoStitching_PreviewExecuted(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.PreviewExecuted

    End Sub

    Private Sub AutoStitching_SaveUndoState(sender As Object, e As System.EventArgs) Handles Me.SaveUndoState
        m_Tiling.Push(My.Resources.sAutoStitching) 'My.Resources
    End Sub

    Public Overrides Function IsPropertyActive(ByVal Name As String) As Boolean
        Select Case Name
            ' Gates the list on the flag, so the list is inactive whenever StitchingOrder is
            ' False.
            Case NameOf(StitchingOrderList)
                Return StitchingOrder
        End Select
        Return MyBase.IsPropertyActive(Name)
    End Function

    Public Overrides Sub SaveParameterAsCode(writer As TextWriter, tabs As String, p As System.ComponentModel.PropertyDescriptor, Optional Flags As QuavoFen.IQL.Application.McCommand.RecordingFlags = 0)
        Select Case p.Name
            Case NameOf(StitchingOrderList)
                ' A Nothing list produces no recorded lines at all.
                If StitchingOrderList IsNot Nothing Then
                    With writer
                        ' The list lines go one tab deeper than the caller's indent. For entries
                        ' {2, 0}, the output is a New List line followed by .Add(2) and then
                        ' .Add(0).
                        tabs += vbTab
                        .WriteLine(tabs + "{0}.{1} = New System.Collections.Generic.List(Of Integer)", InstanceName, p.Name)
                        For Each e As Integer In StitchingOrderList
                            .WriteLine(tabs + "{0}.{1}.Add({2})", InstanceName, p.Name, e)
                        Next
                    End With
                End If
            Case Else
                MyBase.SaveParameterAsCode(writer, tabs, p, Flags)
        End Select
    End Sub

End Class
