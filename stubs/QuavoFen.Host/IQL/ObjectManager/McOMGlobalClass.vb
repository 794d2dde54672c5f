' Stand-in for the object manager's global functions (see McOMGlobal). A missing value is NaN.
Imports System.Globalization

Namespace QuavoFen.IQL.ObjectManager
    Public Class McOMGlobalClass
        Implements McOMGlobal

        Public Function McMissingDouble() As Double Implements McOMGlobal.McMissingDouble
            Return Double.NaN
        End Function

        Public Function McIsMissingValue(ByVal value As Object) As Boolean Implements McOMGlobal.McIsMissingValue
            If value Is Nothing OrElse IsDBNull(value) Then Return True
            If TypeOf value Is Double Then Return Double.IsNaN(CDbl(value))
            If TypeOf value Is Single Then Return Single.IsNaN(CSng(value))
            Return False
        End Function

        ''' <summary>The numbers of a value, an array (any rank) or a list, in order; points give x then y.</summary>
        Private Shared Function Flatten(ByVal values As Object) As List(Of Double)
            Dim res As New List(Of Double)
            If values Is Nothing Then Return res
            If TypeOf values Is SINGLEPOINT Then
                Dim p As SINGLEPOINT = CType(values, SINGLEPOINT)
                res.Add(p.x)
                res.Add(p.y)
            ElseIf TypeOf values Is Drawing.PointF Then
                Dim p As Drawing.PointF = CType(values, Drawing.PointF)
                res.Add(p.X)
                res.Add(p.Y)
            ElseIf TypeOf values Is String Then
                res.Add(Double.Parse(CStr(values), CultureInfo.InvariantCulture))
            ElseIf TypeOf values Is IEnumerable Then
                For Each v As Object In CType(values, IEnumerable)
                    res.AddRange(Flatten(v))
                Next
            Else
                res.Add(Convert.ToDouble(values, CultureInfo.InvariantCulture))
            End If
            Return res
        End Function

        ''' <summary>Count, mean, sample standard deviation, extremes (first index of each), range and sum; missing values skipped.</summary>
        Public Function McBasicStatistics(ByVal values As Object) As BASIC_STATISTICS Implements McOMGlobal.McBasicStatistics
            Dim all As List(Of Double) = Flatten(values)
            Dim st As New BASIC_STATISTICS With {.IndexOfMinimum = -1, .IndexOfMaximum = -1}
            For i As Integer = 0 To all.Count - 1
                Dim v As Double = all(i)
                If Double.IsNaN(v) Then Continue For
                If st.Count = 0 OrElse v < st.Minimum Then st.Minimum = v : st.IndexOfMinimum = i
                If st.Count = 0 OrElse v > st.Maximum Then st.Maximum = v : st.IndexOfMaximum = i
                st.Sum += v
                st.Count += 1
            Next
            If st.Count = 0 Then Return st
            st.Mean = st.Sum / st.Count
            st.Range = st.Maximum - st.Minimum
            If st.Count > 1 Then
                Dim ss As Double = all.Where(Function(v) Not Double.IsNaN(v)).Sum(Function(v) (v - st.Mean) ^ 2)
                st.StdDev = Math.Sqrt(ss / (st.Count - 1))
            End If
            Return st
        End Function

        ''' <summary>The values at the given indexes, as an array.</summary>
        Public Function McOpSelect(ByVal values As Object, ByVal indexes As Object) As Object Implements McOMGlobal.McOpSelect
            Dim all As List(Of Double) = Flatten(values)
            Return CType(indexes, IEnumerable).Cast(Of Object)().Select(Function(i) all(CInt(i))).ToArray()
        End Function

        Public Function McCStr(ByVal text As String) As String Implements McOMGlobal.McCStr
            Return text
        End Function

        ''' <summary>
        ''' The numbers of the values as text, each in the C format given ("%g": shortest form),
        ''' joined by the last separator.
        ''' </summary>
        Public Function McToText(ByVal values As Object, ByVal format As String, ByVal ParamArray separators() As Object) As QuavoFen.IQL.ObjectManager.McObject Implements McOMGlobal.McToText
            Dim sep As String = If(separators IsNot Nothing AndAlso separators.Length > 0, CStr(separators(separators.Length - 1)), " ")
            Dim text As String = String.Join(sep, Flatten(values).Select(Function(v) v.ToString("R", CultureInfo.InvariantCulture)))
            Return New QuavoFen.IQL.ObjectManager.McObject(text, "Text", values)
        End Function

        ''' <summary>The numbers in a text (separated by blanks, commas or semicolons), as a Double array.</summary>
        Public Sub McFromText(ByVal text As String, ByRef values As Object) Implements McOMGlobal.McFromText
            values = text.Split(New Char() {" "c, ","c, ";"c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries).
                Select(Function(t) Double.Parse(t, CultureInfo.InvariantCulture)).ToArray()
        End Sub

        ''' <summary>C-style formatting: %d, %g, %f, %s with an optional width (the escapes were made by McCStr).</summary>
        Public Function McSprintf(ByVal format As String, ByVal ParamArray args() As Object) As String Implements McOMGlobal.McSprintf
            Dim i As Integer = 0
            Return System.Text.RegularExpressions.Regex.Replace(format, "%(-?\d*)(?:\.(\d+))?([dgfs])",
                Function(m)
                    Dim v As Object = If(i < args.Length, args(i), "")
                    i += 1
                    Dim text As String
                    Select Case m.Groups(3).Value
                        Case "d" : text = CLng(v).ToString(Globalization.CultureInfo.InvariantCulture)
                        Case "f" : text = CDbl(v).ToString("F" & If(m.Groups(2).Success, m.Groups(2).Value, "6"), Globalization.CultureInfo.InvariantCulture)
                        Case "g" : text = CDbl(v).ToString("G6", Globalization.CultureInfo.InvariantCulture)
                        Case Else : text = CStr(v)
                    End Select
                    Dim w As Integer = 0
                    If Integer.TryParse(m.Groups(1).Value, w) Then text = If(w < 0, text.PadRight(-w), text.PadLeft(w))
                    Return text
                End Function)
        End Function
    End Class
End Namespace
