' Runs a count on the active image's measurement data by one of three routes. A learning
' segmentation setting hands the work to the registered "Measure.SmartSegmentation.Count" command.
' A multiple-thresholds phase with threshold-tool data counts once per segmentation class and
' restores the Accumulate flag, active class and outline settings afterwards. Otherwise a single
' count uses the threshold tool's current interpretation and thresholds. Afterwards, for a visible
' image only, it refreshes the data table and collector, checks calibration, may save a backup and
' may hide the threshold tool; the undo handler also acts only for a visible image.
Imports DevComponents.DotNetBar
Imports QuavoFen.Addins.ThresholdTool
Imports QuavoFen.Commands
Imports QuavoFen.IQL.Application
Imports QuavoFen.IQL.Engine
Imports QuavoFen.IQL.Features
Imports QuavoFen.IQL.IO
Imports QuavoFen.IQL.ObjectManager
Imports QuavoFen.IQL.Operations

Public Class CountCommand
    Inherits MeasurementsCommand


    ' Create a Button for Count measurements
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(parent As McCommand)
        MyBase.New(parent, "")
    End Sub


    ''' <summary>
    ''' Returns at once without measurement data. Otherwise it clears the last count results first,
    ''' so the results reflect only this execution, and calls the base handler at the end on every
    ''' route.
    ''' </summary>
    Protected Overrides Sub OnExecuted(commandSource As ICommandSource, e As EventArgs)
        If m_md Is Nothing Then
            Return
        End If

        m_md.ResetLastCountResults()

        If m_md.Options.Segmentation.SegmentationType = McMMOptions.mcmmSegmentationType.mcmmstLearningSegmentation Then

            Dim cmd = CType(g_pApp.Commands("Measure.SmartSegmentation.Count").Instantiate, McCommand)
            cmd.Execute()
        Else
            Dim regs As McRegions = Nothing
            Dim lines As McLines = Nothing
            Dim points As McPoints = Nothing
            ' The second argument asks the threshold tool for the image's segmentation data. A
            ' Nothing result always sends the count to the single-pass branch below.
            Dim segData = MyThresholdTool.GetSegmentationData(m_md.Image, True)
            If m_md.Options.Segmentation.AutoFindPhase = mcFindPhase.mcFindPhaseMultipleThresholds AndAlso segData IsNot Nothing Then
                Dim accumulate = m_md.Options.Segmentation.Accumulate
                ' With Boolean operands, And evaluates both sides but gives the same result as
                ' AndAlso. Outlines are only kept when accumulating.
                Dim keepUseObjectsAsOutlines = accumulate And m_md.Options.Segmentation.UseObjectsAsOutlines
                ' Existing measurements are cleared once, before the class loop. Accumulate is
                ' forced on below, so each class's count adds to the earlier ones instead of
                ' replacing them.
                If Not accumulate Then
                    m_md.Reset()
                End If

                Dim oldOutlines As McRegions = Nothing
                ' Existing objects are saved as ROIs, and object outlines are switched off so the
                ' per-class counts don't use them. The saved ROIs are copied back into the AOI
                ' after the loop.
                If keepUseObjectsAsOutlines Then
                    oldOutlines = m_md.ConvertObjectsToROIs(False, Nothing, 0, 0)
                    m_md.Options.Segmentation.UseObjectsAsOutlines = False
                End If
                Dim oldActiveClass = m_md.Options.ActiveClass
                m_md.Options.Segmentation.Accumulate = True
                Dim k As Integer = 1
                ' Region counts with more than one class and no overlap are merged into a single
                ' label image, so a pixel belongs to only one class.
                If Not segData.AllowOverlap AndAlso m_md.Options.Segmentation.CountFeatureType = McMMData.NewFeaturesType.nftRegion AndAlso segData.Classes.Count > 1 Then
                    k = 1

                    Dim allclassImage As McImage = Nothing
                    Dim pOper As McOperations = CType(g_pApp.Engine.CreateOperator("McOperations", Nothing, ""), McOperations)

                    ' Each class's thresholds produce a mask. Min with k caps the mask's pixels at
                    ' k, and Max merges it into allclassImage, so where masks meet the larger
                    ' value stays. The first mask becomes the accumulator itself.
                    For Each c In segData.Classes
                        Dim classMaskRegion = m_md.Image.RegionFeatures.Duplicate
                        classMaskRegion.Threshold.Interpretation = segData.Interpretation
                        classMaskRegion.Threshold.IntensityRange = c.Thresholds
                        classMaskRegion.Threshold.Execute()
                        Dim classImage = CType(CType(classMaskRegion, IMcRegions2).CreateFeatureMask(), McImage)
                        pOper.Min(k, classImage)
                        If allclassImage Is Nothing Then
                            allclassImage = classImage
                        Else
                            pOper.Max(classImage, allclassImage)
                        End If
                        k += 1
                    Next

                    Dim classRegions As McRegions = Nothing
                    k = 1
                    ' The second loop counts each class from the label image, in the same order as
                    ' the first loop, so that k matches.
                    For Each c In segData.Classes
                        If accumulate Then
                            ' create a new class name to accumulate the manual features
                            Dim mcl = New MMClassDescr
                            mcl.DisplayName = m_md.Options.Classes.GetUniqueClassName(Nothing, c.DisplayName)
                            mcl.LineColor = c.OvrColor
                            m_md.Options.Classes.Add(mcl)
                            m_md.Options.ActiveClass = CInt(m_md.Options.Classes.GetLastClassValue)
                        Else
                            ' modify the current class
                            m_md.Options.ActiveClass = oldActiveClass + k - 1
                            With m_md.Options.Classes.Item(m_md.Options.ActiveClass)
                                .DisplayName = m_md.Options.Classes.GetUniqueClassName(m_md.Options.Classes.Item(m_md.Options.ActiveClass), c.DisplayName)
                                .LineColor = c.OvrColor
                            End With
                        End If

                        ' The range k..k selects only pixels whose label equals k. For example, k
                        ' = 2 picks the second class's pixels out of the merged image.
                        Dim mmvals As DOUBLERANGE
                        mmvals.start = k
                        mmvals.end = k
                        classRegions = allclassImage.RegionFeatures.Duplicate
                        Dim features = m_md.GetSegmentedFeatures(classRegions, Nothing, Nothing, McMMData.NewFeaturesShape.nfsDefault, mcFindPhase.mcFindPhaseMultipleThresholds, mcInterpretation.mcInterpretationMono, mmvals)

                        ' re-measure the features
                        Dim new_features As McFeatures = Nothing
                        ' The copy is taken from the source image's region features rather than
                        ' allclassImage. The segmented features are then copied into it before
                        ' they are added as manual measurements.
                        new_features = m_md.Image.RegionFeatures.Duplicate

                        CType(new_features, IMcFeatures).CopyFrom(features)

                        ' Update data table using manual measurement mechanism
                        m_md.AddFeaturesAsManualMeasurements(new_features, False)
                        k += 1
                    Next

                Else
                    k = 1
                    ' Used when overlap is allowed, when the feature type is not regions, or when
                    ' there is one class. Each class runs its own count with its own thresholds.
                    For Each c In segData.Classes
                        If accumulate Then
                            ' create a new class name to accumulate the manual features
                            Dim mcl = New MMClassDescr
                            mcl.DisplayName = m_md.Options.Classes.GetUniqueClassName(Nothing, c.DisplayName)
                            mcl.LineColor = c.OvrColor
                            m_md.Options.Classes.Add(mcl)
                            m_md.Options.ActiveClass = CInt(m_md.Options.Classes.GetLastClassValue)
                        Else
                            ' modify the current class
                            m_md.Options.ActiveClass = oldActiveClass + k - 1
                            m_md.Options.Classes.Item(m_md.Options.ActiveClass).DisplayName = m_md.Options.Classes.GetUniqueClassName(m_md.Options.Classes.Item(m_md.Options.ActiveClass), c.DisplayName)
                            m_md.Options.Classes.Item(m_md.Options.ActiveClass).LineColor = c.OvrColor
                        End If

                        ' Only the collection matching CountFeatureType is refreshed. The other
                        ' two stay Nothing, since the type cannot change inside the loop.
                        Select Case m_md.Options.Segmentation.CountFeatureType
                            Case McMMData.NewFeaturesType.nftRegion
                                regs = m_md.Image.RegionFeatures.Duplicate
                            Case McMMData.NewFeaturesType.nftLine
                                lines = m_md.Image.LineFeatures.Duplicate
                            Case McMMData.NewFeaturesType.nftPoint
                                points = m_md.Image.PointFeatures.Duplicate
                        End Select

                        Const checkOverlap = True
                        Const measureFirst = False
                        ExecuteCount(m_md.Options, m_md,
                                                regs, lines, points,
                                                m_md.Options.Segmentation.CountFeatureShape,
                                                m_md.Options.Segmentation.AutoFindPhase,
                                                segData.Interpretation, c.Thresholds, checkOverlap, measureFirst, 0, 0)
                        k += 1
                    Next
                End If
                ' The saved Accumulate and active class are restored even when per-class classes
                ' were added, so the user's settings look unchanged.
                m_md.Options.Segmentation.Accumulate = accumulate
                m_md.Options.ActiveClass = oldActiveClass
                If keepUseObjectsAsOutlines Then
                    If oldOutlines IsNot Nothing Then
                        Dim aoiRegs As McRegions = m_md.Image.Aoi
                        CType(aoiRegs, IMcRegions2).CopyFrom(oldOutlines)
                    End If
                    m_md.Options.Segmentation.UseObjectsAsOutlines = keepUseObjectsAsOutlines
                End If

            Else
                ' The first segmentation class, if any, supplies the name and colour for the
                ' single-pass count.
                Dim first As SegmentationClass = Nothing
                If segData IsNot Nothing AndAlso segData.Classes.Count > 0 Then
                    first = segData.Classes(0)
                End If

                Dim newClass As MMClassDescr
                If m_md.Options.Segmentation.Accumulate Then
                    ' create a new class name to accumulate the manual features
                    newClass = New MMClassDescr

                    m_md.Options.Classes.Add(newClass)
                    m_md.Options.ActiveClass = CInt(m_md.Options.Classes.GetLastClassValue)

                    ' The class is read back from the collection after Add, so later edits go to
                    ' the stored item at the new active index.
                    newClass = m_md.Options.Classes.Item(m_md.Options.ActiveClass)

                    If first IsNot Nothing Then
                        Dim clx = first
                        If clx.DisplayName <> newClass.DisplayName OrElse clx.OvrColor <> newClass.LineColor Then
                            ' Only the accumulate branch makes the name unique. The replace branch
                            ' below copies the class name as it is.
                            newClass.DisplayName = m_md.Options.Classes.GetUniqueClassName(Nothing, clx.DisplayName)
                            newClass.LineColor = clx.OvrColor
                        End If
                    End If
                Else
                    ' modify the current class
                    newClass = m_md.Options.Classes.Item(m_md.Options.ActiveClass)

                    If first IsNot Nothing Then
                        Dim clx = first
                        If clx.DisplayName <> newClass.DisplayName OrElse clx.OvrColor <> newClass.LineColor Then
                            newClass.DisplayName = clx.DisplayName
                            newClass.LineColor = clx.OvrColor
                        End If
                    End If
                End If

                Select Case m_md.Options.Segmentation.CountFeatureType
                    Case McMMData.NewFeaturesType.nftRegion
                        regs = m_md.Image.RegionFeatures.Duplicate
                    Case McMMData.NewFeaturesType.nftLine
                        lines = m_md.Image.LineFeatures.Duplicate
                    Case McMMData.NewFeaturesType.nftPoint
                        points = m_md.Image.PointFeatures.Duplicate
                End Select

                Const checkOverlap = True
                Const measureFirst = False
                ExecuteCount(m_md.Options, m_md,
                                        regs, lines, points,
                                        m_md.Options.Segmentation.CountFeatureShape,
                                        m_md.Options.Segmentation.AutoFindPhase,
                                        MyThresholdTool.Interpretation(m_md.Image), MyThresholdTool.Thresholds(m_md.Image), checkOverlap, measureFirst, 0, 0)

            End If
        End If

        ' if the image is not visible there is no need to update the data table (also it may contain wrong information)s
        If m_md.Image.Visible Then
            ' All dirty flags are passed, so every part of the data table is refreshed after the
            ' count.
            m_md.UpdateDataTable(McMMData.enumSFDirtyFlags.sfdfAll)
            ' Call collect data instead of filter so that "Filter Features" 
            ' updates with new data. Do not check "with current settings" 

            gManualMeasurements.OnCollectData()
            ' The table is opened only when the option is on and it hasn't already been opened
            ' automatically.
            If m_md.Options.AutoShowDataTable And Not m_AutoShowDataTableExecuted Then
                OpenDataTable()
            End If

            m_md.CheckSpatialCalibration()
            If ShouldBackup Then
                ' Persist measurements
                m_md.SaveLastValidXML()
            End If
            ' The tool is hidden only when this command is registered, the option is set and the
            ' panel is shown. Any exception from Hide is ignored so it cannot stop the count from
            ' finishing.
            If Me.Application.Commands.Exists(Me) AndAlso m_md.Options.CloseThresholdToolAfterCount AndAlso IsPanelVisible("ThresholdTool") Then
                Try
                    MyThresholdTool.Hide()
                Catch ex As Exception
                End Try
            End If
        End If
        MyBase.OnExecuted(commandSource, e)
    End Sub

    ''' <summary>
    ''' An undo state is pushed only for a visible image, matching the data-table refresh above.
    ''' </summary>
    Private Sub CountCommand_SaveUndoState(sender As Object, e As EventArgs) Handles MyBase.SaveUndoState
        If m_md IsNot Nothing AndAlso m_md.Image.Visible Then
            m_md.PushBackupMeasurements(LocalString("Measurement created"), False)
        End If
    End Sub

End Class
