' Stand-in for the engine's displayed objects: the graphic objects that show features: the objects of some features
' of a container on an overlay. Each setter applies to every object of the set.
Imports QuavoFen.IQL.Display.Overlays

Namespace QuavoFen.IQL.Features
    Public Class McDisplayedObjects
        Implements IEnumerable(Of McGraphObj)

        Private ReadOnly _items As List(Of McGraphObj)

        Public Sub New(ByVal items As IEnumerable(Of McGraphObj))
            _items = New List(Of McGraphObj)(items)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>The object at a position counted from 0.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As McGraphObj
            Get
                Return _items(index)
            End Get
        End Property

        ''' <summary>Sets the style bits of a mask (-1: all bits) to a value.</summary>
        Public Sub SetStyle(ByVal mask As mcGraphObjStyle, ByVal value As mcGraphObjStyle)
            For Each o As McGraphObj In _items
                o.Style(mask) = value
            Next
        End Sub

        Public ReadOnly Property Style As mcGraphObjStyle
            Get
                Return If(_items.Count = 0, 0, _items(0).Style(CType(-1, mcGraphObjStyle)))
            End Get
        End Property

        ''' <summary>Sets the colour (OLE) of the parts the flags name: lines, fill, labels.</summary>
        Public Sub SetColors(ByVal color As Integer, ByVal which As mcDisplayedObjectsSetColorsFlags)
            For Each o As McGraphObj In _items
                If (which And mcDisplayedObjectsSetColorsFlags.mcdobsLines) <> 0 Then o.BorderColor = color
                If (which And mcDisplayedObjectsSetColorsFlags.mcdobsFill) <> 0 Then o.FillColor = color
                If (which And mcDisplayedObjectsSetColorsFlags.mcdobsLabels) <> 0 Then o.TextColor = color
            Next
        End Sub

        Public Sub SetFillStyle(ByVal style As mcGraphObjFillStyle)
            For Each o As McGraphObj In _items
                o.FillStyle = style
            Next
        End Sub

        Public Sub SetBorderWidth(ByVal width As Integer)
            For Each o As McGraphObj In _items
                o.BorderWidth = width
            Next
        End Sub

        Public Sub SetBorderStyle(ByVal style As Integer)
            For Each o As McGraphObj In _items
                o.BorderWidth = Math.Max(1, style)
            Next
        End Sub

        Public Sub SetSelected(ByVal selected As Boolean)
            For Each o As McGraphObj In _items
                o.Selected = selected
            Next
        End Sub

        ''' <summary>Sets the marker of the point objects (the objects' UserData stays the callers').</summary>
        Public Sub SetPointShape(ByVal shape As Object)
            For Each o As McGraphObjPoint In _items.OfType(Of McGraphObjPoint)()
                o.Shape = CType(shape, mcGraphObjPointShape)
            Next
        End Sub

        ''' <summary>The stand-in's graphic objects draw no line endings, so the ending is not kept.</summary>
        Public Sub SetLineEnding(ByVal whichEnd As mcGraphObjWhichEnd, ByVal ending As Object)
        End Sub

        ''' <summary>Sets each object's label text; "%s" stands for the feature's number (1 based).</summary>
        Public Sub SetLabelText(ByVal text As String, ByVal flags As mcSetLabelTextFlags, ByVal index As Integer, Optional ByVal font As Object = Nothing)
            For i As Integer = 0 To _items.Count - 1
                _items(i).Text = text.Replace("%s", (i + 1).ToString())
                If font IsNot Nothing Then _items(i).Font = font
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of McGraphObj) Implements IEnumerable(Of McGraphObj).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class
End Namespace
