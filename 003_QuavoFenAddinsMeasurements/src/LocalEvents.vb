' Relays data-change notifications: callers invoke Fire_UpdateData, which raises UpdateData to
' each subscribed handler with the change flag, source and dirty flags.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.ComVisible(False)> _
Class LocalEvents

    Public Event UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags)

    ''' <summary>
    ''' Omitted arguments default to the DataTable source and all dirty flags.
    ''' </summary>
    Public Sub Fire_UpdateData(ByVal Flag As Globals.eChangeFlags, Optional ByVal DataFrom As Globals.eSource = Globals.eSource.DataTable, Optional ByVal DirtyFlags As McMMData.enumSFDirtyFlags = McMMData.enumSFDirtyFlags.sfdfAll)
        RaiseEvent UpdateData(Flag, DataFrom, DirtyFlags)
    End Sub

End Class
