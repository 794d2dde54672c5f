' Sets up a save-file dialog for an McImage, with extra controls for the chosen format. The
' constructor asks the application's controllers which formats the image can be saved in, builds
' the filter string from them and preselects the entry that matches the stream's current format.
' Each filter change writes the new format to the stream, refills the compression combo box from
' the stream's list and the saved settings, and shows the controls for the stream's additional
' option, if it has one. Edits in those controls go through SetOptionValue into the stream's
' attributes and the settings store, so the image's stream is the shared state the dialog changes
' as the user picks.
Imports System.Collections.Generic

Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.Controls.Common.Cs
Imports Win32Types

Public Class McSaveFileDialog
    Inherits FileDialogControlBase

    Private _image As McImage
    Private _stream As McStream
    ''' <summary>
    ''' Keys are filter patterns and values their descriptions, as the constructor uses them to
    ''' build each filter entry.
    ''' </summary>
    Private _formats As Dictionary(Of String, String)
    ''' <summary>
    ''' Holds the format keys in the same order as the filter entries, so the 1-based filter index N
    ''' maps to _extensions(N - 1).
    ''' </summary>
    Private _extensions() As String
    ''' <summary>
    ''' Maps a combo box position to a compression value, because skipped names make combo positions
    ''' differ from positions in the stream's arrays.
    ''' </summary>
    Private _compressions As New Dictionary(Of Integer, Integer)
    Private _optionNumber As Integer = 0
    Private _description As String = ""
    Private _valueType As mcsovtValueType
    Private _gui As mcsguiGuiRepresentation
    Private _valueMin As Object = Nothing
    Private _valueMax As Object = Nothing
    Private _valueDefault As Object = Nothing
    Private _valueCurrent As Object = _valueDefault
    Private _propertyID As Integer

#Region "Windows Form Designer generated code"

    Public Sub New(ByVal image As McImage)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _image = image
        _stream = image.File
        _formats = New Dictionary(Of String, String)

        McApplication.ThisApplication.Controllers.GetDocumentFormats(image, _
          IMcDocumentController.mcDocumentControllerMode.dcmFileSource, _
          _formats, Nothing)

        ReDim _extensions(_formats.Count - 1)
        _formats.Keys.CopyTo(_extensions, 0)

        Dim filter As String = ""
        Dim formatIndex As Integer = 0
        Dim i As Integer = 0
        For Each pair As KeyValuePair(Of String, String) In _formats
            ' A nonzero length counts as True, so the separator goes only between entries.
            If filter.Length Then
                filter &= "|"
            End If
            ' Each entry adds "description (pattern)|pattern", the display text and file pattern
            ' pair the filter expects.
            filter &= pair.Value & " (" & pair.Key & ")|" & pair.Key
            Try
                ' The format name is the first pattern with its first two characters removed, so
                ' "*.tif;*.tiff" gives "*.tif" and then "tif".
                If pair.Key.Split(";")(0).Substring(2) = _stream.Format Then
                    formatIndex = i
                End If
            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try

            i += 1
        Next
        FileDlgFilter = filter
        ' Filter indexes are 1-based, hence the +1.
        FileDlgFilterIndex = formatIndex + 1
        ' Called directly so the compression list and option controls match the preselected format
        ' before the user changes anything.
        McSaveFileDialog_EventFilterChanged(Nothing, formatIndex + 1)
    End Sub

