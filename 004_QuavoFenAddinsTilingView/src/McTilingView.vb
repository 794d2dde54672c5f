' Declares a user control that serves as a document view and supports batched initialization, with
' its component cleanup and the state it keeps: an application reference, a graph overlay, integer
' arrays keyed by string, the last view settings and tab, update flags and a thumbnail list.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Controls.Common.Vb
Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class McTilingView
    Inherits UserControl
    Implements IMcDocumentView, IMcDocumentViewFlags, ISupportInitialize

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' Owned components are released only on an explicit Dispose, not from the finalizer,
            ' and only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Window Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Fields "

    Protected m_bInit As Boolean

    Private m_mcApplication As McApplication

    Private m_mcGraphOverlay As McGraphOverlay

    Private m_dcLastAddedFrame As Dictionary(Of String, Integer())
    Private m_ViewSettings As ViewSettingsChangedEventArgs
    Private m_sLastTab As String


    ' #### Fields - Controls ------------------------------------------------------------------

    Private m_mcSuperTooltipContainer As SuperTooltipContainer

    ' #### Fields - Flags ---------------------------------------------------------------------

    Private m_bRecordCommand As Boolean
    Private m_bNeedUpdateView As Boolean

    ' #### Fields - Settings -----------------------------------------------------------------

    Private m_lSetThumbnail As List(Of SetThumbnail)

#End Region

    ''' <summary>
    ''' The event uses the interface's own delegate type, so it fulfils the IMcDocumentView member
    ''' directly.
    ''' </summary>
    Public Event ViewSettingsChanged As IMcDocumentView.ViewSettingsChangedEventHandler Implements IMcDocumentView.ViewSettingsChanged

End Class
