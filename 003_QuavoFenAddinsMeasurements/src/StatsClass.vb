' Holds one statistics summary unpacked from a Double array of nine or more slots, or a
' missing-value state when that array cannot be used. Both constructors end either with every
' property filled or in the state that Reset sets.
Option Strict On
Option Explicit On
Imports QuavoFen.IQL
Imports NMath
Public Class StatsClass
    Public Property Mean() As Double
    Public Property StdDev() As Double
    Public Property Minimum() As Double
    Public Property Maximum() As Double
    Public Property Range() As Double
    Public Property Sum() As Double
    Public Property IndexOfMin() As Integer
    Public Property IndexOfMax() As Integer
    Public Property Count() As Integer

    ''' <summary>
    ''' Needs a zero-based array with at least nine slots in mcStatsTypes order, from 0 for the mean
    ''' to 8 for the item count; any extra slots are ignored.
    ''' </summary>
    Public Sub New(ByVal vals() As Double)
        If vals.GetLowerBound(0) <> 0 OrElse vals.GetUpperBound(0) < 8 Then
            Reset()
            Return
        End If
        ' A missing count in slot 8 marks the whole set as missing, whatever the other slots hold.
        If OMGlobal.McIsMissingValue(vals(8)) Then
            Reset()
            Return
        End If
        Mean = vals(0)
        StdDev = vals(1)
        Minimum = vals(2)
        Maximum = vals(3)
        Range = vals(4)
        Sum = vals(5)
        ' CInt rounds to the nearest even number, so 2.5 becomes 2, and throws OverflowException
        ' outside the Integer range.
        IndexOfMin = CInt(vals(6))
        IndexOfMax = CInt(vals(7))
        Count = CInt(vals(8))
    End Sub

    Public Sub New()
        Reset()
    End Sub

    Public Sub Reset()
        Mean = OMGlobal.McMissingDouble
        ' Copies the missing marker so that all six Double properties hold it, while the index and
        ' count fields get 0 instead.
        StdDev = Mean
        Minimum = Mean
        Maximum = Mean
        Range = Mean
        Sum = Mean
        IndexOfMin = 0
        IndexOfMax = 0
        Count = 0
    End Sub
End Class
