' Fills the dimension combo box with an active entry tagged -1, followed by an entry for each
' image-set dimension longer than one at the set's current location.
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Macros
Imports DevComponents.DotNetBar

Imports QuavoFen.IQL.Commands
Imports QuavoFen.IQL.Sets

Partial Public Class McGalleryView
    Inherits McDocumentViewTemplate

#Region "Private Members"
#End Region

#Region "Init"

    Private Sub InitDimensionsComboBox()
        cbDimension.Items.Clear()

        ' This entry comes first and is added even when there is no image set, so the list is
        ' never empty.
        Dim _nComboItem As New DevComponents.Editors.ComboItem() With {
            .Text = My.Resources.sActive,
            .Tag = CType(-1, mcImageSetDimensions)
        }
        cbDimension.Items.Add(_nComboItem)

        If m_mcImageSet IsNot Nothing Then
            For Each _eDimension As mcImageSetDimensions In {
                mcImageSetDimensions.C,
                mcImageSetDimensions.X,
                mcImageSetDimensions.Y,
                mcImageSetDimensions.Z,
                mcImageSetDimensions.T,
                mcImageSetDimensions.L,
                mcImageSetDimensions.S
                    }
                ' Lengths are taken at the current location, so a dimension of length 1 there,
                ' such as C in a single-channel set, gets no entry.
                If m_mcImageSet.GetDimensionLength(_eDimension, m_mcImageSet.GetCurrentLocation) > 1 Then
                    ' The label is looked up in resources by the dimension's enum name.
                    _nComboItem = New DevComponents.Editors.ComboItem() With {
                        .Text = My.Resources.ResourceManager.GetString(_eDimension.ToString),
                        .Tag = _eDimension
                    }

                    cbDimension.Items.Add(_nComboItem)
                End If
            Next
        End If
    End Sub

#End Region

End Class
