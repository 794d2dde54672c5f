' Gives four gadget commands the pieces their shared base needs: a constructor that passes on the
' parent command, a panel key, and a factory for the panel's control. Each key has the form
' "Measurements." followed by the gadget's name. GetMeasurementsObject looks the key up in the
' application's panels. If the panel is missing and creation was asked for, it executes the
' command and looks the key up again, so each key and the panel the command shows have to stay in
' step.
Imports QuavoFen.IQL.Application

Namespace Gadgets

    ' The generated half of the gadget commands: each shows its panel in the application's panels.

    Partial Public Class DataTable
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        ''' <summary>
        ''' Changing this string breaks lookups of the open panel by name.
        ''' </summary>
        Public Overrides ReadOnly Property PanelName As String
            Get
                Return "Measurements.DataTable"
            End Get
        End Property

        ''' <summary>
        ''' Builds a new control on each call, so nothing is shared between calls.
        ''' </summary>
        Protected Overrides Function CreatePanel() As System.Windows.Forms.Control
            Return New McMMDataTable()
        End Function
    End Class

    Partial Public Class Histogram
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        Public Overrides ReadOnly Property PanelName As String
            Get
                Return "Measurements.Histogram"
            End Get
        End Property

        Protected Overrides Function CreatePanel() As System.Windows.Forms.Control
            Return New DataHistogramDlg()
        End Function
    End Class

    Partial Public Class ObjectWindow
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        Public Overrides ReadOnly Property PanelName As String
            Get
                Return "Measurements.ObjectWindow"
            End Get
        End Property

        Protected Overrides Function CreatePanel() As System.Windows.Forms.Control
            Return New MObjectWindow()
        End Function
    End Class

    Partial Public Class Options
        Public Sub New(ByVal parent As McCommand)
            MyBase.New(parent)
        End Sub

        Public Overrides ReadOnly Property PanelName As String
            Get
                Return "Measurements.Options"
            End Get
        End Property

        Protected Overrides Function CreatePanel() As System.Windows.Forms.Control
            Return New AppearanceOptionsPanel()
        End Function
    End Class

End Namespace
