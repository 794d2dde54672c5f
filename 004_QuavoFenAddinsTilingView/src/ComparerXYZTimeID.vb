' Orders graphic objects by position: row (YValue) first, then column (XValue), then ZValue, then
' ID, all ascending.
Imports QuavoFen.IQL.Display.Overlays

Public Class ComparerXYZTimeID
  Implements IComparer

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    'Memo: In ascending order: Row first, Col second

    'Spatial position
    Dim objx = DirectCast(x, McGraphObj)
    Dim dataX As McUserData = objx.UserData
    Dim objy = DirectCast(y, McGraphObj)
    Dim dataY As McUserData = objy.UserData
    ' A coordinate is compared only when both objects flag it valid. Otherwise that key is skipped
    ' and the next one decides; e.g. if either object lacks a valid Z, equal X and Y go straight
    ' to the ID.
    Dim XYValid = dataX.XYValid And dataY.XYValid
    Dim ZValid = dataX.ZValid And dataY.ZValid

    If XYValid And dataX.YValue < dataY.YValue Then
      Return -1
    ElseIf XYValid And dataX.YValue > dataY.YValue Then
      Return 1
    ElseIf XYValid And dataX.XValue < dataY.XValue Then
      Return -1
    ElseIf XYValid And dataX.XValue > dataY.XValue Then
      Return 1
    ElseIf ZValid And dataX.ZValue < dataY.ZValue Then
      Return -1
    ElseIf ZValid And dataX.ZValue > dataY.ZValue Then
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
