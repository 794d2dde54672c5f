' Orders graphic objects by the height of their rectangle, smallest first, and breaks ties by
' user-data ID in descending order.
Imports QuavoFen.IQL.Display.Overlays

''' <summary>
''' Comparer base upon Rectangle Height, corresponding to the frame in Z.
''' </summary>
''' <remarks></remarks>
Public Class ComparerHeightID
  Implements IComparer

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

    Dim objx = DirectCast(x, McGraphObj)
    Dim dataX As McUserData = objx.UserData
    Dim objy = DirectCast(y, McGraphObj)
    Dim dataY As McUserData = objy.UserData

    Dim DXLeft, DXTop, DXRight, DXBottom, DYLeft, DYTop, DYRight, DYBottom As Integer
    objx.GetHandle(1, DXLeft, DXTop)
    objx.GetHandle(5, DXRight, DXBottom)
    ' Height is bottom minus top, read from handles 1 and 5; e.g. top 10 and bottom 50 give 40,
    ' which sorts after an object of height 30.
    Dim dx As Integer = DXBottom - DXTop
    objy.GetHandle(1, DYLeft, DYTop)
    objy.GetHandle(5, DYRight, DYBottom)
    Dim dy As Integer = DYBottom - DYTop
    If dx > dy Then
      Return 1
    ElseIf dx < dy Then
      Return -1
    ElseIf dataX.ID < dataY.ID Then
      Return 1
    ElseIf dataX.ID > dataY.ID Then
      Return -1
    Else
      Return 0
    End If
  End Function
End Class
