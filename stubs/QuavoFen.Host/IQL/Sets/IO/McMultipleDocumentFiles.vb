' Stand-in for the host's multi-document files: several image files opened as one set, and an
' experiment file (.mce, XML) whose streams (set or image files) open one document each.
Imports QuavoFen.IQL.Engine

Namespace QuavoFen.IQL.Sets.IO
    Public Class McMultipleDocumentFiles
        Implements IMcMultipleDocumentFilesEx, IMcExperimentFiles

        Private Shared Function Streams(ByVal file As String) As List(Of String)
            Dim folder As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(file))
            Return XElement.Load(file).Elements("Stream").Select(Function(e) System.IO.Path.Combine(folder, e.@file)).ToList()
        End Function

        Public Function IsMultiDocFile(ByVal source As Object, ByRef docTypes As Object, ByRef subTypes As Object) As Boolean
            Dim file As String = TryCast(source, String)
            If file Is Nothing OrElse Not System.IO.File.Exists(file) OrElse System.IO.Path.GetExtension(file).ToLowerInvariant() <> ".mce" Then Return False
            Dim s As List(Of String) = Streams(file)
            docTypes = s.Select(Function(f) If(System.IO.Path.GetExtension(f).ToLowerInvariant() = ".mcs", "McImageSet", "McImage")).ToArray()
            subTypes = s.ToArray()
            Return s.Count > 0
        End Function

        ''' <summary>Opens one stream of an experiment file: a set file gives a set, an image file an image.</summary>
        Public Function Open(ByVal source As Object, ByVal docType As Object, ByVal subType As Object, ByVal flags As mcImageCreateFlags) As Object
            Dim file As String = CStr(subType)
            If CStr(docType) = "McImageSet" Then
                Dim sets As New McImageSets()
                Dim setFiles As New McImageSetFiles()
                setFiles.Open(file, sets)
                Return sets(0)
            End If
            Return McImage.Open(file)
        End Function

        Public Function IsMultiDocFileEx(ByVal source As Object, ByRef docTypes As Object, ByRef subTypes As Object) As Boolean Implements IMcMultipleDocumentFilesEx.IsMultiDocFileEx
            Dim files As String() = CType(source, IEnumerable).Cast(Of Object).Select(Function(x) CStr(x)).ToArray()
            If files.Length < 2 OrElse Not files.All(AddressOf McImageSetFiles.IsImageFile) Then Return False
            docTypes = New String() {"McImageSet"}
            subTypes = New String() {""}
            Return True
        End Function

        ''' <summary>Several image files as one set, placed by the tags of their names.</summary>
        Public Function OpenEx(ByVal source As Object, ByVal docType As Object, ByVal subType As Object, ByVal flags As mcImageCreateFlags) As Object Implements IMcMultipleDocumentFilesEx.OpenEx
            Return McImageSetFiles.FromFiles(CType(source, IEnumerable).Cast(Of Object).Select(Function(x) CStr(x)))
        End Function

        ''' <summary>The stand-in's experiment files carry no experiment information of their own.</summary>
        Public Function HasExperimentInformation(ByVal source As Object) As Boolean Implements IMcExperimentFiles.HasExperimentInformation
            Return False
        End Function
    End Class
End Namespace
