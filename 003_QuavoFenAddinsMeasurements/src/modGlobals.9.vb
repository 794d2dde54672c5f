' Support routines for the measurement options: they build an OptionsCommand so option changes can
' be recorded, show or hide the threshold panel and run auto-thresholding, run the filter-ranges
' dialog with rollback on cancel, and set label shadows. Callers change an option first and then
' record it through a disposable command from OptionsCommandFromObject. Auto-thresholding runs
' inside PauseRecording, so only the recorded option properties are captured. The routines share
' g_pApp, MyThresholdTool and g_ActiveImage.
Imports System.Drawing
Imports System.Windows.Forms
Imports QuavoFen.IQL.Display
Imports QuavoFen.IQL.Display.Overlays
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Application.Interop
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.Operations
Imports QuavoFen.Addins.ThresholdTool
Imports CommonUI = QuavoFen.Controls.Common.Cs
Imports QuavoFen.Controls.Common.Vb

Partial Module modGlobals
#Region "Types, constants and variables"
    ''' <summary>
    ''' Pairs a value with an integer index; CompareTo makes a sort put the largest d first.
    ''' </summary>
    Private Class DoubleInt
        Implements IComparable(Of DoubleInt)
        Public d As Double
        Public i As Integer
        Public Sub New(ByVal dd As Double, ByVal ii As Integer)
            d = dd
            i = ii
        End Sub
        Public Function CompareTo(ByVal other As DoubleInt) As Integer Implements IComparable(Of DoubleInt).CompareTo
            If d = other.d Then
                Return 0
            End If
            ' For d = 2 and other.d = 5 this returns 1, so 2 sorts after 5; equal values return 0.
            Return CInt(IIf(d < other.d, 1, -1))
        End Function
    End Class

    Public Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure
    Public Enum enumTableFormat
        tfTabDelimited
        tfCommaDelimited
        tfHTML
    End Enum

    Public Enum enumDataIndexPPTool
        mmdtindAnAngle
        mmdtindBfMin
        mmdtindBfMax
        mmdtindBfMean
        mmdtindBfRMSE
        mmdtindAnCenterX
        mmdtindAnCenterY
        mmdtindAnRadius
    End Enum
#End Region

#Region "Convenience functions"
    ''' <summary>
    ''' Options owned by McMMData are wrapped and bound to the active document; otherwise opt is not
    ''' used, and the command comes from the tracking add-in when a tracking document is active, or
    ''' is a blank non-recordable command.
    ''' </summary>
    Public Function OptionsCommandFromObject(ByVal obj As IMcMOptions) As OptionsCommand
        Dim oc As OptionsCommand
        If obj IsNot Nothing AndAlso obj.ParentClassName = GetType(McMMData).ToString() Then
            oc = New OptionsCommand(Nothing, obj)
            oc.Input.Value = oc.Application.ActiveDocument
            Return oc
        Else
            Dim originTracking As System.Reflection.Assembly
            ' The tracking assembly is loaded before any document check, so LoadFrom throws when
            ' the file is absent even if the last branch would be taken.
            originTracking = System.Reflection.Assembly.LoadFrom(My.Application.Info.DirectoryPath & "\" & "QuavoFen.Addins.Tracking.dll")

            Dim opt As Object = Nothing
            Dim doc As Object = g_pApp.ActiveDocument
            Dim instance As Object
            If doc IsNot Nothing AndAlso doc.GetType().Name = "McTrackingDocument" Then
                opt = doc.Options
                ' Document and command are typed as Object, so Input and MeasOptions are resolved
                ' at run time; the constructor receives Nothing and the document's own options.
                instance = originTracking.CreateInstance("QuavoFen.Addins.Tracking.McTrackingCombinedOptionsCommand", True, _
                            System.Reflection.BindingFlags.CreateInstance, Nothing, New Object() {Nothing, opt}, Nothing, New Object() {})
                instance.Input.Value = doc
                Return CType(instance.MeasOptions, OptionsCommand)
            Else
                oc = New OptionsCommand(Nothing)
                oc.IsRecordable = False
                Return oc
            End If

        End If
    End Function


    Public Sub OpenThresholdDialog()

        Try
            MyThresholdTool.Show(CType(0, mcCommandDialogStyle))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switches segmentation to thresholding, toggles the panel when the requested phase is already
    ''' active, and otherwise opens it and adopts the phase. With thresholding and DarkPhase already
    ''' set and the panel visible, a DarkPhase call hides the panel and skips auto-thresholding.
    ''' Both properties are recorded in every case.
    ''' </summary>
    Public Sub ToggleThresholdDialog(ByVal FindPhase As mcFindPhase, ByVal opt As McMMOptions)

        ' hide or show the threshold dialog
        Dim justOpened As Boolean = Not (opt.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation)
        ' justOpened is read before this assignment, so a first switch to thresholding opens the
        ' panel rather than toggling it.
        opt.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation
        Dim callAuto As Boolean = False
        If opt.Segmentation.AutoFindPhase = FindPhase AndAlso Not justOpened Then
            ' Hide
            If IsPanelVisible("ThresholdTool") Then
                Try
                    QuavoFen.Addins.Measurements.modGlobals.MyThresholdTool.Hide()
                Catch ex As Exception
                    ' Do nothing.
                End Try
            Else
                OpenThresholdDialog()
                callAuto = True
            End If

        Else
            OpenThresholdDialog()
            callAuto = True
            opt.Segmentation.AutoFindPhase = FindPhase
        End If
        Using oc As OptionsCommand = OptionsCommandFromObject(opt)
            oc.Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.AutoFindPhase)
            oc.Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.SegmentationType)
        End Using
        ' Phase None opens the panel without computing a threshold; the Boolean tells
        ' AutoThreshold whether the dark phase was requested.
        If callAuto AndAlso FindPhase <> mcFindPhase.None Then
            Using pr As New PauseRecording(Nothing)

                MyThresholdTool.AutoThreshold(g_ActiveImage(), FindPhase = mcFindPhase.DarkPhase)
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Recomputes the automatic threshold only when threshold segmentation with an automatic phase
    ''' is set; panel visibility is untouched.
    ''' </summary>
    Public Sub UpdateBiasOnThresholdDialog(opt As McMMOptions)
        If opt.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstThresholdSegmentation AndAlso
            opt.Segmentation.AutoFindPhase <> mcFindPhase.None Then
            Using pr As New PauseRecording(Nothing)

                MyThresholdTool.AutoThreshold(g_ActiveImage(), opt.Segmentation.AutoFindPhase = mcFindPhase.DarkPhase)
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the dialog ends with OK or Yes; a Nothing image returns False before
    ''' anything changes.
    ''' </summary>
    Public Function ShowFilterRangesDialog(ByVal im As McImage, ByVal opt As McMMOptions) As Boolean
        If im Is Nothing Then
            Return False
        End If
        ' filtered keeps the caller's image while im may be replaced below by the
        ' learning-segmentation mask.
        Dim filtered As McImage = im
        Dim filterParams As New System.Collections.Stack()
        Dim numFiltered As Integer = 0
        Dim numLabeled As Integer = 0
        If opt.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation Then
            ' Generate the mask just for display
            im = Globals.GetSmartSegmentationMask(im, numFiltered, numLabeled)
            ' The phase is saved on the stack and popped back at the end under the same
            ' segmentation-type test.
            filterParams.Push(opt.Segmentation.AutoFindPhase)
            ' BlobData uses FindPhase as main selector between thresholding or smart segmentation
            opt.Segmentation.AutoFindPhase = mcFindPhase.UserSelected

            Dim preview As New ThresholdsCommand()
            preview.IsRecordable = False
            preview.Input.Value = im
            preview.Interpretation = eInterpretation.LearningSegmentation
            preview.Classes = New List(Of SegmentationClass)
            preview.Classes.Add(New SegmentationClass("Preview", Color.Red, {1, 255}))
            preview.Execute()

        Else
            ' Hide
            If IsPanelVisible("ThresholdTool") Then
                Try
                    MyThresholdTool.Hide()
                Catch ex As Exception
                    ' Do nothing.
                End Try
            End If

        End If
        ' The overlay of the selected image's data is hidden while the dialog is open and shown
        ' again afterwards.
        Dim md As McMMData = GetMD(g_pApp.SelectedData.Image, False)
        If md IsNot Nothing Then
            md.ShowOverlay(False)
        End If
        Dim finalResult As Boolean
        Dim editDlg As New EditFilterRangesDlg()
        ' Snapshot taken before the dialog edits opt, used to roll back on any result other than
        ' OK or Yes.
        Dim filtersString = opt.Segmentation.ConvertFiltersToString()
        editDlg.SetParent(g_pApp, g_pApp.ActiveWindowEx(), im, filtered, opt, opt.ParentClassName.CompareTo(GetType(McMMData).ToString()) = 0, numFiltered, numLabeled)
        finalResult = False

        Dim result As DialogResult = editDlg.ShowDialog()
        Select Case result
            Case System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Yes

                ' ApplyFilters is switched on and recorded only when it was off, while
                ' FilterRanges is recorded on every accept.
                If Not opt.Segmentation.ApplyFilters Then

                    opt.Segmentation.ApplyFilters = True
                    Using oc As OptionsCommand = OptionsCommandFromObject(opt)
                        oc.Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.ApplyFilters)
                    End Using
                End If
                finalResult = True
                Using oc As OptionsCommand = OptionsCommandFromObject(opt)
                    oc.Segmentation.RecordProperty(SegmentationOptionsCommand.Properties.FilterRanges)
                End Using

            Case Else
                opt.Segmentation.SetFiltersFromString(filtersString)
        End Select
        editDlg.SetParent(Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0)
        editDlg.Dispose()
        ' Yes also runs ApplyFilterRangesCommand, after the dialog is disposed and before the
        ' overlay returns.
        If result = DialogResult.Yes Then
            With New ApplyFilterRangesCommand()
                .Execute()
            End With
        End If

        If md IsNot Nothing Then
            md.ShowOverlay(True)
        End If
        If opt.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation Then
            opt.Segmentation.AutoFindPhase = filterParams.Pop()
        End If
        Return finalResult
    End Function
    Public Sub SetLabelShadow(label As McGraphObjText, opt As McMMOptions)
        ' DirectCast throws InvalidCastException if the label does not implement
        ' IMcGraphObjTextEx.
        Dim txt = DirectCast(label, IMcGraphObjTextEx)
        If opt.LabelShadow Then
            With txt
                ' A white shadow offset by 20 and 15, drawn without reserved space and with a
                ' transparent background.
                .ShadowOffsetXY = New Integer() {20, 15}
                .ShadowColor = McColor.White
                .TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadowReserveSpace) = False
                .TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlOpaque) = False
                .TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow) = True
            End With
        Else
            ' Only the shadow and opaque flags change here. Other shadow settings on the label are
            ' left as they are.
            txt.TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlOpaque) = False
            txt.TextControlFlags(mcGraphObjTextControlFlags.mcGraphObjTextCtrlShadow) = False
        End If
    End Sub
#End Region
End Module
