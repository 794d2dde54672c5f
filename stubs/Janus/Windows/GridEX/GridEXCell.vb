' Stand-in for Janus.Windows.GridEX.GridEXCell: a cell's value and text, its style, and the image drawn before its
' text.
Namespace Janus.Windows.GridEX
    Public Class GridEXCell
        Private ReadOnly _cell As System.Windows.Forms.DataGridViewCell

        Public Sub New(ByVal cell As System.Windows.Forms.DataGridViewCell)
            _cell = cell
        End Sub

        Public Property Value As Object
            Get
                Return If(_cell Is Nothing, Nothing, _cell.Value)
            End Get
            Set(ByVal value As Object)
                _cell.Value = value
            End Set
        End Property

        ''' <summary>Texts shown instead of the cells' formatted values.</summary>
        Friend Shared ReadOnly ShownTexts As New System.Runtime.CompilerServices.ConditionalWeakTable(Of System.Windows.Forms.DataGridViewCell, String)

        ''' <summary>The value as the cell shows it; setting it shows that text instead (the value stays).</summary>
        Public Property Text As String
            Get
                If _cell Is Nothing Then Return ""
                Dim t As String = Nothing
                If ShownTexts.TryGetValue(_cell, t) Then Return t
                Dim v As Object = _cell.FormattedValue
                Return If(v Is Nothing, "", v.ToString())
            End Get
            Set(ByVal value As String)
                ShownTexts.Remove(_cell)
                ShownTexts.Add(_cell, If(value, ""))
                If _cell.DataGridView IsNot Nothing Then _cell.DataGridView.InvalidateCell(_cell)
            End Set
        End Property

        Public ReadOnly Property Column As GridEXColumn
            Get
                Return New GridEXColumn(_cell.OwningColumn)
            End Get
        End Property

        Public Property ToolTipText As String
            Get
                Return _cell.ToolTipText
            End Get
            Set(ByVal value As String)
                _cell.ToolTipText = value
            End Set
        End Property

        Private _style As GridEXFormatStyle
        ''' <summary>The cell's own style: its back and fore colours apply to the cell.</summary>
        Public Property FormatStyle As GridEXFormatStyle
            Get
                Return _style
            End Get
            Set(ByVal value As GridEXFormatStyle)
                _style = value
                If value IsNot Nothing Then
                    If Not value.BackColor.IsEmpty Then _cell.Style.BackColor = value.BackColor
                    If Not value.ForeColor.IsEmpty Then _cell.Style.ForeColor = value.ForeColor
                End If
            End Set
        End Property

        Public Property Image As System.Drawing.Image
            Get
                Return TryCast(_cell.Tag, System.Drawing.Image)
            End Get
            Set(ByVal value As System.Drawing.Image)
                _cell.Tag = value
            End Set
        End Property
    End Class
End Namespace
