' Provides the base classes for the measurement add-in commands: options commands that take a
' document input, and measurement commands that resolve the document's measurement data before
' running. The preview step picks the input document, looks up its image's measurement data into
' m_md and cancels when none is found; OnExecuted then uses m_md and clears it once the base runs.
' Helpers find or open the data table, histogram and object window gadgets through their gadget
' commands. MeasurementsCommand turns off property merging and selection, and
' MeasurementsCommandCreateImage returns a created image and shows it after a successful run.
Imports System.ComponentModel
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.Commands
Imports QuavoFen.Commands.Image
Imports QuavoFen.Commands.Gadgets
Imports DevComponents.DotNetBar
Imports QuavoFen.IQL.Sets
Imports QuavoFen.IQL.Engine

<ThreadingBehavior(Behavior:=ThreadAffinity.Background)>
Public Class BaseOptionsCommand(Of BaseProperties)
    Inherits BaseObjectCommand(Of BaseProperties)

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Sub New(ByVal parent As McCommand, ByVal obj As Object, Optional ByVal name As String = "")
        MyBase.New(parent, obj, name)
        ' Sets the namespace list used by the base command for every options command.
        DefaultNameSpaces = New String() {"QuavoFen.Addins.Measurements"}
    End Sub

    ' all document related commands
    Public Property Input() As New McCommandInputArgument(Of Object)(Me, True)
    ''' <summary>
    ''' OnRunning is called before Input is set here, then Run drives the preview and execute steps.
    ''' </summary>
    Public Overridable Overloads Sub Run(ByVal input As Object)
        Me.OnRunning()
        Me.Input.Value = input
        Me.Run()
    End Sub


    ''' <summary>
    ''' The doc argument is not used; the add-in's global options are returned for any document.
    ''' </summary>
    Public Function GetMMOptionsFromDoc(ByVal doc As Object) As McMMOptions
        Return McMeasurements.ThisAddin.Options
    End Function

End Class

