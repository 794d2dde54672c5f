' Stand-in for the host's image-set file formats. A set file (.mcs) is XML naming one image file
' per location; a folder of image files is a set too, placed by the tags of the file names
' (_w or _c channel, _t time, _z Z, _s site; untagged files one time point each, by name).
Imports System.Text.RegularExpressions
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Sets.IO
    Public Class McImageSetFiles
        Public Shared ReadOnly ImageExtensions As String() = {".png", ".tif", ".tiff", ".bmp", ".jpg", ".jpeg", ".gif"}
        Private Shared ReadOnly AttributeNames As String() = {"channel", "z", "scan", "site", "time", "user1", "user2", "frame"}

        Public Function GetAllFileFormats(ByVal mode As mcsfmSetFileMode, ByRef extensions As Object, ByRef descriptions As Object) As Integer
            extensions = New String() {"*.mcs"}
            descriptions = New String() {"Image set (*.mcs)"}
            Return 1
        End Function

        Public Function GetCompatibleFileFormats(ByVal mode As mcsfmSetFileMode, ByVal imageSet As Object, ByVal options As Object, ByRef extensions As Object, ByRef descriptions As Object) As Integer
            Return GetAllFileFormats(mode, extensions, descriptions)
        End Function

        Public Shared Function IsImageFile(ByVal file As String) As Boolean
            Return ImageExtensions.Contains(System.IO.Path.GetExtension(file).ToLowerInvariant()) AndAlso System.IO.File.Exists(file)
        End Function

        Public Function IsSetFile(ByVal file As String) As Boolean
            If System.IO.Directory.Exists(file) Then Return System.IO.Directory.GetFiles(file).Any(AddressOf IsImageFile)
            Return System.IO.File.Exists(file) AndAlso System.IO.Path.GetExtension(file).ToLowerInvariant() = ".mcs"
        End Function

        ''' <summary>Opens a set file or folder into the collection.</summary>
        Public Sub Open(ByVal file As String, ByVal sets As McImageSets)
            Dim s As McImageSet
            If System.IO.Directory.Exists(file) Then
                s = FromFiles(System.IO.Directory.GetFiles(file).Where(AddressOf IsImageFile))
                s.Name = System.IO.Path.GetFileName(file.TrimEnd(System.IO.Path.DirectorySeparatorChar))
            Else
                Dim root As XElement = XElement.Load(file)
                s = New McImageSet With {.Name = If(root.@name, System.IO.Path.GetFileNameWithoutExtension(file)), .Experimenter = If(root.@experimenter, ""), .Description = If(root.@description, "")}
                Dim folder As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(file))
                For Each e As XElement In root.Elements("Source")
                    Dim p(McImageSet.DimensionCount - 1) As Integer
                    For d As Integer = 0 To McImageSet.DimensionCount - 2
                        p(d) = CInt(If(e.Attribute(AttributeNames(d))?.Value, "0"))
                    Next
                    s.AddSource(McImage.Open(System.IO.Path.Combine(folder, e.@file)), p)
                Next
            End If
            s.FileName = file
            s.Modified = False
            sets.Add(s)
        End Sub

        ''' <summary>A set of image files, placed by the tags of their names.</summary>
        Public Shared Function FromFiles(ByVal files As IEnumerable(Of String)) As McImageSet
            ' the dimension each tag of a file name gives
            Dim tags As New Dictionary(Of mcImageSetDimensions, String) From {{mcImageSetDimensions.McChannels, "wc"}, {mcImageSetDimensions.McTimePoints, "t"}, {mcImageSetDimensions.McZSlice, "z"}, {mcImageSetDimensions.McSites, "s"}}
            Dim list As List(Of String) = files.OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase).ToList()
            Dim found As New List(Of Dictionary(Of mcImageSetDimensions, Integer))
            For i As Integer = 0 To list.Count - 1
                Dim name As String = System.IO.Path.GetFileNameWithoutExtension(list(i))
                Dim f As New Dictionary(Of mcImageSetDimensions, Integer)
                For Each t As KeyValuePair(Of mcImageSetDimensions, String) In tags
                    Dim m As Match = Regex.Match(name, "_[" & t.Value & "](\d+)", RegexOptions.IgnoreCase)
                    If m.Success Then f(t.Key) = CInt(m.Groups(1).Value)
                Next
                If f.Count = 0 Then f(mcImageSetDimensions.McTimePoints) = i
                found.Add(f)
            Next
            Dim s As New McImageSet With {.Name = "ImageSet"}
            For i As Integer = 0 To list.Count - 1
                Dim p(McImageSet.DimensionCount - 1) As Integer
                For Each d As mcImageSetDimensions In tags.Keys
                    Dim values As List(Of Integer) = found.Where(Function(x) x.ContainsKey(d)).Select(Function(x) x(d)).Distinct().OrderBy(Function(v) v).ToList()
                    If found(i).ContainsKey(d) Then p(d) = values.IndexOf(found(i)(d))
                Next
                s.AddSource(McImage.Open(list(i)), p)
            Next
            Return s
        End Function

        ''' <summary>Saves a set: each source image in the format given, beside the set file that names them.</summary>
        Public Sub Save(ByVal imageSet As McImageSet, ByVal file As String, ByVal format As String, ByVal flags As Integer)
            Dim folder As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(file))
            Dim root As New XElement("ImageSet", New XAttribute("name", imageSet.Name), New XAttribute("experimenter", imageSet.Experimenter), New XAttribute("description", imageSet.Description))
            Dim n As Integer = 0
            For Each src As McImageSetSource In imageSet.GetSources()
                Dim name As String = System.IO.Path.GetFileNameWithoutExtension(file) & "_" & n & "." & format.ToLowerInvariant()
                If (flags And mcssmSetSaveMode.MC_SETSAVE_OPTION_NEED_PATH) = 0 AndAlso Not String.IsNullOrEmpty(src.Image.FileName) Then
                    name = System.IO.Path.GetFileNameWithoutExtension(src.Image.FileName) & "." & format.ToLowerInvariant()
                End If
                Dim target As String = System.IO.Path.Combine(folder, name)
                If Not String.Equals(System.IO.Path.GetFullPath(target), System.IO.Path.GetFullPath(If(src.Image.FileName, "")), StringComparison.OrdinalIgnoreCase) OrElse Not System.IO.File.Exists(target) Then src.Image.SaveAs(target)
                Dim e As New XElement("Source", New XAttribute("file", name))
                For d As Integer = 0 To McImageSet.DimensionCount - 2
                    e.SetAttributeValue(AttributeNames(d), src.Position(d))
                Next
                root.Add(e)
                n += 1
            Next
            root.Save(file)
            imageSet.FileName = file
        End Sub
    End Class
End Namespace
