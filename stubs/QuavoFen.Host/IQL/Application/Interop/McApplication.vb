' Stand-in for the host application's interop interface (what an add-in gets in OnConnection);
' QuavoFen.IQL.Application.McApplication implements it. It is held in a module so that a file
' importing both QuavoFen.IQL.Application and its Interop namespace still means the class by the
' plain name McApplication, while Interop.McApplication means this interface.
Namespace QuavoFen.IQL.Application.Interop
    <HideModuleName>
    Public Module InteropApplication
    Public Interface McApplication
        ReadOnly Property Documents As McDocuments
        ReadOnly Property AddIns As McAddIns
        ReadOnly Property Commands As McCommands
        Function Settings(ByVal moduleName As String, ByVal section As String) As McSettings
        ReadOnly Property Path(Optional ByVal type As mcPathType = mcPathType.mcPathApp) As String
        ReadOnly Property Windows As McWindows
        ReadOnly Property Engines As McEngines
        ReadOnly Property Controllers As McControllers
        ReadOnly Property MainForm As System.Windows.Forms.Form
        ReadOnly Property Dialogs As McCommandDialogs
        ReadOnly Property Engine As QuavoFen.IQL.Engine.McEngine
        ReadOnly Property Measurements As McApplicationMeasurements
        ReadOnly Property Lenses As QuavoFen.IQL.Microscopy.Info.McLenses
        ReadOnly Property Dyes As QuavoFen.IQL.Microscopy.Info.McDyes
        ReadOnly Property SpatialCalibs As QuavoFen.IQL.Calibrations.McSpatialCalibs
        ReadOnly Property ICalibration As Object
        Function GetOperator(ByVal name As String) As Object
        Event Shutdown()
        Sub ShowError(ByVal message As String, Optional ByVal err As Object = Nothing, Optional ByVal source As String = Nothing, Optional ByVal helpId As Integer = 0, Optional ByVal number As Integer = 0)
    End Interface
    End Module
End Namespace
