' Stand-in for the host's McWindows: the document windows; activating one makes its document the active one.
Namespace QuavoFen.IQL.Application
    Public Class McWindows
        Inherits System.Collections.ObjectModel.Collection(Of McWindow)

        Public Event Activating(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean)
        Public Event Deactivating(ByVal Window As Interop.IMcWindow, ByRef bHandled As Boolean)

        Private ReadOnly _app As McApplication

        Public Sub New(ByVal app As McApplication)
            _app = app
        End Sub

        Public ReadOnly Property ActiveWindow As McWindow

        ''' <summary>Makes a window the active one (Nothing: no window is active).</summary>
        Public Sub Activate(ByVal window As McWindow)
            If window Is _ActiveWindow Then Return
            Dim handled As Boolean
            If _ActiveWindow IsNot Nothing Then RaiseEvent Deactivating(_ActiveWindow, handled)
            _ActiveWindow = window
            If window IsNot Nothing AndAlso Not Contains(window) Then Add(window)
            _app.ActiveDocument = If(window Is Nothing, Nothing, window.Document)
            If window IsNot Nothing Then RaiseEvent Activating(window, handled)
        End Sub
    End Class
End Namespace
