' Shows the capture database-saving options: a save-to-database check box, a prompt-for-name check
' box and a destination combo. Init succeeds only when a capture device is given and the data
' manager add-in is found; it then stores the capture controls and application and fills the
' controls from the current option values. Change handlers write each control back into the
' capture options, guarded by m_bIgnoreUI so that filling controls in code writes nothing back.
' The reset button copies defaults into the current options.
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Application

<System.Runtime.InteropServices.Guid("1C7090AF-1CF9-4045-B37E-F186D89C2E3D")> _
Partial Public Class ctlCaptDBOptions
    Inherits CaptureSubPanel

    ' Declare Member Controls and Variables
    Private m_CaptControls As McAddInCaptureControls
    Private m_App As McApplication
    ''' <summary>
    ''' This is True while controls are set in code, and the change handlers return at once while it
    ''' is set.
    ''' </summary>
    Private m_bIgnoreUI As Boolean         ' Flag To Ignore UI Events

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns False without setting any field when the device is Nothing or the add-in lookup
    ''' returns Nothing. The fields must be assigned before InitCaptDBControls, which reads
    ''' m_CaptControls.
    ''' </summary>
    Public Function Init(ByVal mcApplication As McApplication, ByVal mcCaptureAddIn As McAddInCaptureControls, ByVal mcCaptDevice As McCaptDevice, ByVal bPreview As Boolean) As Boolean
        If mcCaptDevice Is Nothing Then
            Return False
        End If

        ' Display MCI DB Controls based on DB Initialization. 
        '-----------------------------------------------------
        ' Test for presence of DataManager Add-in Singleton Object.
        Dim DBm As Object = mcApplication.AddIns.Item("McAddInData.McDataManager")
        If DBm Is Nothing Then
            Return False
        End If

        m_CaptControls = mcCaptureAddIn
        m_App = mcApplication

        m_bIgnoreUI = False
        InitCaptDBControls()
        Return True
    End Function

    '''''''''''''''''''''''''''''''''Data Tab Code'''''''''''''''''''''''''''''''''''
    ' Data Manager Functions and Handlers
    Private Sub InitCaptDBControls()
        ' Assumes the grandparent control is an McCapturePanel; otherwise the CType throws. The
        ' caption is written to that panel's group box.
        Dim CaptPanel As McCapturePanel = CType(Parent.Parent, McCapturePanel)
        CaptPanel.bxCaptDBOptions.Text = My.Resources.sCaptDBOptions

        ' Set DB Control Variables
        m_bIgnoreUI = True

        ' Set Save To DB State
        chkSaveToDB.Checked = m_CaptControls.CaptOption("AcquireDB", False)
        SetSuperToolTip(chkSaveToDB, My.Resources.SuperToolTips.sSaveToDB, Nothing, My.Resources.SuperToolTips.sSaveToDBInfo, Nothing)
        ' Set Prompt Name On DB Save State
        chkPromptName.Checked = m_CaptControls.CaptOption("DBPromptName", False)
        SetSuperToolTip(chkPromptName, My.Resources.SuperToolTips.sSaveToDBPromptName, Nothing, My.Resources.SuperToolTips.sSaveToDBPromptNameInfo, Nothing)
        ' Set Database Destination Control
        cmbDBDest.Items.Clear()
        ' Items are added as target and then selection because the destination is stored and
        ' restored as the combo index, 0 or 1, not through the Tag.
        Dim ITarget As New DevComponents.Editors.ComboItem()
        ITarget.Text = My.Resources.sCaptDBDestTarget
        ITarget.Tag = CaptDBDest.CaptDBDestTarget
        cmbDBDest.Items.Add(ITarget)

        Dim ISelection As New DevComponents.Editors.ComboItem()
        ISelection.Text = My.Resources.sCaptDBDestSelection
        ISelection.Tag = CaptDBDest.CaptDBDestSelection
        cmbDBDest.Items.Add(ISelection)

        cmbDBDest.SelectedIndex = m_CaptControls.DBDestination(False)
        SetSuperToolTip(cmbDBDest, My.Resources.SuperToolTips.sSaveToDBDest, Nothing, My.Resources.SuperToolTips.sSaveToDBDestInfo, Nothing)
        m_bIgnoreUI = False

        ' Set Database Reset Button
        SetSuperToolTip(btnReset, My.Resources.SuperToolTips.sResetDefault, Nothing, My.Resources.SuperToolTips.sResetDefaultInfo, Nothing)
    End Sub

    ''' <summary>
    ''' With no application, the text comes back unchanged.
    ''' </summary>
    Private Function Localized(ByRef pIQApp As McApplication, ByRef sText As String) As String
        If Not (pIQApp Is Nothing) Then
            Return pIQApp.Localized(sText, My.Application.Info.AssemblyName)
        End If
        Return sText
    End Function

    ''' <summary>
    ''' Reloads every control from the stored options before the base refresh.
    ''' </summary>
    Public Overrides Sub Refresh()
        InitCaptDBControls()
        MyBase.Refresh()
    End Sub

    Private Sub chkSaveToDB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaveToDB.CheckedChanged
        If (True = m_bIgnoreUI) Then Return

        ' A failed write is ignored, leaving the check box changed while the stored option keeps
        ' its old value.
        Try
            'Set Option
            m_CaptControls.CaptOption("AcquireDB", False) = chkSaveToDB.Checked
        Catch ex As System.Exception
        End Try

    End Sub

    Private Sub chkPromptName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPromptName.CheckedChanged
        If (True = m_bIgnoreUI) Then Return

        Try
            'Set Option
            m_CaptControls.CaptOption("DBPromptName", False) = chkPromptName.Checked
        Catch ex As System.Exception
        End Try

    End Sub

    Private Sub cmbDBDest_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDBDest.SelectedIndexChanged
        If (True = m_bIgnoreUI) Then Return

        Try
            ' Stores the raw index, whose meaning depends on the item order set in
            ' InitCaptDBControls.
            m_CaptControls.DBDestination(False) = cmbDBDest.SelectedIndex
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies each value read with True as the second argument into the one read with False, then
    ''' sets the control from it. m_bIgnoreUI is not set here, so the change handlers fire and write
    ''' the same value again.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReset.Click
        ' Save To DB Reset
        m_CaptControls.CaptOption("AcquireDB", False) = m_CaptControls.CaptOption("AcquireDB", True)
        chkSaveToDB.Checked = m_CaptControls.CaptOption("AcquireDB", True)

        ' Prompt Name On DB Save State Reset
        m_CaptControls.CaptOption("DBPromptName", False) = m_CaptControls.CaptOption("DBPromptName", True)
        chkPromptName.Checked = m_CaptControls.CaptOption("DBPromptName", True)

        ' Database Destination Reset
        m_CaptControls.DBDestination(False) = m_CaptControls.DBDestination(True)
        cmbDBDest.SelectedIndex = m_CaptControls.DBDestination(True)
    End Sub

    Private Sub ctlCaptDBOptions_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Drops the references taken in Init so the disposed panel no longer holds them.
        m_CaptControls = Nothing
        m_App = Nothing
    End Sub

End Class  ' ctlCaptDBOptions
