' Builds the view control for a tiling document. The constructor caches the document's overlay and
' the application's images, then configures the controls between BeginInit and EndInit.
Imports System.ComponentModel

Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Display.AxViewer
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.IQL.Application

Imports DevComponents.DotNetBar

Partial Public Class McTilingView
	Inherits UserControl
	Implements ISupportInitialize
	Implements IMcDocumentView
	Implements IMcDocumentViewFlags

	''' <summary>
	''' WithEvents lets Handles clauses in this class react to these objects' events.
	''' </summary>
	Private WithEvents m_mcTilingDocument As McTilingDocument
	Private WithEvents m_mcImages As McImages
	Private WithEvents m_axMcView As AxMcView
	Private WithEvents m_rControl As RibbonControl

	Public Sub New(ByVal application As McApplication, ByVal document As McTilingDocument)

		InitializeComponent()

		m_mcApplication = application
		m_mcTilingDocument = document
		' Reads the overlay through the document, so the document must not be Nothing.
		m_mcGraphOverlay = m_mcTilingDocument.Overlay
		m_mcImages = m_mcApplication.Images
		m_bRecordCommand = True
		m_bNeedUpdateView = True
		m_lSetThumbnail = New List(Of SetThumbnail)

		' Control setup runs inside this ISupportInitialize bracket, which EndInit closes.
		BeginInit()

		InitControls()

		AllowDrop = True

		EndInit()
	End Sub
End Class
