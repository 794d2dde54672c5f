' Stand-in for the host's QuavoFen.Commands.Common.SelectRibbonTab: selects a ribbon tab of the main window by
' name. (A module in the namespace QuavoFen.Commands.Common, so that files importing QuavoFen.Commands keep
' reaching QuavoFen.Controls.Common.Vb.Common by its short name.)
Imports System.Windows.Forms
Imports QuavoFen.IQL.Application

Namespace QuavoFen.Commands.Common
    Public Module RibbonTabs
        ''' <summary>Shows the ribbon tab of the name and selects it in the main window's tabs.</summary>
        Public Sub SelectRibbonTab(ByVal name As String)
            Dim app As McApplication = McApplication.ThisApplication
            app.Ribbon.Items(name).Visible = True
            If app.MainForm IsNot Nothing Then SelectTab(app.MainForm, name)
        End Sub

        Private Sub SelectTab(ByVal parent As Control, ByVal name As String)
            For Each c As Control In parent.Controls
                Dim tabs As TabControl = TryCast(c, TabControl)
                If tabs IsNot Nothing Then
                    For Each page As TabPage In tabs.TabPages
                        If String.Equals(page.Text, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(page.Name, name, StringComparison.OrdinalIgnoreCase) Then tabs.SelectedTab = page
                    Next
                End If
                SelectTab(c, name)
            Next
        End Sub
    End Module
End Namespace
