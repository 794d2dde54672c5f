' Gadget command classes for the data table, histogram, object window and options. Each adds a
' parameterless constructor that passes Nothing as the parent. The data-table gadget also
' suppresses selection-change handling while it executes.
Imports QuavoFen.Commands.Gadgets
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Framework

Namespace Gadgets

    Friend Class NamespaceDoc

    End Class

    Partial Public Class DataTable
        Inherits GadgetCommand

        Sub New()
            Me.New(Nothing)
        End Sub

        Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As EventArgs)
            ' The previous flag value is saved and restored instead of being reset to False, so an
            ' outer caller's setting survives this run.
            Dim oldIgnoreSelectionChange As Boolean = m_IgnoreSelectionChange
            m_IgnoreSelectionChange = True
            MyBase.OnExecuted(commandSource, e)
            m_IgnoreSelectionChange = oldIgnoreSelectionChange
        End Sub


    End Class

    Partial Public Class Histogram
        Inherits GadgetCommand

        Sub New()
            Me.New(Nothing)
        End Sub

    End Class

    Partial Public Class ObjectWindow
        Inherits GadgetCommand

        Sub New()
            Me.New(Nothing)
        End Sub

    End Class


    Partial Public Class Options
        Inherits GadgetCommand

        Sub New()
            Me.New(Nothing)
        End Sub

    End Class


End Namespace
