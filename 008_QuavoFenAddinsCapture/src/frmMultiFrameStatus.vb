' Hosts a MultiFrameStatusControl and records whether its Cancel button was clicked. The click
' handler is attached on load and removed on close.
Imports System.Windows.Forms
Public Class frmMultiFrameStatus

#Region " Member Variables "
    Private m_bCancelDone As Boolean = False
#End Region

#Region " Overrides "
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        If m_bCancelDone = False Then
            ' Closing before any cancel clicks Cancel programmatically, so other listeners on that
            ' button see a cancel. The flag prevents a second click.
            MultiFrameStatusControl.btnCancel.PerformClick()
            m_bCancelDone = True
        End If
        RemoveHandler MultiFrameStatusControl.btnCancel.Click, AddressOf m_btnCancel_Click
        MyBase.OnClosed(e)
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        m_bCancelDone = False
        AddHandler MultiFrameStatusControl.btnCancel.Click, AddressOf m_btnCancel_Click
        MyBase.OnLoad(e)
    End Sub
#End Region

#Region " Event Handlers "
    Private Sub m_btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_bCancelDone = True
    End Sub
#End Region

End Class
