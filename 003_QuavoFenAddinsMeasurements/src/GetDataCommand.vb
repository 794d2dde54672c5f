' Returns m_md's measurements as a DataTable. A DataSet is filled from m_md with row data switched
' on, and the Statistics flag selects either its "StatsValues" or its "DataValues" table. The Run
' overload sets the input, runs the command and hands the table back through its ByRef argument.
Imports QuavoFen.IQL.Framework
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features

Public Class GetDataCommand
    Inherits MeasurementsCommand

    Private _Output As McCommandOutputArgument(Of DataTable) = New McCommandOutputArgument(Of DataTable)(CType(Me, IQL.Application.McCommandExtended))
    ''' <summary>
    ''' Argument that will receive the result.
    ''' </summary>
    Public Overloads Property Output() As McCommandOutputArgument(Of DataTable)
        Get
            Return _Output
        End Get
        Set(ByVal value As McCommandOutputArgument(Of DataTable))
            _Output = value
        End Set
    End Property
    ''' <summary>
    ''' output receives whatever Output.Value holds after Run, so it can be Nothing if no table was
    ''' produced.
    ''' </summary>
    Overridable Overloads Sub Run(ByVal input As Object, ByRef output As DataTable)
        OnRunning()
        Me.Input.Value = input
        Me.Run()
        output = Me.Output.Value
    End Sub

    Private _Statistics As Boolean = False
    ''' <summary>
    ''' Get Statistics flag, otherwise get Data
    ''' </summary>
    <CommandParameter()> _
    Public Property Statistics() As Boolean
        Get
            Return _Statistics
        End Get
        Set(ByVal value As Boolean)
            _Statistics = value
        End Set
    End Property

    Sub New()
        Me.New(Nothing)
    End Sub

    Sub New(ByVal parent As McCommand)
        MyBase.New(parent)
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
        Dim ds As New DataSet
        ' Row data is enabled only around this Fill, so later fills of m_md keep their usual
        ' content.
        m_md.FillRowData = True     ' get row info (classification)
        m_md.Fill(ds)
        m_md.FillRowData = False

        If Statistics Then
            ' Tables looks the table up by name and returns Nothing if the fill did not create it.
            Output.Value = ds.Tables("StatsValues")
        Else
            Output.Value = ds.Tables("DataValues")
        End If

        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
