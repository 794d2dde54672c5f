' Stand-in for the host's microscopy automation library (plain simulated hardware, no devices).
Imports System.Collections.Generic
Imports System.Linq

Namespace QuavoFen.IQL.Microscopy.Automation
    ''' <summary>The running hardware: the configured components of a configuration, by kind.</summary>
    Public Class McAutomation
        Private ReadOnly _config As McAutoConfigurationClass

        Public Sub New(ByVal config As McAutoConfigurationClass)
            _config = config
        End Sub

        ''' <summary>The configured XY stages.</summary>
        Public ReadOnly Property XYStages As McAutoComponents
            Get
                Dim list As New McAutoComponents()
                For Each c As McAutoController In _config.ConfiguredControllers
                    list.AddRange(c.Components.Where(Function(m) m.Configured AndAlso m.Type = mcAutoCompType.mcAutoCompTypeXYStage))
                Next
                Return list
            End Get
        End Property
    End Class
End Namespace
