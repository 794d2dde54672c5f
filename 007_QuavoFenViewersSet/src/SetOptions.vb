''' <summary>
''' Class that subscribes to ComboBoxLoop selection changes through a Handles clause.
''' </summary>
Public Class SetOptions

    Private Sub ComboBoxLoop_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxLoop.SelectedIndexChanged

    End Sub
End Class
