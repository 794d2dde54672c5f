' Stand-in for the host's QuavoFen.IQL.Application.Globals: the message box of the program (the
' one with buttons and title also keeps each message, so the program's tests can read them; a test's queued Answers stand in for the user).
Namespace QuavoFen.IQL.Application
    Public NotInheritable Class Globals
        Public Shared Function MsgBox(ByVal prompt As String) As System.Windows.Forms.DialogResult
            Return System.Windows.Forms.MessageBox.Show(prompt)
        End Function

        ''' <summary>The messages shown with buttons and title, in order.</summary>
        Public Shared ReadOnly Property Messages As New List(Of String)

        Public Shared Function MsgBox(ByVal prompt As Object, ByVal buttons As MsgBoxStyle, Optional ByVal title As Object = Nothing) As MsgBoxResult
            Messages.Add(CStr(prompt))
            If Answers.Count > 0 Then Return Answers.Dequeue()
            Return CType(System.Windows.Forms.MessageBox.Show(CStr(prompt), CStr(title), CType(buttons And 7, System.Windows.Forms.MessageBoxButtons), CType(buttons And &H70, System.Windows.Forms.MessageBoxIcon), CType(buttons And &H300, System.Windows.Forms.MessageBoxDefaultButton)), MsgBoxResult)
        End Function

        ''' <summary>Runs the method later, from the message loop of the main window (at once when there is none).</summary>
        Public Shared Sub InvokeInMessageLoop(ByVal method As [Delegate], ByVal args As Object())
            Dim form As System.Windows.Forms.Form = If(McApplication.ThisApplication Is Nothing, Nothing, McApplication.ThisApplication.MainForm)
            If form IsNot Nothing AndAlso form.IsHandleCreated Then
                form.BeginInvoke(method, args)
            Else
                method.DynamicInvoke(args)
            End If
        End Sub

        ''' <summary>A test's answers to the next messages with buttons, in order (the user is asked when there is none).</summary>
        Public Shared ReadOnly Property Answers As New Queue(Of MsgBoxResult)
    End Class
End Namespace