#End Region

    Protected Overrides Sub OnPrepareMSDialog()
        Try
            MSDialog.AutoUpgradeEnabled = McApplication.ThisApplication.Engines.HighDemandProcessingIsRunning
            Visible = Not McApplication.ThisApplication.Engines.HighDemandProcessingIsRunning

            ' Failures here are ignored so that RestoreDirectory and the base preparation still
            ' run.
            MSDialog.CustomPlaces.Add(McApplication.ThisApplication.ExePath & "Images")
        Catch ex As Exception
        End Try
        MSDialog.RestoreDirectory = True
        MyBase.OnPrepareMSDialog()
    End Sub

    ''' <summary>
    ''' The index is 1-based and selects the format from _extensions.
    ''' </summary>
    Private Sub McSaveFileDialog_EventFilterChanged(ByVal sender As System.Windows.Forms.IWin32Window, ByVal index As Int32) Handles Me.EventFilterChanged
        Try

            Try
                _stream.Format = _extensions(index - 1).Split(";")(0).Substring(2)
            Catch ex As Exception
                My.Application.Log.WriteException(ex)
            End Try

            Dim compressionNames As String() = Nothing
            Dim compressionValues As Int32() = Nothing
            _stream.GetCompressionTypes(_stream.Format, mcfmFileMode.fmSave, _image, compressionNames, compressionValues)
            cbCompressions.Items.Clear()
            _compressions.Clear()
            ' The saved combo position for this format; a compression that matches the stream's
            ' current one replaces it below.
            Dim selectedIndex As Integer = CInt(McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Get(_stream.Format & "Compression", 0))

            For i As Int32 = 0 To compressionNames.Length - 1
                ' A name is skipped if the settings flag "Ignore" plus format plus name is set, or
                ' if its localized text is already listed, so the combo entries stay unique and
                ' the _compressions key equals the combo position.
                If McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Get("Ignore" & _stream.Format & compressionNames(i), False) = False _
                   AndAlso cbCompressions.Items.Contains(McApplication.ThisApplication.Localized(compressionNames(i), "")) = False Then
                    cbCompressions.Items.Add(McApplication.ThisApplication.Localized(compressionNames(i), ""))
                    _compressions.Add(_compressions.Count, compressionValues(i))
                    ' Example: names A, B, C with values 1, 2, 3, B ignored and stream compression
                    ' 3 give the combo [A, C] with selectedIndex 1.
                    If compressionValues(i) = _stream.Compression Then
                        selectedIndex = _compressions.Count - 1
                    End If
                End If
            Next
            ' Falls back to the first entry when the saved position is outside the rebuilt list.
            If selectedIndex >= 0 AndAlso selectedIndex < cbCompressions.Items.Count Then
                cbCompressions.SelectedIndex = selectedIndex
            ElseIf cbCompressions.Items.Count > 0 Then
                cbCompressions.SelectedIndex = 0
            End If
            ' -1 goes in and stays -1 if the stream reports no additional option; all option
            ' controls are hidden first so that none from the previous format stays visible.
            _optionNumber = -1
            lblValue.Visible = False
            txtValue.Visible = False
            iiValue.Visible = False
            diValue.Visible = False
            sldValue.Visible = False
            btnSelectFile.Visible = False

            _stream.GetAdditionalOptions(_optionNumber, _stream.Format, mcfmFileMode.fmSave, _description, _valueType, _gui, _valueMin, _valueMax, _valueDefault, _propertyID)
            If _optionNumber <> -1 Then
                ' Load saved current value
                _valueCurrent = McApplication.ThisApplication.Settings("SaveFileDialog", _stream.Format).Get(CStr(_propertyID), _valueDefault)
                Try
                    Select Case _gui
                        Case mcsguiGuiRepresentation.guiEdit
                            lblValue.Visible = True
                            lblValue.Text = McApplication.ThisApplication.Localized(_description, "")

                            Select Case _valueType
                                Case mcsovtValueType.Integer
                                    iiValue.Visible = True
                                    ' Assigning Value can raise ValueChanged, which passes the
                                    ' value back through SetOptionValue to the stream.
                                    iiValue.Value = _valueCurrent
                                    iiValue.MinValue = _valueMin
                                    iiValue.MaxValue = _valueMax
                                Case mcsovtValueType.Double
                                    diValue.Visible = True
                                    diValue.Value = _valueCurrent
                                Case mcsovtValueType.String
                                    txtValue.Visible = True
                                    txtValue.Text = _valueCurrent
                            End Select
                        Case mcsguiGuiRepresentation.guiFileOpen
                            ' A file option shows only the button; its value is set after a file
                            ' is chosen.
                            btnSelectFile.Visible = True
                        Case mcsguiGuiRepresentation.guiTrackBar
                            lblValue.Visible = True
                            sldValue.Visible = True
                            lblValue.Text = McApplication.ThisApplication.Localized(_description, "")
                            sldValue.Minimum = _valueMin
                            sldValue.Maximum = _valueMax
                            ' The slider's Text shows the current number next to its position.
                            sldValue.Text = _valueCurrent
                            sldValue.Value = _valueCurrent
                    End Select
                Catch ex As Exception
                    My.Application.Log.WriteException(ex)
                End Try
            End If
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        If OpenFileDialog1.ShowDialog(McApplication.ThisApplication.MainForm) = System.Windows.Forms.DialogResult.OK Then
            SetOptionValue(OpenFileDialog1.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Stores the value in three places: the field, the stream attribute for the current property
    ''' ID, and the per-format setting that is read back when this format is selected again.
    ''' </summary>
    Private Sub SetOptionValue(ByVal value As Object)
        Try
            _valueCurrent = value
            _stream.Attributes.Item(_propertyID) = _valueCurrent
            McApplication.ThisApplication.Settings("SaveFileDialog", _stream.Format).Set(CStr(_propertyID), value)
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    Private Sub sldSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sldValue.ValueChanged
        SetOptionValue(sldValue.Value)
        Try
            ' Refreshes the displayed number after the value has been stored.
            sldValue.Text = _valueCurrent.ToString
            McApplication.ThisApplication.Settings("SaveFileDialog", _stream.Format).Set(CStr(_propertyID), sldValue.Value)
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles txtValue despite its name, so each text edit is stored at once.
    ''' </summary>
    Private Sub lblValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        SetOptionValue(txtValue.Text)
    End Sub

    Private Sub diValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles diValue.ValueChanged
        SetOptionValue(diValue.Value)
    End Sub

    Private Sub iiValue_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iiValue.ValueChanged
        SetOptionValue(iiValue.Value)
    End Sub

    Private Sub cbCompressions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompressions.SelectedIndexChanged
        Try
            ' Turns the combo position back into the stream's compression value, then saves the
            ' position (not the value) under the format's "Compression" setting that is read when
            ' the list is rebuilt.
            _stream.Compression = _compressions(cbCompressions.SelectedIndex)
            McApplication.ThisApplication.Settings("Application", "SaveFileDialog").Set(_stream.Format & "Compression", cbCompressions.SelectedIndex)
        Catch ex As Exception
            My.Application.Log.WriteException(ex)
        End Try
    End Sub
End Class