<ThreadingBehavior(Behavior:=ThreadAffinity.Background)>
Public Class MeasurementsOptionsCommand(Of BaseProperties)
    Inherits BaseOptionsCommand(Of BaseProperties)

    ''' <summary>
    ''' Valid only between OnPreviewExecuted, which sets it, and the end of OnExecuted, which clears
    ''' it; derived OnExecuted code reads it in that window.
    ''' </summary>
    Protected m_md As McMMData = Nothing

    Sub New()
        Me.New(Nothing, Nothing)
    End Sub

    Sub New(ByVal name As String)
        Me.New(Nothing, Nothing, name)
    End Sub

    Sub New(ByVal parent As McCommand)
        Me.New(parent, Nothing)
    End Sub

    Sub New(ByVal parent As McCommand, ByVal obj As Object, Optional ByVal name As String = "")
        MyBase.New(parent, obj, name)
    End Sub

    ' all document related commands
    Public Overridable Overloads Sub Run(ByVal input As Object)
        Me.OnRunning()
        Me.Input.Value = input

        Me.Run()

    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As EventArgs)
        ' m_md is cleared only after the base and derived work is done, so each run looks up its
        ' measurement data again.
        MyBase.OnExecuted(commandSource, e)
        m_md = Nothing
    End Sub

    Public ReadOnly Property ShouldBackup As Boolean
        Get
            ' Backups are skipped only when the parent is a SimpleScript with SaveUndoSteps turned
            ' off; every other parent, or no parent, allows them.
            Dim scrip As SimpleScript = TryCast(Me.Parent, SimpleScript)
            If scrip IsNot Nothing AndAlso scrip.SaveUndoSteps = False Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Sub RefreshBackupXML()

        ' check what is the md
        ' if m_md is nothing most likely this is called from another addin that does not have m_md
        If m_md Is Nothing Then Exit Sub

        If Me.ShouldBackup Then
            m_md.SaveLastValidXML()
        End If
    End Sub

    Protected Overrides Sub OnPreviewExecuted(ByVal commandSource As ICommandSource, ByVal e As CancelEventArgs)
        ' A command registered in Application.Commands always targets the active document;
        ' otherwise an input set earlier is kept, and the active document is used only when there
        ' is none.
        If Application.Commands.Exists(Me) Then
            Input.Value = Application.ActiveDocument
        End If
        If (Input.Value Is Nothing) Then
            Input.Value = Application.ActiveDocument
        End If

        ' Measurement data is looked up only when the input yields an image, so a document without
        ' an image leaves m_md Nothing and cancels the run.
        Dim im As QuavoFen.IQL.Engine.McImage = Common.GetImage(Input.Value)
        If im IsNot Nothing Then
            m_md = modGlobals.GetMD(im, True)
        End If

        If m_md Is Nothing Then
            e.Cancel = True
        End If

        MyBase.OnPreviewExecuted(commandSource, e)

    End Sub
    '' return the measuring document from active image
    Protected Function GetInteractiveMD() As McMMData


        Dim md As McMMData = GetMD(Me.Application.ActiveImage, True)
        Return md

    End Function

    ''' <summary>
    ''' The gadget command is instantiated only to learn its panel name. If the panel is missing and
    ''' bOpen is True, executing the command checked and non-recordable opens it, so this helper
    ''' does not add steps to a recording. The panel is then looked up again; with bOpen False a
    ''' missing panel yields Nothing.
    ''' </summary>
    Protected Function GetGadgetControl(ByVal gadgetCommand As String, ByVal bOpen As Boolean) As Object
        Dim gcmdDT As GadgetCommand
        Dim ctrl As Object
        gcmdDT = CType(Me.Application.Commands(gadgetCommand).Instantiate, GadgetCommand)
        ctrl = Me.Application.Panels(gcmdDT.PanelName)
        If bOpen AndAlso ctrl Is Nothing Then
            With gcmdDT
                .CheckState = McCommand.mcCheckState.mcChecked
                .IsRecordable = False
                .Execute()
            End With
        End If

        ctrl = Me.Application.Panels(gcmdDT.PanelName)
        Return ctrl
    End Function

    '' returns the hidden data grid
    Public Function GetDataTable(ByVal bOpen As Boolean) As McMMDataTable
        Return GetGadgetControl("Measure.Measurements.Gadgets.DataTable", bOpen)
    End Function

    Public Function GetHistogram(ByVal bOpen As Boolean) As DataHistogramDlg
        Return GetGadgetControl("Measure.Measurements.Gadgets.Histogram", bOpen)
    End Function

    Public Function GetObjectWindow(ByVal bOpen As Boolean) As MObjectWindow
        Return GetGadgetControl("Measure.Measurements.Gadgets.ObjectWindow", bOpen)
    End Function

    ''' <summary>
    ''' Any exception, including failure to open the data table, gives False. On success DataGrid is
    ''' Nothing only when both flags are True, and StatsGrid is Nothing whenever UseStatistics is
    ''' False; for example UseStatistics True with StatisticsOnly False fills both grids.
    ''' </summary>
    Public Function GetTables(ByRef DataGrid As Janus.Windows.GridEX.GridEX,
                              ByRef StatsGrid As Janus.Windows.GridEX.GridEX,
                              ByVal UseStatistics As Boolean, ByVal StatisticsOnly As Boolean) As Boolean
        Try
            Dim dt As McMMDataTable = Me.GetDataTable(True)
            If UseStatistics AndAlso StatisticsOnly Then
                DataGrid = Nothing
            Else
                DataGrid = dt.GridEXData
            End If
            If UseStatistics Then StatsGrid = dt.GridEXStats Else StatsGrid = Nothing
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

End Class

Public Class MeasurementsCommand
    Inherits MeasurementsOptionsCommand(Of Properties)

    Enum Properties
        Dummy
    End Enum

    Sub New()
        Me.New(Nothing, "")
    End Sub

    Sub New(ByVal name As String)
        Me.New(Nothing, name)
    End Sub

    ''' <summary>
    ''' Every measurement command passes Nothing as the source object, and MeasurementsCommand uses
    ''' only the Dummy property key.
    ''' </summary>
    Sub New(ByVal parent As McCommand, Optional ByVal name As String = "")
        MyBase.New(parent, Nothing, name)
        CanMergeProperties = False
        ' the measurement commands do not allow property selection
        Me.CanDisplaySelection = False
        ' should never be recordable
        ' for manual measurments this is handled separately
        Me.CanRecordSelection = False
    End Sub

End Class

Public Class MeasurementsCommandCreateImage
    Inherits MeasurementsCommand

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "")
    End Sub

    <CommandParameter(), DefaultValue(True)>
    Public Property Visible As Boolean = True

    Public Overloads Property Output() As New McCommandOutputArgument(Of McImage)(Me)
    Public Overridable Overloads Sub Run(ByVal input As Object, ByRef output As McImage)
        Me.OnRunning()
        Me.Input.Value = input

        Me.Run()
        output = Me.Output.Value
    End Sub

    ''' <summary>
    ''' The output image is made visible only after a successful run, when an image was produced and
    ''' Visible, which defaults to True, is set.
    ''' </summary>
    Private Sub Me_StatusChanged(ByVal sender As McCommand, ByVal e As EventArgs) Handles MyBase.StatusChanged
        If Me.Status = TaskStatus.Succeeded AndAlso Output.Value IsNot Nothing AndAlso Visible Then
            Output.Value.Visible = True
        End If
    End Sub

End Class
