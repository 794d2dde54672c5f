''' <summary>
''' The camera list of part 002's configuration wizard: the known cameras (CaptDevSetupList) with
''' their names, whether each is present and whether it is used. A camera can be renamed,
''' removed from the list or selected as the active camera. AfterPageHidden saves the list.
''' </summary>
Public Class ctlCaptureDevices
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lvCameras As New ListView With {.View = View.Details, .CheckBoxes = True, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False, .Dock = DockStyle.Fill}
    Friend WithEvents txtName As New TextBox With {.Width = 160}
    Friend WithEvents btnRename As New Button With {.AutoSize = True}
    Friend WithEvents btnRemove As New Button With {.AutoSize = True}
    Friend WithEvents btnSelect As New Button With {.AutoSize = True}
    Private m_bIgnoreChecks As Boolean

    Public Property CaptDevSetupList As CaptDeviceSetupList
    ''' <summary>Cameras renamed and removed since the page was shown.</summary>
    Public Property CamerasRenamed As Integer
    Public Property CamerasRemoved As Integer

    Public Sub New()
        lvCameras.Name = "lvCameras"
        txtName.Name = "txtName"
        btnRename.Name = "btnRename"
        btnRemove.Name = "btnRemove"
        btnSelect.Name = "btnSelect"
        lvCameras.Columns.Add("Name", 160)
        lvCameras.Columns.Add("Device", 160)
        btnRename.Text = "Rename"
        btnRemove.Text = "Remove"
        btnSelect.Text = "Select"
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        bar.Controls.AddRange(New Control() {txtName, btnRename, btnRemove, btnSelect})
        Controls.Add(lvCameras)
        Controls.Add(bar)
    End Sub

    ''' <summary>Fills the list from the setups before the wizard shows the page.</summary>
    Public Sub BeforePageDisplayed()
        CamerasRenamed = 0
        CamerasRemoved = 0
        FillList()
    End Sub

    ''' <summary>Saves the setups (names, removals, enabled states) when the page is left.</summary>
    Public Sub AfterPageHidden()
        If CaptDevSetupList IsNot Nothing Then CaptDevSetupList.Save()
    End Sub

    Private Sub FillList()
        m_bIgnoreChecks = True
        lvCameras.Items.Clear()
        If CaptDevSetupList IsNot Nothing Then
            For i As Integer = 0 To CaptDevSetupList.GetCount() - 1
                Dim elem As CaptureDeviceListElement = CaptDevSetupList.GetDeviceInfo(i)
                Dim item As New ListViewItem(New String() {elem.Name, elem.DeviceName}) With {.Tag = elem, .Checked = elem.Enabled}
                If Not elem.Available Then item.ForeColor = Color.Gray
                lvCameras.Items.Add(item)
            Next
        End If
        m_bIgnoreChecks = False
    End Sub

    Private ReadOnly Property SelectedElement As CaptureDeviceListElement
        Get
            If lvCameras.SelectedItems.Count = 0 Then Return Nothing
            Return CType(lvCameras.SelectedItems(0).Tag, CaptureDeviceListElement)
        End Get
    End Property

    Private Sub lvCameras_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvCameras.SelectedIndexChanged
        If SelectedElement IsNot Nothing Then txtName.Text = SelectedElement.Name
    End Sub

    Private Sub lvCameras_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles lvCameras.ItemChecked
        If m_bIgnoreChecks Then Return
        CType(e.Item.Tag, CaptureDeviceListElement).Enabled = e.Item.Checked
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRename.Click
        Dim elem As CaptureDeviceListElement = SelectedElement
        If elem Is Nothing OrElse txtName.Text.Trim() = "" OrElse txtName.Text = elem.Name Then Return
        elem.Name = txtName.Text.Trim()
        lvCameras.SelectedItems(0).Text = elem.Name
        CamerasRenamed += 1
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim elem As CaptureDeviceListElement = SelectedElement
        If elem Is Nothing Then Return
        CaptDevSetupList.Remove(elem)
        lvCameras.Items.Remove(lvCameras.SelectedItems(0))
        CamerasRemoved += 1
    End Sub

    ''' <summary>Makes the selected camera the active one (when it is present).</summary>
    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        Dim elem As CaptureDeviceListElement = SelectedElement
        If elem Is Nothing OrElse Not elem.Available Then Return
        Dim capture As McAddInCaptureControls = CType(QuavoFen.IQL.Application.McApplication.ThisApplication.AddIns.ItemObject("QuavoFen.Addins.Capture.McAddInCaptureControls"), McAddInCaptureControls)
        capture.SetActiveDevice(elem.DeviceName)
    End Sub
End Class
