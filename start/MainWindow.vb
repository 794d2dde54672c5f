Imports System.Xml.Linq
Imports QuavoFen.IQL.Application

''' <summary>
''' The main window: a menu with File > Open, one ribbon tab a markup tab, a side dock for panels
''' and the document windows.
''' </summary>
Public Class MainWindow
    Inherits Form

    Private ReadOnly _app As McApplication
    Public ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 120}
    Public ReadOnly SideDock As New Panel With {.Dock = DockStyle.Right, .Width = 320, .Visible = False}

    Public Sub New(ByVal app As McApplication)
        _app = app
        app.MainForm = Me
        Text = "QuavoFen"
        Size = New Size(1200, 800)
        IsMdiContainer = True
        Dim menu As New MenuStrip()
        Dim file As New ToolStripMenuItem("&File")
        file.DropDownItems.Add("&Open...", Nothing, AddressOf OpenClick)
        file.DropDownItems.Add("E&xit", Nothing, Sub() Close())
        menu.Items.Add(file)
        Controls.Add(SideDock)
        Controls.Add(app.Ribbon)
        Controls.Add(Tabs)
        app.Panels.Container = SideDock
        Controls.Add(menu)
        MainMenuStrip = menu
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
                _app.Commands.Register(c.@name, CType(Activator.CreateInstance(McAddIn.FindType(c.@type)), McCommand))
            End If
        Next
        For Each d As XElement In root.Elements("dialog")
            _app.Dialogs.Register(d.@name, McAddIn.FindType(d.@type), d.@label)
        Next
        For Each p As XElement In root.Elements("panel")
            _app.Commands.Register(p.@name, New ShowPanelCommand(Me, p.@type, p.@label))
        Next
        For Each t As XElement In root.Elements("tab")
            Dim page As TabPage = Tabs.TabPages.Cast(Of TabPage).FirstOrDefault(Function(x) x.Text = t.@label)
            If page Is Nothing Then
                page = New TabPage(t.@label)
                page.Controls.Add(New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False})
                Tabs.TabPages.Add(page)
            End If
            For Each g As XElement In t.Elements("group")
                Dim box As New GroupBox With {.Text = g.@label, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                Dim items As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoSize = True, .WrapContents = False}
                box.Controls.Add(items)
                For Each i As XElement In g.Elements()
                    Select Case i.Name.LocalName
                        Case "button"
                            Dim name As String = i.@command
                            Dim b As New Button With {.Text = i.@label, .AutoSize = True, .Name = name}
                            AddHandler b.Click, Sub() _app.Commands(name).Execute()
                            items.Controls.Add(b)
                        Case "control"
                            items.Controls.Add(CType(Activator.CreateInstance(McAddIn.FindType(i.@type)), Control))
                    End Select
                Next
                page.Controls(0).Controls.Add(box)
            Next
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
        Using dlg As New OpenFileDialog With {.Filter = "Images|*.png;*.tif;*.tiff;*.bmp;*.jpg;*.jpeg|All files|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenDocument(dlg.FileName)
        End Using
    End Sub

    ''' <summary>Opens an image file as an image of the application, in a document window.</summary>
    Public Function OpenDocument(ByVal fileName As String) As Form
        Return _app.WindowsEx.Add(_app.Images.Open(fileName))
    End Function

    ''' <summary>The command behind a markup panel: shows the panel's control, made once.</summary>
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

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            If _panel Is Nothing Then _panel = CType(Activator.CreateInstance(McAddIn.FindType(_type)), Control)
            _window.ShowPanel(_panel)
        End Sub
    End Class
End Class
