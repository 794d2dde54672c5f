' Imports the engine, operations, application, capture, display and IO namespaces (IO aliased as
' mcIO) for an empty public class.
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Operations
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Display.Viewer
Imports QuavoFen.IQL.Capture
Imports QuavoFen.IQL.Display.Overlays
Imports mcIO = QuavoFen.IQL.IO

Public Class FrmHdrCaptureAcqui

End Class
