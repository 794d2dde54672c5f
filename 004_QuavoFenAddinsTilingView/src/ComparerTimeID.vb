' Orders graphic objects by the Time in their user data, earliest first, then by ID ascending.
Imports QuavoFen.IQL.Display.Overlays

Public Class ComparerTimeID
  Implements IComparer

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    'created time first
    Dim objx = DirectCast(x, McGraphObj)
    Dim dataX As McUserData = objx.UserData
    Dim objy = DirectCast(y, McGraphObj)
    Dim dataY As McUserData = objy.UserData
    If dataX.Time < dataY.Time Then
      Return -1
    ElseIf dataX.Time > dataY.Time Then
      Return 1
    ElseIf dataX.ID < dataY.ID Then
      Return -1
    ElseIf dataX.ID > dataY.ID Then
      Return 1
    Else
      Return 0
    End If

  End Function
End Class
