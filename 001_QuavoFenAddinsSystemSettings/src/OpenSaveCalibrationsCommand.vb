' Base for commands that read or write a settings file. It stores the file name and the file
' dialog settings, starts the dialog in the user configuration folder, and before execution makes
' sure a file name exists, asking the user when needed. Derived commands set Title, Filter,
' Extension and LoadElseSave in their constructors and act on FileName in OnExecuted.
Imports QuavoFen.IQL.Application

<ThreadingBehavior(Behavior:=CType(1, ThreadAffinity))> Public Class OpenSaveCalibrationsCommand
    Inherits McCommandExtended
    Public Sub New()
        MyClass.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
        InitialDirectory = Me.Application.Path(mcPathType.mcUserConfigPath)
    End Sub

    <CommandParameter(), System.ComponentModel.Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property FileName As String = ""

    Public Property Filter As String = ""

    <CommandParameter()> _
    Public Property FilterIndex As Integer = 1

    Public Property InitialDirectory() As String = ""

    Public Property Extension() As String = ""

    Public Property LoadElseSave() As Boolean = True

    Public Property Title() As String = ""

    ''' <summary>
    ''' Returns the helper's result; a False makes OnPreviewExecuted cancel the command.
    ''' </summary>
    Public Function GetFileName() As Boolean
        Return QuavoFen.Controls.Common.Vb.Common.GetFileName(FileName,
                                                          Extension,
                                                          Filter,
                                                          FilterIndex,
                                                          InitialDirectory,
                                                          LoadElseSave,
                                                          Me.Application,
                                                          Title,
                                                          "")
    End Function

    Protected Overrides Sub OnPreviewExecuted(commandSource As DevComponents.DotNetBar.ICommandSource, e As System.ComponentModel.CancelEventArgs)
        MyBase.OnPreviewExecuted(commandSource, e)
        ' When Application.Commands.Exists(Me) is true, any stored name is cleared so the dialog
        ' always appears; otherwise a preset FileName, for example from a script, skips the
        ' prompt.
        If Me.Application.Commands.Exists(Me) Then FileName = ""
        If String.IsNullOrEmpty(FileName) Then
            If GetFileName() = False Then e.Cancel = True : Exit Sub
        End If
    End Sub
End Class
