' Stand-in for the host's Window.ZoomPanScroll command: the zoom and pan of a view (or of a window's view), to record and replay.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Window
    Public Class ZoomPanScroll
        Inherits McCommandExtended

        Public Property View As IMcDocumentView
        <CommandParameter>
        Public Property Settings As ViewSettingsChangedEventArgs

        Public Shared Function Create(ByVal view As IMcDocumentView, ByVal settings As ViewSettingsChangedEventArgs) As ZoomPanScroll
            Return New ZoomPanScroll With {.View = view, .Settings = settings}
        End Function

        Public Shared Function Create(ByVal window As McWindow, ByVal settings As ViewSettingsChangedEventArgs) As ZoomPanScroll
            Return Create(window.DocumentView, settings)
        End Function

        Private Sub ZoomPanScroll_Executed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Executed
            View?.OnViewSettingsChanged(Me, Settings)
        End Sub
    End Class
End Namespace
