' Stand-in for the host's tooltip helper of McUserControl: sets up the SuperTooltips of a control and its items.
Imports System.Drawing
Imports System.Windows.Forms
Imports DevComponents.DotNetBar

Namespace QuavoFen.Controls.Common.Vb
    Public Class McSuperTooltip
        Inherits SuperTooltipContainer

        Private Function InfoOf(ByVal item As Object) As SuperTooltipInfo
            Dim info As SuperTooltipInfo = SuperTooltip.GetSuperTooltip(item)
            If info Is Nothing Then
                info = New SuperTooltipInfo()
                SuperTooltip.SetSuperTooltip(item, info)
            End If
            Return info
        End Function

        Public Shadows Sub AddSuperTooltip(ByVal item As Object, ByVal title As String, ByVal image As Image, ByVal body As String, Optional ByVal footer As String = "")
            Dim info As SuperTooltipInfo = InfoOf(item)
            info.HeaderText = title
            info.BodyImage = image
            info.BodyText = body
            info.FooterText = footer
        End Sub

        ''' <summary>Gives each control and item under the control a tooltip from its Tooltip text (or its text).</summary>
        Public Shadows Sub AddSuperTooltipToTree(ByVal root As Control, ByVal recursive As Boolean, ByVal footer As String)
            For Each c As Control In root.Controls
                Dim items As SubItemsCollection = TryCast(If(TryCast(c, RibbonBar)?.Items, TryCast(c, Bar)?.Items), SubItemsCollection)
                If items IsNot Nothing Then AddItems(items, footer)
                If recursive Then AddSuperTooltipToTree(c, True, footer)
            Next
        End Sub

        Private Sub AddItems(ByVal items As SubItemsCollection, ByVal footer As String)
            For Each i As BaseItem In items
                If i.SubItems.Count > 0 Then
                    AddItems(i.SubItems, footer)
                ElseIf Not String.IsNullOrEmpty(i.Tooltip) Then
                    AddSuperTooltip(i, i.Text, Nothing, i.Tooltip, footer)
                End If
            Next
        End Sub

        Public Shadows Property Image(ByVal item As Object) As Image
            Get
                Return InfoOf(item).BodyImage
            End Get
            Set(ByVal value As Image)
                InfoOf(item).BodyImage = value
            End Set
        End Property

        Public Shadows Property Title(ByVal item As Object) As String
            Get
                Return InfoOf(item).HeaderText
            End Get
            Set(ByVal value As String)
                InfoOf(item).HeaderText = value
            End Set
        End Property

        Public Property Body(ByVal item As Object) As String
            Get
                Return InfoOf(item).BodyText
            End Get
            Set(ByVal value As String)
                InfoOf(item).BodyText = value
            End Set
        End Property
    End Class
End Namespace
