' Stand-in for the Adjust ribbon's shared functions: channel tints, the gamma scale, colours
' stored as an index (an OLE colour) and the least of several numbers.
Imports System.Drawing
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.Ribbon.Adjust
    Public Class ShFns
        Private Shared ReadOnly Tints As New Dictionary(Of String, Color)(StringComparer.OrdinalIgnoreCase) From {
            {"DAPI", Color.Blue}, {"Hoechst", Color.Blue}, {"Blue", Color.Blue},
            {"FITC", Color.Lime}, {"GFP", Color.Lime}, {"Green", Color.Lime},
            {"TRITC", Color.Red}, {"Cy3", Color.Red}, {"Texas Red", Color.Red}, {"Red", Color.Red},
            {"Cy5", Color.Magenta}, {"YFP", Color.Yellow}, {"CFP", Color.Cyan}}

        Public Shared Function GetTintColor(ByVal channelName As String, ByRef color As Color) As Color
            If channelName Is Nothing OrElse Not Tints.TryGetValue(channelName, color) Then color = Color.Empty
            Return color
        End Function

        ''' <summary>The tint of an image: its display tint, else its channel's tint, else the given colour (Color.Empty: none known).</summary>
        Public Shared Function GetTintColor(ByVal image As McImage, ByVal defaultColor As Color) As Color
            If image.LookupTable.DisplayTint >= 0 Then Return ColorFrom(image.LookupTable.DisplayTint)
            Dim c As Color
            If image.Properties.Exists("ChannelName") AndAlso Not GetTintColor(CStr(image.Properties("ChannelName")), c).IsEmpty Then Return c
            Return defaultColor
        End Function

        ''' <summary>The value with the given digits after the decimal point; unless fixed, trailing zeros are dropped.</summary>
        Public Shared Function Format(ByVal value As Double, ByVal digits As Integer, ByVal fixedDigits As Boolean) As String
            If fixedDigits Then Return value.ToString("F" & digits)
            Return Math.Round(value, digits).ToString("0." & New String("#"c, Math.Max(digits, 0)))
        End Function

        Public Shared Function ColorFrom(ByVal tint As Integer) As Color
            Return ColorTranslator.FromOle(tint)
        End Function

        ''' <summary>The least of several numbers.</summary>
        Public Shared Function Min(ByVal ParamArray values As Integer()) As Integer
            Return values.Min()
        End Function

        Public Shared Function NormalisedGamma(ByVal gamma As Double) As Integer
            Return CInt(Math.Round(50 + 50 * Math.Log10(Math.Max(0.1, Math.Min(10, gamma)))))
        End Function

        Public Shared Function RealGamma(ByVal normalised As Integer) As Double
            Return Math.Pow(10, (normalised - 50) / 50.0)
        End Function

        ''' <summary>The OLE colour of a colour.</summary>
        Public Shared Function IndexFrom(ByVal color As Color) As Integer
            Return ColorTranslator.ToOle(color)
        End Function

        ''' <summary>The largest number of an array.</summary>
        Public Shared Function Max(ByVal values As Object) As Double
            Dim m As Double = Double.MinValue
            For Each v As Object In CType(values, IEnumerable)
                m = Math.Max(m, CDbl(v))
            Next
            Return If(m = Double.MinValue, 0, m)
        End Function

        ''' <summary>The ribbon tab that holds the item that sent a click (Nothing when none does).</summary>
        Public Shared Function FindRibbonTab(ByVal sender As Object) As DevComponents.DotNetBar.RibbonTabItem
            Dim item As DevComponents.DotNetBar.BaseItem = TryCast(sender, DevComponents.DotNetBar.BaseItem)
            While item IsNot Nothing
                If TypeOf item Is DevComponents.DotNetBar.RibbonTabItem Then Return CType(item, DevComponents.DotNetBar.RibbonTabItem)
                item = item.Parent
            End While
            Return Nothing
        End Function

        ''' <summary>Whether two colours are the same (their ARGB values).</summary>
        Public Shared Function IsEquals(ByVal a As Color, ByVal b As Color) As Boolean
            Return a.ToArgb() = b.ToArgb()
        End Function

        ''' <summary>The value clamped into min..max.</summary>
        Public Shared Function InRange(ByVal value As Double, ByVal min As Double, ByVal max As Double) As Double
            Return Math.Max(min, Math.Min(max, value))
        End Function

        ''' <summary>Whether the value lies in min..max.</summary>
        Public Shared Function IsInRange(ByVal value As Double, ByVal min As Double, ByVal max As Double) As Boolean
            Return value >= min AndAlso value <= max
        End Function

        ''' <summary>The key tip of the n-th item: 1..9, then A..Z.</summary>
        Public Shared Function GetKeyTip(ByVal index As Integer) As String
            If index < 9 Then Return CStr(index + 1)
            Return ChrW(AscW("A"c) + Math.Min(25, index - 9)).ToString()
        End Function
    End Class
End Namespace
