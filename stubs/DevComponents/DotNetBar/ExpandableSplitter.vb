' Stand-in for DevComponents.DotNetBar.ExpandableSplitter: a splitter that can collapse the control it sizes.
Namespace DevComponents.DotNetBar
    Public Class ExpandableSplitter
        Inherits System.Windows.Forms.Splitter
    End Class
End Namespace
