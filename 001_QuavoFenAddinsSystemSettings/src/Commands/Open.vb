' Provides commands that load, save and export lens data through file dialogs configured in each
' constructor. Open and Save act on the lens list. OpenLib and SaveLib reuse those dialog settings
' but replace OnExecuted to act on the lens library, without calling the base step. Export writes
' lenses, calibrations and lens calibrations to three fixed-name files in the temp folder, zips
' them into the chosen file, then deletes the temp files. Every command skips its file work when
' FileName is empty.
Imports System.ComponentModel
Imports System.IO
Imports QuavoFen.Addins.SCalibration.Commands
Imports QuavoFen.Commands
Imports QuavoFen.IQL
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Microscopy.Info
Imports QuavoFen.Addins.SCalibration
Imports Ionic.Zip

Namespace Commands
Public Class Open
    Inherits OpenSaveCalibrationsCommand
    Public Overrides ReadOnly Property ConfigFiles As String()
        Get
            Return {Me.FileName}
        End Get
    End Property

    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            ' The current list is emptied before loading, and listeners are told the lens list
            ' changed only after the file has been read.
            Lenses.RemoveAll()
            Lenses.Open(FileName)
            McSystemSettings.ThisAddin.OnLensListChanged()
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Sub New()
        ' A parameterless construction runs the same setup with no parent command.
        MyClass.New(Nothing)

    End Sub
    Sub New(parent As McCommand)
        MyBase.New(parent)
        Title = My.Resources.LoadLensesFile
        ' The filter holds description and pattern pairs separated by pipes, so the dialog offers
        ' XML lens files first and all files second.
        Filter = My.Resources.LensFiles + " (*.xml)|*.xml|" + My.Resources.AllFiles + " (*.*)|*.*"
        Extension = "xml"
        ' True makes the base command treat this as a load dialog rather than a save dialog.
        LoadElseSave = True
    End Sub
End Class
Public Class OpenLib
    Inherits Open
    Public Overrides ReadOnly Property ConfigFiles As String()
        Get
            Return {Me.FileName}
        End Get
    End Property

    ''' <summary>
    ''' This replaces Open's handler entirely, so the lens list is left alone and MyBase.OnExecuted
    ''' is not reached, while the title and filter come from Open's constructor.
    ''' </summary>
    Protected Overrides Sub OnExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            LensLibrary.RemoveAll()
            LensLibrary.Open(FileName)
            ' No lens is active after the library reload.
            McSystemSettings.ThisAddin.OnActivateLens(Nothing)
        End If
    End Sub

    Sub New()
        MyClass.New(Nothing)

    End Sub
    Sub New(parent As McCommand)
        MyBase.New(parent)
    End Sub
End Class

Public Class Save
    Inherits OpenSaveCalibrationsCommand
    Sub New()
        MyClass.New(Nothing)
    End Sub

    Sub New(parent As McCommand)
        MyBase.New(parent)
        Title = My.Resources.SaveLensesFile
        Filter = My.Resources.LensFiles + " (*.xml)|*.xml|" + My.Resources.AllFiles + " (*.*)|*.*"
        Extension = "xml"
        ' False selects the save dialog, so the same filter serves for writing.
        LoadElseSave = False
    End Sub


    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            Lenses.Save(FileName)
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub
End Class
Public Class SaveLib
    Inherits Save
    Sub New()
        MyBase.New()
    End Sub

    Sub New(parent As McCommand)
        MyBase.New(parent)
    End Sub

    ''' <summary>
    ''' Save's handler is not called, so only the library is written, not the lens list.
    ''' </summary>
    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            LensLibrary.Save(FileName)
        End If
    End Sub
End Class
Public Class ExportImport
    Inherits OpenSaveCalibrationsCommand
    ''' <summary>
    ''' These names serve both as the temp file names and as the entry names inside the archive.
    ''' </summary>
    Protected Const _lensName As String = "Lenses" + ".xml"
    Protected Const _calsName As String = "Calibrations" + ".iqc"
    Protected Const _lcalsName As String = "LensCalibrations" + ".txt"

    Sub New()
        MyClass.New(Nothing)

    End Sub
    Sub New(parent As McCommand)
        MyBase.New(parent)
        ' Only the archive filter is set here, and each subclass supplies its own title and load
        ' or save mode.
        Filter = My.Resources.LensCalibrations + " (*.lcf)|*.lcf|" + My.Resources.AllFiles + " (*.*)|*.*"
        Extension = "lcf"

    End Sub
End Class
Public Class [Export]
    Inherits ExportImport
    Sub New()
        MyClass.New(Nothing)

    End Sub

    Sub New(parent As McCommand)
        MyBase.New(parent)
        Title = My.Resources.ExportCalibrationsAndLenses
        LoadElseSave = False
    End Sub

    Protected Overrides Sub OnExecuted(ByVal commandSource As DevComponents.DotNetBar.ICommandSource, ByVal e As System.EventArgs)
        If Not String.IsNullOrEmpty(FileName) Then
            Dim resFolder As String = Path.GetTempPath()
            Dim lensFile As String = Path.Combine(resFolder, _lensName)
            Dim calsFile As String = Path.Combine(resFolder, _calsName)
            Dim lcalsFile As String = Path.Combine(resFolder, _lcalsName)
            ' Save command results to temp file
            Lenses.Save(lensFile)
            ' The calibrations are saved by running another command with its FileName preset to
            ' the temp path.
            Dim com1 As New SaveAll
            com1.FileName = calsFile
            com1.Execute()
            com1 = Nothing
            LensCals("").Save(lcalsFile, False)

            'Package results in new zip file 
            Try
                Using zip As New ZipFile()
                    ' An empty directory argument puts each file at the archive root, so entries
                    ' carry exactly the constant names.
                    zip.AddFile(lensFile, "")
                    zip.AddFile(calsFile, "")
                    zip.AddFile(lcalsFile, "")
                    zip.Save(FileName)
                End Using
            Finally
                ' Remove temp files
                File.Delete(lensFile)
                ' The Finally block removes all three temp files whether or not building the
                ' archive succeeds.
                File.Delete(calsFile)
                File.Delete(lcalsFile)
            End Try
            '  End of command execution code
        End If
    End Sub
End Class

End Namespace
