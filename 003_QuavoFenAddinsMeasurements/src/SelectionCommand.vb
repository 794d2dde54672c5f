' Selects measurement sub-features and records the selection as a replayable command. Input holds
' the document, Input2 holds the selected object(s) and SelectionFlag holds the mode. FromArray
' applies a selection at once through SetSelection, then builds a command whose Input2 reflects
' the result. A non-interactive OnExecuted replays it through m_md.Selection. MergeProperties
' folds a newer reset-selection into an older one on the same input. SetSelection changes the
' Selected flags and md.m_SelectedSubFeatures while m_IgnoreSelectionChange is raised.
Imports QuavoFen.IQL.Application
Imports DevComponents.DotNetBar
<InteractionType(InteractionFlags.None)> _
Public Class SelectionCommand
    Inherits MeasurementsCommand
    Private Const sPrompt As String = "Select measurement objects on image. Use Ctrl-Click to select multiple objects."
    <System.ComponentModel.DefaultValue(sPrompt)> _
    <CommandParameter()> Public Overrides Property Prompt() As String = sPrompt
    Public Property Input2 As New McCommandInputArgument(Of Object)(Me, True)

    ''' <summary>
    ''' OnRunning is called before the inputs are assigned, so its tool switch does not depend on
    ''' them.
    ''' </summary>
    Public Sub Run(ByVal input As Object, ByVal inp2 As Object)
        OnRunning()
        Me.Input.Value = input
        Me.Input2.Value = inp2
        MyBase.Run()
    End Sub
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal parent As McCommand)
        MyBase.New(parent, "")
        CanMergeProperties = True
    End Sub
    <CommandParameter()> _
    Public Property SelectionFlag() As McMeasurements.enumMMSelTypes = McMeasurements.enumMMSelTypes.mcmmsfAddWithReset

    Public Overloads Overrides Sub OnRunning()
        ' The selection tool is activated only for interactive runs when McScript.DefaultPriority
        ' is nonzero.
        If McScript.DefaultPriority <> 0 AndAlso Me.Interactive Then
            Dim md As McMMData = GetInteractiveMD()
            If md IsNot Nothing Then
                md.ActiveTool = McMeasurements.enumMMTools.mmtSelectionTool
            End If
        End If
        MyBase.OnRunning()
    End Sub
    Protected Overrides Function MergeProperties(ByVal older As McCommandExtended) As Boolean
        If older IsNot Nothing Then
            If TypeOf (older) Is SelectionCommand Then
                Dim c As SelectionCommand = TryCast(older, SelectionCommand)
                If Not McCommandArgument.ReferencesAreEquivalent(Input.Value, c.Input.Value) Then Return False
                ' Merging is allowed only when both commands reset the selection. The older
                ' command's Input2 can then simply take the newer value, because the later reset
                ' discards whatever the older one selected.
                If (SelectionFlag <> McMeasurements.enumMMSelTypes.mcmmsfAddWithReset) OrElse (c.SelectionFlag <> McMeasurements.enumMMSelTypes.mcmmsfAddWithReset) Then Return False

                ' The variable binding is cleared before the literal value is copied into the
                ' older command, and the script's variables are then reassigned if a script
                ' exists.
                c.Input2.Variable = Nothing
                c.Input2.Value = Me.Input2.Value
                If c.Script IsNot Nothing Then
                    c.AssignVariables(c.Script, McCommand.AssignVariablesAction.SelectMethods)
                End If
                c = Nothing
                Return True
            End If
        End If
        Return False
    End Function
    Protected Overrides Sub OnExecuted(ByVal commandSource As ICommandSource, ByVal e As System.EventArgs)
        ' Interactive runs return here without applying the selection and without calling the base
        ' OnExecuted.
        If m_md Is Nothing OrElse Me.Interactive Then Exit Sub
        m_md.Selection(SelectionFlag, Input2.Value)
        MyBase.OnExecuted(commandSource, e)
    End Sub

    Public Shared Function SetSelection(ByVal md As McMMData, ByVal iAdd As McMeasurements.enumMMSelTypes, ByVal SelRows As McMMData.CollectionSf, ByVal DataFrom As Globals.eSource, ByVal bRecord As Boolean) As McMMData.CollectionSf
        Dim bOld As Boolean = m_IgnoreSelectionChange
        Try
            Dim CSF As McMMData.CollectionSf = New McMMData.CollectionSf
            ' The returned collection is filled only when recording and with fewer than 50 rows.
            ' For example, 60 rows are still selected, but CSF comes back empty.
            Dim bNoLimit As Boolean = bRecord AndAlso (SelRows.Count < 50)
            Dim bScroll As Boolean
            Dim sf As McMMSubFeature
            ' When the source is the image, the selection is left unchanged and only the copy is
            ' returned.
            If DataFrom = Globals.eSource.Image Then
                If bNoLimit Then
                    For Each sf In SelRows
                        CSF.Add(sf)
                    Next sf
                End If
                Return CSF
            End If
            ' This is restored to its previous value on both the normal and the error paths.
            m_IgnoreSelectionChange = True
            bScroll = m_Options.ScrollToObject
            If iAdd = McMeasurements.enumMMSelTypes.mcmmsfAddWithReset Then
                For Each sf In md.m_SelectedSubFeatures
                    sf.Selected = False
                Next sf
                md.m_SelectedSubFeatures.Clear()
                For Each sf In SelRows
                    sf.Selected = True
                    ' Only the first object is scrolled to, because bScroll is cleared after one
                    ' use.
                    If bScroll Then
                        sf.ScrollToObject()
                        bScroll = False
                    End If
                    md.m_SelectedSubFeatures.Add(sf)
                    If bNoLimit Then CSF.Add(sf)
                Next sf
            Else
                For Each sf In SelRows
                    ' Null entries are skipped here, though not in the reset branch above.
                    If sf IsNot Nothing Then
                        ' Subtract removes only objects that are already selected. Any other
                        ' non-reset flag adds the object if it is not already present.
                        If iAdd = McMeasurements.enumMMSelTypes.mcmmsfSubtract Then
                            If sf.Selected Then
                                sf.Selected = False
                                md.m_SelectedSubFeatures.Remove(sf)

                            End If
                        ElseIf Not md.m_SelectedSubFeatures.Contains(sf) Then
                            sf.Selected = True
                            md.m_SelectedSubFeatures.Add(sf)
                        End If
                        If bNoLimit Then CSF.Add(sf)
                    End If
                Next sf
            End If
            If DataFrom = Globals.eSource.AnyWindow Then
                gManualMeasurements.UpdateToolBarButtons(md)
            End If

            md.ResetDirtySf(McMMData.enumSFDirtyFlags.sfdfSelectedSubFeatures)

            m_IgnoreSelectionChange = bOld
            Return CSF
        Catch exc As System.Exception
            m_IgnoreSelectionChange = bOld
            Call g_pApp.ShowError("Error in procedure SetSelection of Class Module McMMData", exc, "", 0, 0)
        End Try
        ' Reached only after an error, and FromArray then returns Nothing.
        Return Nothing
    End Function

    Public Shared Function FromArray(ByVal md As McMMData, ByVal iAdd As McMeasurements.enumMMSelTypes, ByVal SelRows As McMMData.CollectionSf, ByVal DataFrom As Globals.eSource) As SelectionCommand
        Dim CSF As McMMData.CollectionSf = SetSelection(md, iAdd, SelRows, DataFrom, True)
        If CSF Is Nothing Then Return Nothing
        Dim c As New SelectionCommand
        c.Input.Value = c.Application.ActiveDocument
        ' Input2 takes its shape from the count. One object is stored alone, zero gives Nothing,
        ' and more gives the collection. With 50 or more rows CSF is empty, so Input2 becomes
        ' Nothing.
        If CSF.Count = 1 Then
            c.Input2.Value = CSF(0)
        ElseIf CSF.Count = 0 Then
            c.Input2.Value = Nothing
        Else
            c.Input2.Value = CSF
        End If
        c.SelectionFlag = iAdd
        Return c
    End Function
End Class
