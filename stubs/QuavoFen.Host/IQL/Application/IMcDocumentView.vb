' Stand-in for the host's IMcDocumentView: the view of a document (its control), which tells when its zoom or other
' settings change.
Namespace QuavoFen.IQL.Application
    Public Interface IMcDocumentView
        ReadOnly Property Control As Object
        Delegate Sub ViewSettingsChangedEventHandler(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs)
        Event ViewSettingsChanged As ViewSettingsChangedEventHandler
        ''' <summary>Tells the view that its window closes.</summary>
        Sub OnClose()
    End Interface
End Namespace
