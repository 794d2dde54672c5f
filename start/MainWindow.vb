Imports System.Xml.Linq
Imports QuavoFen.IQL.Application

''' <summary>
''' The main window: a menu with File > Open, one ribbon tab a markup tab, a side dock for panels
''' and the document windows.
''' </summary>
Public Class MainWindow
    Inherits Form

    Private ReadOnly _app As McApplication
    Public ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 180}
    Public ReadOnly SideDock As New Panel With {.Dock = DockStyle.Right, .Width = 480, .Visible = False}

    Public Sub New(ByVal app As McApplication)
        _app = app
        app.MainForm = Me
        Text = "QuavoFen"
        Size = New Size(1200, 960)
        IsMdiContainer = True
        Dim menu As New MenuStrip()
        Dim file As New ToolStripMenuItem("&File")
        file.DropDownItems.Add("&Open...", Nothing, AddressOf OpenClick)
        file.DropDownItems.Add("Open Image Set &Folder...", Nothing, AddressOf OpenFolderClick)
        file.DropDownItems.Add("Open Files as &Set...", Nothing, AddressOf OpenFilesClick)
        file.DropDownItems.Add("&Save", Nothing, Sub() If _app.ActiveWindow IsNot Nothing Then _app.ActiveWindow.Document.Save())
        file.DropDownItems.Add("Save &As...", Nothing, Sub() If _app.ActiveWindow IsNot Nothing Then _app.ActiveWindow.Document.SaveAs())
        file.DropDownItems.Add("&Import Settings...", Nothing, AddressOf ImportSettingsClick)
        file.DropDownItems.Add("E&xit", Nothing, Sub() Close())
        menu.Items.Add(file)
        Dim edit As New ToolStripMenuItem("&Edit")
        edit.DropDownItems.Add("&Undo", Nothing, Sub() If _app.ActiveWindow IsNot Nothing Then _app.ActiveWindow.Document.UndoStack.Undo())
        edit.DropDownItems.Add("&Redo", Nothing, Sub() If _app.ActiveWindow IsNot Nothing Then _app.ActiveWindow.Document.UndoStack.Redo())
        menu.Items.Add(edit)
        ' Mono's menu items leave their drop-downs undisposed: they go with the window (File's, painted for Exit, was left behind at exit).
        AddHandler Disposed, Sub() file.DropDown.Dispose()
        AddHandler Disposed, Sub() edit.DropDown.Dispose()
        Controls.Add(SideDock)
        Controls.Add(app.StatusBar)
        Controls.Add(app.Ribbon)
        Controls.Add(Tabs)
        app.Panels.Container = SideDock
        Controls.Add(menu)
        MainMenuStrip = menu
        ' Mono's document area puts the window it brings to the front right under its shown scroll bar, which it stacks under
        ' the windows as it adds one or its size grip: the window went behind the others. It stacks them again in its order.
        AddHandler Controls.OfType(Of MdiClient)().First().Layout, Sub(s, e) GetType(Control).GetMethod("UpdateChildrenZOrder", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(s, Nothing)
    End Sub

    ''' <summary>
    ''' Adds an add-in's ribbon markup: its commands and panels are registered by name, its tabs,
    ''' groups, buttons and controls are shown (the README describes the markup).
    ''' </summary>
    Public Sub AddRibbon(ByVal markup As String, Optional ByVal addIn As Object = Nothing)
        Dim root As XElement = XElement.Parse(markup)
        For Each c As XElement In root.Elements("command")
            If c.@onAction IsNot Nothing Then
                _app.Commands.Register(c.@name, New McCallbackCommand(addIn, c.@onAction))
            Else
                Dim cmd As McCommand = CType(Activator.CreateInstance(McAddIn.FindType(c.@type)), McCommand)
                SetProperties(cmd, c)
                _app.Commands.Register(c.@name, cmd)
            End If
        Next
        For Each d As XElement In root.Elements("dialog")
            If d.@modeless = "true" Then _app.Dialogs.RegisterModeless(d.@name, McAddIn.FindType(d.@type), d.@label) Else _app.Dialogs.Register(d.@name, McAddIn.FindType(d.@type), d.@label)
        Next
        For Each p As XElement In root.Elements("panel")
            _app.Commands.Register(p.@name, New ShowPanelCommand(Me, p.@type, p.@label))
        Next
        For Each t As XElement In root.Elements("tab")
            Dim page As TabPage = Tabs.TabPages.Cast(Of TabPage).FirstOrDefault(Function(x) x.Text = t.@label)
            If page Is Nothing Then
                page = New TabPage(t.@label)
                _app.Ribbon.Items(t.@label).Visible = True
                page.Controls.Add(New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True})
                Tabs.TabPages.Add(page)
            End If
            For Each g As XElement In t.Elements("group")
                Dim box As New GroupBox With {.Text = g.@label, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                Dim items As New FlowLayoutPanel With {.Location = New Point(3, 16), .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False}
                box.Controls.Add(items)
                For Each i As XElement In g.Elements()
                    Select Case i.Name.LocalName
                        Case "button"
                            Dim name As String = i.@command
                            Dim parameter As String = i.@parameter
                            Dim toggle As String = i.@toggle
                            Dim group As String = i.@optionGroup
                            Dim b As ButtonBase = If(group Is Nothing, New Button(), New CheckBox With {.Appearance = Appearance.Button, .AutoCheck = False})
                            b.Text = i.@label : b.AutoSize = True : b.Name = name
                            ' The button follows its command's Enabled, as a ribbon item bound to the command does.
                            Dim bound As McCommand = _app.Commands(name)
                            If bound IsNot Nothing Then AddHandler bound.EnabledChanged, Sub() b.Enabled = bound.Enabled
                            ' A button of an option group shows its command's check; a command checked unchecks the others of its group.
                            If bound IsNot Nothing AndAlso group IsNot Nothing Then
                                _optionGroups(bound) = group
                                AddHandler bound.Changed, Sub()
                                                                     CType(b, CheckBox).Checked = bound.Checked
                                                                     If bound.Checked Then
                                                                         For Each other As McCommand In _optionGroups.Keys.Where(Function(c) c IsNot bound AndAlso _optionGroups(c) = group).ToList()
                                                                             other.Checked = False
                                                                         Next
                                                                     End If
                                                                 End Sub
                            End If
                            AddHandler b.Click, Sub()
                                                    Dim cmd As McCommand = _app.Commands(name)
                                                    If toggle IsNot Nothing Then CallByName(cmd, toggle, CallType.Let, Not CBool(CallByName(cmd, toggle, CallType.Get)))
                                                    ' As a user's click: the command's own Interactive parameter is on for the run, and what the run leaves in its parameters (a file name chosen) is not kept for the next click; a parameter the run left alone is not set (an unset one reads the device).
                                                    Dim kept As List(Of Reflection.PropertyInfo) = cmd.GetType().GetProperties().Where(Function(p) p.CanWrite AndAlso p.IsDefined(GetType(CommandParameterAttribute), True)).ToList()
                                                    ' The ribbon hands the command the button that started it (part 005's region takes a click on it as its completion, not as a cancel).
                                                    If kept.Any(Function(p) p.Name = "CompletionControlObject") Then CallByName(cmd, "CompletionControlObject", CallType.Let, b)
                                                    Dim values As List(Of Object) = kept.Select(Function(p) p.GetValue(cmd)).ToList()
                                                    If kept.Any(Function(p) p.Name = "Interactive") Then CallByName(cmd, "Interactive", CallType.Let, True)
                                                    cmd.Execute(If(parameter Is Nothing, Nothing, New DevComponents.DotNetBar.ButtonItem(name) With {.CommandParameter = parameter}))
                                                    For k As Integer = 0 To kept.Count - 1
                                                        If Not Object.Equals(kept(k).GetValue(cmd), values(k)) Then kept(k).SetValue(cmd, values(k))
                                                    Next
                                                End Sub
                            items.Controls.Add(b)
                        Case "control"
                            items.Controls.Add(GiveApplication(CType(Activator.CreateInstance(McAddIn.FindType(i.@type)), Control)))
                    End Select
                Next
                page.Controls(0).Controls.Add(box)
            Next
        Next
    End Sub

    ''' <summary>The option group of each command bound to a button of one (optionGroup in the markup).</summary>
    Private ReadOnly _optionGroups As New Dictionary(Of McCommand, String)

    ''' <summary>
    ''' The host's own markup: the Image tab's buttons that show the active window in another of part 006's views,
    ''' by the host's "View.Configure." &amp; view class commands, the one of the window's view checked.
    ''' </summary>
    Public Const HostRibbon As String = "<ribbon><tab label=""Image""><group label=""Image View"">" &
        "<button label=""Sequence"" command=""View.Configure.McSeqView"" optionGroup=""View""/>" &
        "<button label=""Gallery"" command=""View.Configure.McGalleryView"" optionGroup=""View""/>" &
        "<button label=""Slicer"" command=""View.Configure.McSlicerView"" optionGroup=""View""/>" &
        "</group></tab></ribbon>"

    ''' <summary>
    ''' Sets the command's properties named by the markup's other attributes (Tool="Line"): enums
    ''' by member name, other values converted from the text.
    ''' </summary>
    Private Shared Sub SetProperties(ByVal cmd As McCommand, ByVal markup As XElement)
        For Each a As XAttribute In markup.Attributes()
            If a.Name.LocalName = "name" OrElse a.Name.LocalName = "type" Then Continue For
            Dim p As Reflection.PropertyInfo = cmd.GetType().GetProperty(a.Name.LocalName)
            If p Is Nothing Then Throw New MissingMemberException(cmd.GetType().FullName, a.Name.LocalName)
            Dim value As Object = If(p.PropertyType.IsEnum, [Enum].Parse(p.PropertyType, a.Value), Convert.ChangeType(a.Value, p.PropertyType, Globalization.CultureInfo.InvariantCulture))
            p.SetValue(cmd, value)
        Next
    End Sub

    ''' <summary>Shows a panel in the side dock.</summary>
    Public Sub ShowPanel(ByVal panel As Control)
        If Not SideDock.Controls.Contains(panel) Then
            panel.Dock = DockStyle.Fill
            SideDock.Controls.Add(panel)
        End If
        panel.BringToFront()
        SideDock.Visible = True
    End Sub

    Private Sub OpenClick(ByVal sender As Object, ByVal e As EventArgs)
        Using dlg As New OpenFileDialog With {.Filter = "Images|*.png;*.tif;*.tiff;*.bmp;*.jpg;*.jpeg;*.ipraw|All files|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenDocument(dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Opens an image file in a document window: through the document controller that loads it
    ''' (part 006's image controller, with its views) when one is connected, else in the start's
    ''' own image window; the window's image is the active one while it is.
    ''' </summary>
    Public Function OpenDocument(ByVal fileName As String) As Form
        Dim doc As IMcDocument = _app.Controllers.LoadDocument(fileName)
        ' A controller that declines the file (its user cancelled) opens nothing: the start's own window is for a program without one.
        If doc Is Nothing AndAlso _app.Controllers.Items.Any() Then Return Nothing
        If doc IsNot Nothing Then
            Dim docWindow As McWindow = _app.Windows.Add(doc)
            docWindow.Text = IO.Path.GetFileName(fileName)
            Return docWindow
        End If
        Dim view As New ImageView(_app.Images.Open(fileName))
        Dim window As McWindow = _app.Windows.Add(CType(view, IMcDocumentView))
        window.Text = IO.Path.GetFileName(fileName)
        view.OnViewSettingsChanged()
        Return window
    End Function

    Private ReadOnly _controls As New List(Of QuavoFen.Controls.Common.Vb.McUserControl)

    ''' <summary>Gives an add-in's control the application, as the host does when it shows the control.</summary>
    Private Function GiveApplication(ByVal c As Control) As Control
        Dim uc As QuavoFen.Controls.Common.Vb.McUserControl = TryCast(c, QuavoFen.Controls.Common.Vb.McUserControl)
        If uc IsNot Nothing Then
            uc.Application = _app
            _controls.Add(uc)
        End If
        Return c
    End Function

    ''' <summary>Takes the application back from the add-ins' controls (they save their state), before the add-ins disconnect.</summary>
    Public Sub ReleaseControls()
        For Each uc As QuavoFen.Controls.Common.Vb.McUserControl In _controls
            uc.Application = Nothing
        Next
        _controls.Clear()
    End Sub

    Private Sub ImportSettingsClick(ByVal sender As Object, ByVal e As EventArgs)
        Using dlg As New FolderBrowserDialog With {.Description = "Settings folder of the older version"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then _app.ImportSettingsFrom(dlg.SelectedPath)
        End Using
    End Sub

    ''' <summary>The document and view of an image window: the image, shown to fit; its zoom is told as view settings.</summary>
    Private Class ImageView
        Inherits QuavoFen.IQL.Display.AxViewer.AxMcView
        Implements IMcDocument, IMcDocumentView

        Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged

        Private ReadOnly _image As QuavoFen.IQL.Engine.McImage

        Public Sub New(ByVal image As QuavoFen.IQL.Engine.McImage)
            _image = image
            Dock = DockStyle.Fill
            AutoZoomMode = QuavoFen.IQL.Display.Viewer.mcAutoZoomMode.mcAutoZoomFill
            SetImageToDisplay(image)
        End Sub

        Public ReadOnly Property Data As Object Implements IMcDocument.Data
            Get
                Return _image
            End Get
        End Property

        Public ReadOnly Property Control As Object Implements IMcDocumentView.Control
            Get
                Return Me
            End Get
        End Property

        ' The rest of the document: an image file window, named after its image, saved by its image.
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As DocumentPropertyChangedEventArgs) Implements IMcDocument.PropertyChanged
        Public ReadOnly Property DataType As mcDocumentType = mcDocumentType.MC_DOC_IMAGE Implements IMcDocument.DataType
        Public ReadOnly Property Description As String = "" Implements IMcDocument.Description
        Public ReadOnly Property DataProvider As IMcDataProvider Implements IMcDocument.DataProvider
        Public ReadOnly Property Flags As mcDocumentFlags = mcDocumentFlags.MC_DOCFLAG_SAVEAS Implements IMcDocument.Flags
        Public ReadOnly Property UndoStack As New QuavoFen.IQL.Engine.McUndoStack() Implements IMcDocument.UndoStack
        Public ReadOnly Property DocumentName As String Implements IMcDocument.Name, IMcDocument.DisplayName
            Get
                Return _image.Name
            End Get
        End Property
        Public ReadOnly Property FileName As String Implements IMcDocument.FileName
            Get
                Return _image.FileName
            End Get
        End Property
        Public Property Modified As Boolean Implements IMcDocument.Modified
            Get
                Return _image.Modified
            End Get
            Set(ByVal value As Boolean)
                _image.Modified = value
            End Set
        End Property
        Public Function GetData(ByVal type As Type, ByVal parms As Dictionary(Of String, Object)) As Object Implements IMcDocument.GetData
            Return If(type.IsInstanceOfType(_image), _image, Nothing)
        End Function
        Public Sub OnBeforeClose(ByRef Cancel As Boolean) Implements IMcDocument.OnBeforeClose
        End Sub
        Public Sub OnClose() Implements IMcDocument.OnClose
        End Sub
        Public Sub Reload() Implements IMcDocument.Reload
        End Sub
        Public Sub Save() Implements IMcDocument.Save
            _image.SaveAs(_image.FileName)
        End Sub
        Public Sub SaveAs(Optional ByVal filename As String = "") Implements IMcDocument.SaveAs
            _image.SaveAs(filename)
        End Sub

        Public Sub OnViewSettingsChanged()
            Dim b As Bitmap = _image.Bitmap
            Dim zoom As Double = If(b.Width = 0 OrElse b.Height = 0, 100, 100 * Math.Min(Width / b.Width, Height / b.Height))
            RaiseEvent ViewSettingsChanged(Me, New ViewSettingsChangedEventArgs(zoom))
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If _image IsNot Nothing Then OnViewSettingsChanged()
        End Sub

        ' The rest of the view: the window's own document, told of activation and closing.

        Public ReadOnly Property Document As IMcDocument Implements IMcDocumentView.Document
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ViewDisplayName As String Implements IMcDocumentView.DisplayName
            Get
                Return _image.Name
            End Get
        End Property

        Public ReadOnly Property ViewUndoStack As QuavoFen.IQL.Engine.McUndoStack Implements IMcDocumentView.UndoStack
            Get
                Return UndoStack
            End Get
        End Property

        Public ReadOnly Property ViewDataProvider As IMcDataProvider Implements IMcDocumentView.DataProvider
            Get
                Return Nothing
            End Get
        End Property

        Public Function GetImage(ByVal parms As Dictionary(Of String, Object)) As Image Implements IMcDocumentView.GetImage
            Return _image.Bitmap
        End Function

        Public Sub OnActivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnActivate
        End Sub

        Public Sub OnDeactivate(ByVal oldActive As IMcDocumentView, ByVal newActive As IMcDocumentView) Implements IMcDocumentView.OnDeactivate
        End Sub

        Public Sub ViewOnClose() Implements IMcDocumentView.OnClose
        End Sub

        Public Sub OnViewSettingsChanged(ByVal sender As Object, ByVal e As ViewSettingsChangedEventArgs) Implements IMcDocumentView.OnViewSettingsChanged
        End Sub
    End Class

    ''' <summary>The command behind a markup panel: shows the panel's control, made once (a host panel: whenever none is open under its name).</summary>
    Private Class ShowPanelCommand
        Inherits McCommand
        Private ReadOnly _window As MainWindow
        Private ReadOnly _type As String
        Private _panel As Control

        Public Sub New(ByVal window As MainWindow, ByVal type As String, ByVal label As String)
            _window = window
            _type = type
            Text = label
        End Sub

        ''' <summary>A button bound to an instance runs this one: there is one panel to show.</summary>
        Public Overrides Function Instantiate() As McCommand
            Return Me
        End Function

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            ' A host panel open under the command's name (its add-in may have put another there) is brought to the front.
            Dim open As Control = _window._app.Panels.Control(Name)
            If open IsNot Nothing Then
                _window._app.Panels.ActiveControl = open
                Return
            End If
            Dim made As Boolean = _panel Is Nothing OrElse TypeOf _panel Is QuavoFen.Controls.Common.Vb.McUserControlPanel
            If made Then _panel = CType(Activator.CreateInstance(McAddIn.FindType(_type)), Control)
            If made AndAlso TypeOf _panel Is QuavoFen.Controls.Common.Vb.McUserControlPanel Then
                ' A host panel joins the application's panels under the command's name, which attaches it.
                _window._app.Panels.Add(_panel, Name, Text)
                Return
            End If
            _window.ShowPanel(_panel)
            If made Then _window.GiveApplication(_panel)
        End Sub
    End Class

    Private Sub OpenFolderClick(ByVal sender As Object, ByVal e As EventArgs)
        Using dlg As New FolderBrowserDialog()
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenSet(New String() {dlg.SelectedPath})
        End Using
    End Sub

    Private Sub OpenFilesClick(ByVal sender As Object, ByVal e As EventArgs)
        Using dlg As New OpenFileDialog With {.Multiselect = True, .Filter = "Image sets and images|*.mcs;*.png;*.tif;*.tiff;*.bmp;*.jpg;*.jpeg|All files|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenSet(If(dlg.FileNames.Length = 1, CObj(dlg.FileName), dlg.FileNames))
        End Using
    End Sub

    ''' <summary>
    ''' Opens a set file, a folder or several files (an array) through the document controllers,
    ''' in a window with the view that the document's controller makes.
    ''' </summary>
    Public Function OpenSet(ByVal source As Object) As McWindow
        Dim doc As IMcDocument = _app.Controllers.LoadDocument(source)
        If doc Is Nothing Then Return Nothing
        Dim window As McWindow = _app.Windows.Add(_app.Controllers.CreateDocumentView(doc))
        window.Text = doc.DisplayName
        Return window
    End Function
End Class
