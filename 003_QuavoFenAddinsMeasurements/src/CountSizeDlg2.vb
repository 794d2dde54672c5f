' Defines a CountSizeDlg variant whose parameterless constructor always passes True to the base
' constructor.
Imports QuavoFen.IQL.Objects

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class CountSizeDlg2
    Inherits CountSizeDlg
    Public Sub New()
        MyBase.New(True)
    End Sub

End Class
