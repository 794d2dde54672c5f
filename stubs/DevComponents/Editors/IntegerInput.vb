' Stand-in for DevComponents.Editors.IntegerInput: an integer entry with optional up/down buttons and limits.
Imports System.Windows.Forms

Namespace DevComponents.Editors
    Public Class IntegerInput
        Inherits NumericUpDown

        Public Sub New()
            Minimum = Integer.MinValue
            Maximum = Integer.MaxValue
        End Sub

        Public Property MinValue As Integer
            Get
                Return CInt(Minimum)
            End Get
            Set(ByVal v As Integer)
                Minimum = v
            End Set
        End Property

        Public Property MaxValue As Integer
            Get
                Return CInt(Maximum)
            End Get
            Set(ByVal v As Integer)
                Maximum = v
            End Set
        End Property

        ''' <summary>
        ''' Only stored: NumericUpDown shows its buttons anyway, whereas DotNetBar's input hides
        ''' them when this is False.
        ''' </summary>
        Public Property ShowUpDown As Boolean = True

        Public Shadows Property Value As Integer
            Get
                Return CInt(MyBase.Value)
            End Get
            Set(ByVal v As Integer)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
    End Class
End Namespace
