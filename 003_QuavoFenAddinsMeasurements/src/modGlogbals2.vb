''' <summary>Selection-change suppression and collection helpers shared by the measurement classes.</summary>
Module modGlogbals2
    ''' <summary>While True, selection changes on the overlay are not passed on to the data.</summary>
    Public m_IgnoreSelectionChange As Boolean

    ''' <summary>Empties a collection; with resetItems each item is reset (detached) first.</summary>
    Public Sub ClearCollection(ByVal coll As IEnumerable, ByVal resetItems As Boolean)
        If coll Is Nothing Then Return
        If resetItems Then
            For Each item As Object In coll.Cast(Of Object)().ToList()
                item.Reset()
            Next
        End If
        CObj(coll).Clear()
    End Sub

    ''' <summary>Tells the views (data table, histogram, panels) that the data changed.</summary>
    Public Sub UpdateData(ByVal Flag As Globals.eChangeFlags, ByVal DataFrom As Globals.eSource, ByVal DirtyFlags As McMMData.enumSFDirtyFlags)
        If gLocalEvents IsNot Nothing Then gLocalEvents.Fire_UpdateData(Flag, DataFrom, DirtyFlags)
    End Sub
End Module
