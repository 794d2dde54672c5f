' Stand-in for the host's document window: a child form that shows a document's view.
Imports System.Windows.Forms

Namespace QuavoFen.IQL.Application.Interop
    Public Class McWindow
        Public ReadOnly Property Document As IMcDocument
        Public ReadOnly Property View As IMcDocumentView
        Public ReadOnly Property Form As Form

        Public Sub New(ByVal document As IMcDocument, ByVal view As IMcDocumentView, ByVal control As Control)
            Me.Document = document
            Me.View = view
            Form = New Form With {.Text = document.DisplayName, .Size = New System.Drawing.Size(800, 600)}
            control.Dock = DockStyle.Fill
            Form.Controls.Add(control)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Document.DisplayName
            End Get
        End Property

        Public Sub Close()
            Form.Close()
        End Sub
    End Class
End Namespace
