' Stand-in for DevComponents.Editors.DoubleInput: a number entry with optional up/down buttons, limits and a step.
Imports System.Windows.Forms

Namespace DevComponents.Editors
    Public Class DoubleInput
        Inherits NumericUpDown

        Public Sub New()
            Minimum = Decimal.MinValue
            Maximum = Decimal.MaxValue
            DecimalPlaces = 3
        End Sub

        Public Property MinValue As Double
            Get
                Return CDbl(Minimum)
            End Get
            Set(ByVal v As Double)
                Minimum = CDec(v)
            End Set
        End Property

        Public Property MaxValue As Double
            Get
                Return CDbl(Maximum)
            End Get
            Set(ByVal v As Double)
                Maximum = CDec(v)
            End Set
        End Property

        ''' <summary>
        ''' Only stored in this stub: NumericUpDown always shows its buttons, whereas DotNetBar's
        ''' input hides them when this is False.
        ''' </summary>
        Public Property ShowUpDown As Boolean = True

        Public Shadows Property Increment As Double
            Get
                Return CDbl(MyBase.Increment)
            End Get
            Set(ByVal v As Double)
                MyBase.Increment = CDec(v)
            End Set
        End Property

        Public Shadows Property Value As Double
            Get
                Return CDbl(MyBase.Value)
            End Get
            Set(ByVal v As Double)
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, CDec(v)))
            End Set
        End Property
        Public ReadOnly Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle()
    End Class
End Namespace
