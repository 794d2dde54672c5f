' Stand-in for a host document window: a form (an MDI child of the main window) showing a document view.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application
    Public Class McWindow
        Inherits Form
        Implements Interop.IMcWindow, Interop.McWindow

        Public Sub New(ByVal view As IMcDocumentView, ByVal title As String)
            DocumentView = view
            Text = title
            DocumentViews(view.GetType().Name) = view
            Dim c As Control = If(TryCast(view, Control), TryCast(view.Control, Control))
            If c IsNot Nothing Then
                c.Dock = DockStyle.Fill
                Controls.Add(c)
            End If
        End Sub

        Public ReadOnly Property DocumentView As IMcDocumentView
        Public ReadOnly Property DocumentViews As New Dictionary(Of String, IMcDocumentView)

        Public Shadows ReadOnly Property Name As String Implements Interop.IMcWindow.Name
            Get
                Return Text
            End Get
        End Property

        ''' <summary>The document the window shows.</summary>
        Public Property Document As IMcDocument Implements Interop.McWindow.Document
    End Class
End Namespace
