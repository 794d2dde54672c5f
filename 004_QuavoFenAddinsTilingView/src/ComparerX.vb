Imports QuavoFen.IQL.Display.Overlays

''' <summary>
''' This comparer is used to sort Tiles along X, according to a top left reference point: first along image columns, then along image rows
''' </summary>
''' <remarks></remarks>
Public Class ComparerX
  Implements IComparer

  ''' <summary>
  ''' Compares only the on-screen center X. Equal X gives 0, so tiles in the same column keep
  ''' whatever order the sort leaves them in.
  ''' </summary>
  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    'On Screen X

    Dim objx = DirectCast(x, McGraphObj)
    Dim objy = DirectCast(y, McGraphObj)

    Dim dataXvalue, dataYvalue, dataTemp_ As Single
    objx.GetCenter(dataXvalue, dataTemp_)
    objy.GetCenter(dataYvalue, dataTemp_)
    If dataXvalue < dataYvalue Then
      Return -1
    ElseIf dataXvalue > dataYvalue Then
      Return 1
    Else
      Return 0
    End If

  End Function
End Class
