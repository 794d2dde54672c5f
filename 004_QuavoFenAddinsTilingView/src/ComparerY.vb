' Orders graphic objects by the Y of their center, ascending, and returns 0 for equal values.
Imports QuavoFen.IQL.Display.Overlays

Public Class ComparerY
  Implements IComparer

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    'On Screen Y

    Dim objx = DirectCast(x, McGraphObj)
    Dim objy = DirectCast(y, McGraphObj)

    Dim dataXvalue, dataYvalue, dataTemp_ As Single
    ' GetCenter's first output, X, goes into a discarded variable; only the second output, Y, is
    ' compared.
    objx.GetCenter(dataTemp_, dataXvalue)
    objy.GetCenter(dataTemp_, dataYvalue)
    If dataXvalue < dataYvalue Then
      Return -1
    ElseIf dataXvalue > dataYvalue Then
      Return 1
    Else
      Return 0
    End If

  End Function
End Class
