' Edits serial port settings for a device: assigning AutoAttributes casts the object to
' McAutoDevAttributes and hands it to ctlSettings, and the form closes once those settings are
' applied.
Imports QuavoFen.IQL.Microscopy.Automation

Public Class frmSerialPortOptions

    Private m_Attributes As McAutoDevAttributes

    Public Property AutoAttributes() As Object
        Get
            Return m_Attributes
        End Get
        Set(ByVal value As Object)
            m_Attributes = CType(value, QuavoFen.IQL.Microscopy.Automation.McAutoDevAttributes)
            ctlSettings.Init(m_Attributes)
        End Set
    End Property

    Private Sub ctlSettings_COMMSettingsApplied() Handles ctlSettings.COMMSettingsApplied

        Me.Close()
    End Sub
End Class
