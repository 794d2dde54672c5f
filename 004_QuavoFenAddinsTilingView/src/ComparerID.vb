' Orders graphic objects by the ID in their user data, ascending.
Imports QuavoFen.IQL.Display.Overlays

Public Class ComparerID
  Implements IComparer

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    Dim objx = DirectCast(x, McGraphObj)
    ' Both arguments must be McGraphObj objects whose UserData converts to McUserData.
    Dim dataX As McUserData = objx.UserData
    Dim objy = DirectCast(y, McGraphObj)
    Dim dataY As McUserData = objy.UserData
    If dataX.ID < dataY.ID Then
      Return -1
    ElseIf dataX.ID > dataY.ID Then
      Return 1
    Else
      Return 0
    End If

  End Function
End Class
