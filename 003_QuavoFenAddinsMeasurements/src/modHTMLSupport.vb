''' <summary>
''' Converts color values and cell text into HTML fragments and checks whether text looks numeric;
''' HTMLText relies on StringReplace editing its argument in place through ByRef.
''' </summary>
Module modHTMLSupport
    Private Const EXTRAWIDTH As Double = 1.3

    Private Declare Function GetSysColor Lib "user32" (ByVal nIndex As Integer) As Integer
    Private Function HTMLColor(ByVal c As Integer) As String
        Dim s As String
        Dim ss As String
        s = Hex(c)
        ' An eight-digit hex value starting with 8 is treated as a system color, its other digits
        ' passed as the index to GetSysColor.
        If Len(s) = 8 And Left(s, 1) = "8" Then
            c = CInt(Val("&H" & Mid(s, 2)))
            c = GetSysColor(c)
            s = Hex(c) ' like "00BBGGRR"
        End If
        s = New String("0", 6 - Len(s)) & s
        ' BBGGRR is reversed into RRGGBB: c = &HFF gives "0000FF", then "#FF0000" with quotes.
        ss = """#" & Right(s, 2) & Mid(s, 3, 2) & Left(s, 2) & """"
        Return ss
    End Function

    Private Function HTMLText(ByVal s As String) As String
        ' & must be escaped first, or the & inside &lt; and &gt; would be escaped again.
        StringReplace(s, "&", "&amp;")
        StringReplace(s, "<", "&lt;")
        StringReplace(s, ">", "&gt;")
        If s = "" Then
            s = "&nbsp;"
        End If
        Return s
    End Function

    Private Function IsNumber(ByRef txt As String) As Boolean
        Dim p As Short
        Dim s As String
        Dim i As Short
        Dim txtS As String
        txtS = Trim(txt)
        For i = 1 To Len(txtS)
            s = Mid(txtS, i, 1)
            ' Plus, a minus after the first character and a second period become x and fail;
            ' commas pass and an empty string returns True.
            If s = "+" Or (s = "-" And i > 1) Then s = "x"
            If s = "." Then
                If p Then
                    s = "x"
                End If
                p = -1
            End If
            If InStr("0123456789,.-", s) = 0 Then
                Return False
            End If
        Next i
        Return True
    End Function

    Private Sub StringReplace(ByRef s As String, ByVal f As String, ByVal r As String)
        Dim p As Integer
        Dim l As Integer
        l = Len(f)
        If l = 0 Then
            Exit Sub
        End If
        p = 0
        Do While True
            ' Search resumes just after the last match's start, so a replacement beginning with f,
            ' like &amp; for &, is not matched again.
            p = InStr(p + 1, s, f)
            If p = 0 Then
                Exit Do
            End If
            s = Left(s, p - 1) & r & Mid(s, p + l)
        Loop
    End Sub

End Module
