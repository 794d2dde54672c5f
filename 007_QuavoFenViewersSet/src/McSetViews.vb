' Defines six thin view classes over a set document, each of which only forwards the application
' and document to McSetLocationViewBase together with its own fixed identifier string and Nothing.
' The base constructor receives everything, so any behaviour beyond choosing that string comes
' from the base class.
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Sets.IO

Public Class McSetViewSequence
	Inherits McSetLocationViewBase

	Public Sub New(application As McApplication, document As SetDocument)
		' Each subclass passes Nothing as the last base-constructor argument, so only the string
		' argument varies among them.
		MyBase.New(application, document, "McSeqView", Nothing)
	End Sub
End Class
Public Class McSetViewGallery
	Inherits McSetLocationViewBase

	Public Sub New(application As McApplication, document As SetDocument)
		MyBase.New(application, document, "McGalleryView", Nothing)
	End Sub
End Class
Public Class McSetViewVolume
	Inherits McSetLocationViewBase

	Public Sub New(application As McApplication, document As SetDocument)
		MyBase.New(application, document, "McWindow3D", Nothing)
	End Sub
End Class
Public Class McSetViewSlicer
	Inherits McSetLocationViewBase

	Public Sub New(application As McApplication, document As SetDocument)
		MyBase.New(application, document, "McSlicerView", Nothing)
	End Sub
End Class
Public Class McSetViewND
	Inherits McSetLocationViewBase

	Public Sub New(application As McApplication, document As SetDocument)
		MyBase.New(application, document, "McWindowND", Nothing)
	End Sub
End Class
Public Class McSetViewFrame
	Inherits McSetLocationViewBase

	Public Sub New(application As McApplication, document As SetDocument)
		' This passes the same "McSeqView" string as McSetViewSequence, so the two classes differ
		' only by their type.
		MyBase.New(application, document, "McSeqView", Nothing)
	End Sub
End Class
