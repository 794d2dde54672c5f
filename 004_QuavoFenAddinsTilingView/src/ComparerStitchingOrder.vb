' Orders graphic objects by the StitchingOrder of their McUserData, ascending, with no
' tie-breaker.
Imports QuavoFen.IQL.Display.Overlays

''' <summary>
''' Comparer based on stitchingOrder as assigned by Stitching
''' </summary>
''' <remarks></remarks>
Public Class ComparerStitchingOrder
  Implements IComparer

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    Dim objx = DirectCast(x, McGraphObj)
    Dim objy = DirectCast(y, McGraphObj)
    ' Both arguments must be McGraphObj objects whose UserData is McUserData, or the casts throw.
    If DirectCast(objx.UserData, McUserData).StitchingOrder < DirectCast(objy.UserData, McUserData).StitchingOrder Then
      Return -1
    ElseIf DirectCast(objx.UserData, McUserData).StitchingOrder > DirectCast(objy.UserData, McUserData).StitchingOrder Then
      Return 1
    Else
      ' Equal stitching orders compare as equal, so this comparer does not fix the order of such
      ' objects after a sort.
      Return 0
    End If
  End Function
End Class
