' Stand-in for QuavoFen.Controls.Common.Vb.McRibbonBar: a ribbon bar as a panel of buttons made from
' its items (a button item's sub-items drop down from it). Put on a window of the application, it
' is attached: ApplicationChanged, then LoadSettings with its settings section.
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Controls.Common.Vb
    Public Class McRibbonBar
        Inherits FlowLayoutPanel

        Public Event ApplicationChanged(ByVal mcApplication As Interop.McApplication)
        Public Event ApplicationSettingChanged(ByVal mcApplication As McApplication, ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)

        Protected m_mcApplication As Interop.McApplication
        Private ReadOnly _tips As New ToolTip()

        Public Sub New()
            AutoSize = True
            WrapContents = False
        End Sub

        Public ReadOnly Property Items As New SubItemsCollection(Nothing)
        Public Property OverflowButtonImage As System.Drawing.Image

        Public ReadOnly Property Application As McApplication
            Get
                Return TryCast(m_mcApplication, McApplication)
            End Get
        End Property

        Public Overridable Sub LoadSettings(ByVal mcSettings As Interop.McSettings)
        End Sub

        Public Overridable Sub SaveSettings(ByVal mcSettings As Interop.McSettings)
        End Sub

        ''' <summary>Tells the bar that a setting of the application changed.</summary>
        Public Sub OnApplicationSettingChanged(ByVal [Module] As String, ByVal Section As String, ByVal Key As String, ByVal Value As Object)
            RaiseEvent ApplicationSettingChanged(Application, [Module], Section, Key, Value)
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent Is Nothing OrElse m_mcApplication IsNot Nothing OrElse McApplication.ThisApplication Is Nothing Then Return
            m_mcApplication = McApplication.ThisApplication
            RaiseEvent ApplicationChanged(m_mcApplication)
            LoadSettings(m_mcApplication.Settings(Me.GetType().FullName, "RibbonBar"))
            RebuildItems()
        End Sub

        ''' <summary>Makes the buttons, labels and lists of the items (again).</summary>
        Public Sub RebuildItems()
            Controls.Clear()
            For Each item As BaseItem In Items
                AddItem(item)
            Next
        End Sub

        Private Sub AddItem(ByVal item As BaseItem)
            If TypeOf item Is ItemContainer Then
                For Each i As BaseItem In item.SubItems
                    AddItem(i)
                Next
                Return
            End If
            Dim c As Control
            If TypeOf item Is ComboBoxItem Then
                Dim combo As ComboBoxItem = CType(item, ComboBoxItem)
                Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 176}
                For Each o As Object In combo.Items
                    cb.Items.Add(o)
                Next
                If combo.SelectedIndex < cb.Items.Count Then cb.SelectedIndex = combo.SelectedIndex
                AddHandler cb.SelectedIndexChanged, Sub() combo.SelectedIndex = cb.SelectedIndex
                c = cb
            ElseIf TypeOf item Is LabelItem Then
                c = New Label With {.Text = item.Text, .AutoSize = True}
            Else
                Dim b As New Button With {.Text = item.Text, .AutoSize = True}
                AddHandler b.Click, Sub() item.RaiseClick()
                If item.SubItems.Count > 0 Then
                    Dim menu As New ContextMenuStrip()
                    For Each s As BaseItem In item.SubItems
                        Dim sub1 As BaseItem = s
                        menu.Items.Add(s.Text, Nothing, Sub() sub1.RaiseClick())
                    Next
                    b.ContextMenuStrip = menu
                End If
                c = b
            End If
            c.Name = item.Name
            c.Visible = item.Visible
            c.Enabled = item.Enabled
            Controls.Add(c)
        End Sub

        Public Sub SetSuperToolTip(ByVal control As Object, Optional ByVal title As String = "DefName", Optional ByVal image As System.Drawing.Image = Nothing, Optional ByVal body As Object = "DefTooltip", Optional ByVal [module] As String = Nothing)
            Dim item As BaseItem = TryCast(control, BaseItem)
            If item IsNot Nothing Then item.Tooltip = title
        End Sub
    End Class
End Namespace
