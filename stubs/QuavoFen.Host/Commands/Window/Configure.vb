' Stand-in for the host's "View.Configure" command: shows the window's document in a view of
' another class (a class of that name made with the application and the document, else the
' view that the document's controller makes under that name; a class that neither makes leaves the window as it is).
' Without a window given it configures the active one; the class's own command ("View.Configure." & class) is then checked.
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Window
    Public Class Configure
        Inherits McCommand

        Public ReadOnly Property Input As McCommandInputArgument(Of Object)

        Public Sub New()
            Input = New McCommandInputArgument(Of Object)(Me, True)
        End Sub
        Public Property DocumentViewClass As String = ""

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            Dim app As McApplication = McApplication.ThisApplication
            Dim window As McWindow = If(TryCast(Input.Value, McWindow), app.ActiveWindow)
            If window Is Nothing OrElse window.Document Is Nothing Then Return
            Dim doc As IMcDocument = window.Document
            Dim view As IMcDocumentView = Nothing
            Dim t As Type = AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).FirstOrDefault(Function(x) x.Name = DocumentViewClass AndAlso GetType(IMcDocumentView).IsAssignableFrom(x))
            If t IsNot Nothing Then
                Dim ctor As Reflection.ConstructorInfo = t.GetConstructors().FirstOrDefault(Function(c) c.GetParameters().Length = 2 AndAlso c.GetParameters()(1).ParameterType.IsInstanceOfType(doc))
                If ctor IsNot Nothing Then view = CType(ctor.Invoke(New Object() {app, doc}), IMcDocumentView)
            End If
            If view Is Nothing Then view = app.Controllers.Items.Select(Function(c) c.CreateDocumentView(doc, DocumentViewClass)).FirstOrDefault(Function(v) v IsNot Nothing)
            If view Is Nothing Then Return
            window.SetDocumentView(view)
            If window Is app.ActiveWindow AndAlso app.Commands.Exists("View.Configure." & DocumentViewClass) Then app.Commands("View.Configure." & DocumentViewClass).Checked = True
        End Sub
    End Class
End Namespace
