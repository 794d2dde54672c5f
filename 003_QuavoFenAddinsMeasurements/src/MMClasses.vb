''' <summary>
''' The classes of the measured objects, by class value (1, 2, ...): each with its name, line colour
''' and point shape. Options and learning-classification recipes keep one list each.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MMClasses
    Private ReadOnly _options As McMMOptions

    Public Event ClassesChanged()

    Public ReadOnly Property Items As New SortedDictionary(Of Long, MMClassDescr)

    Public Sub New(ByVal options As McMMOptions)
        _options = options
    End Sub

    ''' <summary>The class of this value; a value with no class yet gets a new one.</summary>
    Default Public ReadOnly Property Item(ByVal classValue As Integer) As MMClassDescr
        Get
            Dim cd As MMClassDescr = Nothing
            If Not Items.TryGetValue(classValue, cd) Then
                cd = NewClass(classValue, Nothing)
                Items.Add(classValue, cd)
                RaiseEvent ClassesChanged()
            End If
            Return cd
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Private Function NewClass(ByVal value As Integer, ByVal name As String) As MMClassDescr
        Dim cd As New MMClassDescr With {.Value = value}
        Dim outName As String = Nothing
        cd.LineColor = GetClassColor(value, outName)
        cd.DisplayName = If(name, GetUniqueClassName(Nothing, outName))
        Return cd
    End Function

    ''' <summary>Adds a class after the last one, with the next colour of the palette.</summary>
    Public Function AddNew() As MMClassDescr
        Dim cd As MMClassDescr = NewClass(GetLastClassValue() + 1, Nothing)
        Items.Add(cd.Value, cd)
        RaiseEvent ClassesChanged()
        Return cd
    End Function

    ''' <summary>Adds a class; it takes the value after the last one.</summary>
    Public Sub Add(ByVal cd As MMClassDescr)
        cd.Value = GetLastClassValue() + 1
        Items.Add(cd.Value, cd)
        RaiseEvent ClassesChanged()
    End Sub

    ''' <summary>Adds a class; renumber False keeps the class's own value (a class read back from a file).</summary>
    Public Sub Add(ByVal cd As MMClassDescr, ByVal renumber As Boolean)
        If renumber Then
            Add(cd)
            Return
        End If
        Items(cd.Value) = cd
        RaiseEvent ClassesChanged()
    End Sub

    ''' <summary>Takes the classes of a list, in its order.</summary>
    Public Sub Init(ByVal classes As IEnumerable(Of MMClassDescr))
        Items.Clear()
        For Each cd As MMClassDescr In classes
            Items(cd.Value) = cd
        Next
        If Items.Count = 0 Then AddNew()
        RaiseEvent ClassesChanged()
    End Sub

    ''' <summary>Back to one class.</summary>
    Public Sub Reset()
        Items.Clear()
        AddNew()
    End Sub

    Public Function Find(ByVal displayName As String) As MMClassDescr
        Return Items.Values.FirstOrDefault(Function(c) String.Equals(c.DisplayName, displayName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function GetLastClassValue() As Integer
        Return If(Items.Count = 0, 0, Items.Keys.Max())
    End Function

    ''' <summary>The first class: objects of it are the parents of objects of the later classes.</summary>
    Public Function GetParentClassValue() As Integer
        Return If(Items.Count = 0, 1, Items.Keys.Min())
    End Function

    ''' <summary>
    ''' The colour of a class value: its own class's colour, else the palette's. outName is the
    ''' class's name, else "Class N".
    ''' </summary>
    Public Function GetClassColor(ByVal value As Integer, ByRef outName As String) As Color
        Dim cd As MMClassDescr = Nothing
        If Items.TryGetValue(value, cd) Then
            outName = cd.DisplayName
            Return cd.LineColor
        End If
        outName = String.Format("Class {0}", value)
        If _options IsNot Nothing Then
            Dim pal As QuavoFen.IQL.Utils.McPseudoColorPalette = _options.ClassificationPalette
            If pal IsNot Nothing AndAlso pal.ColorBands.Count > 0 Then
                Return pal.ColorBands(((value - 1) * 37 Mod pal.ColorBands.Count + pal.ColorBands.Count) Mod pal.ColorBands.Count).Color
            End If
        End If
        Dim basic As Color() = {Color.Red, Color.Lime, Color.Blue, Color.Yellow, Color.Cyan, Color.Magenta}
        Return basic(((value - 1) Mod basic.Length + basic.Length) Mod basic.Length)
    End Function

    ''' <summary>The name, or the name with a number after it when another class has it.</summary>
    Public Function GetUniqueClassName(ByVal owner As MMClassDescr, ByVal name As String) As String
        If String.IsNullOrEmpty(name) Then name = "Class"
        Dim candidate As String = name
        Dim n As Integer = 1
        Do While Items.Values.Any(Function(c) c IsNot owner AndAlso String.Equals(c.DisplayName, candidate, StringComparison.OrdinalIgnoreCase))
            n += 1
            candidate = name & " " & n.ToString()
        Loop
        Return candidate
    End Function

    Public Sub Save(ByVal settings As QuavoFen.IQL.Application.McSettings)
        settings.Set("ClassCount", Items.Count)
        Dim i As Integer = 0
        For Each cd As MMClassDescr In Items.Values
            settings.Set("ClassValue" & i, cd.Value)
            settings.Set("ClassName" & i, cd.DisplayName)
            settings.Set("ClassColor" & i, ColorTranslator.ToOle(cd.LineColor))
            settings.Set("ClassPointShape" & i, CInt(cd.PointShape))
            i += 1
        Next
    End Sub

    Public Sub Load(ByVal settings As QuavoFen.IQL.Application.McSettings)
        Dim n As Integer = CInt(settings.Get("ClassCount", 0))
        If n = 0 Then
            Reset()
            Return
        End If
        Items.Clear()
        For i As Integer = 0 To n - 1
            Dim cd As New MMClassDescr With {
                .Value = CInt(settings.Get("ClassValue" & i, i + 1)),
                .DisplayName = CStr(settings.Get("ClassName" & i, "Class " & (i + 1))),
                .LineColor = ColorTranslator.FromOle(CInt(settings.Get("ClassColor" & i, ColorTranslator.ToOle(Color.Red)))),
                .PointShape = CType(CInt(settings.Get("ClassPointShape" & i, CInt(ePointShape.SmallCircle))), ePointShape)}
            Items(cd.Value) = cd
        Next
        RaiseEvent ClassesChanged()
    End Sub
End Class

''' <summary>One class: its value, name, line colour and point shape.</summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MMClassDescr
    Public Property Value As Integer

    Public Sub New()
    End Sub

    ''' <summary>A class of a value with the name and colour the list gives that value.</summary>
    Public Sub New(ByVal classes As MMClasses, ByVal value As Integer)
        Me.Value = value
        Dim name As String = Nothing
        LineColor = classes.GetClassColor(value, name)
        DisplayName = name
    End Sub
    Public Property DisplayName As String = ""
    Public Property LineColor As Color = Color.Red
    Public Property PointShape As ePointShape = ePointShape.SmallCircle

    ''' <summary>A small square of the class colour, for lists and tables.</summary>
    Public ReadOnly Property Icon As Image
        Get
            Dim bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(bmp), b As New SolidBrush(LineColor)
                g.FillRectangle(b, 2, 2, 12, 12)
                g.DrawRectangle(Pens.Black, 2, 2, 11, 11)
            End Using
            Return bmp
        End Get
    End Property
End Class
