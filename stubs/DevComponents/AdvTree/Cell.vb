' Stand-in for DevComponents.AdvTree.Cell: a cell of a node, showing its text or a hosted control.
Namespace DevComponents.AdvTree
    Public Class Cell
        Private _text As String = ""
        Private _hosted As System.Windows.Forms.Control
        Public Property Tag As Object
        Public Property Parent As Node

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            _text = text
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
                If Parent IsNot Nothing Then Parent.Changed()
            End Set
        End Property

        Public Property HostedControl As System.Windows.Forms.Control
            Get
                Return _hosted
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                _hosted = value
                If Parent IsNot Nothing Then Parent.Changed()
            End Set
        End Property
        Public Property Name As String = ""
        ''' <summary>The images of the cell.</summary>
        Public ReadOnly Property Images As New CellImages()
    End Class
End Namespace
