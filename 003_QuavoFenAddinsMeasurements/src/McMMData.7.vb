' Builds measurement features from caller-supplied coordinates and saves and restores measurement
' state for undo. AddFeatureFromPoints sends the coordinates into the shared point, line or region
' collection that matches the measurement type. It records where they start on a new McMMFeature
' and creates that feature. Polygons are added as sub-features of a blob feature instead. Backup
' captures the last valid XML and the active tool, and Restore replays them through
' SetMeasurementsFromXMLString with the recorder paused.
#Region " Imports "

Imports QuavoFen.Addins.Measurements.McMeasurements

#End Region

Partial Public Class McMMData
   Inherits QuavoFen.IQL.Framework.McOperator
   Implements System.Collections.IEnumerable, System.Data.IDataAdapter, QuavoFen.IQL.Engine.IMcUndoable


#Region " Members variables "

#End Region

#Region " Scripted        Methods "

   ''' <summary>
   ''' Adds a feature to the collection explicitly
   ''' </summary>
   Friend Function AddFeatureFromPoints(ByVal emmtMeasType As enumMMSTypes, ByVal Coords As Object, Optional ByRef sfIndex As Integer = -1) As McMMFeature
      Dim NewFeature As New McMMFeature(Me)
      Dim FeatureCount As Integer
      Dim Feature As McMMFeature = Nothing
      Dim X As Integer
      Dim X2 As Integer
      Dim X3 As Integer
      Dim X4 As Integer
      Dim X5 As Integer
      Dim X6 As Integer
      Dim sError As String

      sError = ""
      Try

         Dim ptsEllipse_Center As Object = Nothing
         Dim eRegions As QuavoFen.IQL.Features.McRegions
         Dim uBox As QuavoFen.IQL.ObjectManager.SINGLERECT
         Dim Image As QuavoFen.IQL.Engine.McImage
         ' The type decides which shared collection gets the coordinates and which slot of
         ' SetStartIndex holds its index: the first slot for points, the second for lines and the
         ' third for regions.
         Select Case emmtMeasType
            Case McMeasurements.enumMMSTypes.mmtsPointToPoint, McMeasurements.enumMMSTypes.mmtsLine, McMeasurements.enumMMSTypes.mmtsPolygonalLine
               ' New coordinates go at the index equal to the current count, so with three lines
               ' stored the new one is written at index 3.
               FeatureCount = m_mcLines.Count
               m_mcLines.SetFeaturePoints(FeatureCount, Coords)
               NewFeature.SetStartIndex(0, FeatureCount, 0, 0, 0, 0)
               sError = NewFeature.Create(CType(emmtMeasType, McMeasurements.enumMMTypes), Nothing, m_mcLines, Nothing, 0, Me, False)

            Case McMeasurements.enumMMSTypes.mmtsRectangle, McMeasurements.enumMMSTypes.mmtsEllipse, McMeasurements.enumMMSTypes.mmtsCircle, McMeasurements.enumMMSTypes.mmtsPolygon
               eRegions = m_mcRegions
               If emmtMeasType = McMeasurements.enumMMSTypes.mmtsPolygon Then
                  Feature = GetBlobFeature(emmtMeasType)
                  ' Polygon coordinates go into the blob feature's region collection instead of
                  ' m_mcRegions.
                  eRegions = Feature.GetFeatures(2)
               End If
               FeatureCount = eRegions.Count
               eRegions.SetFeaturePoints(FeatureCount, Coords)

               If emmtMeasType = McMeasurements.enumMMSTypes.mmtsPolygon AndAlso (Feature IsNot Nothing) Then
                  Feature.AddBlobSubFeature(eRegions, FeatureCount)
                  ' Hands the caller, through the ByRef argument, the index of the sub-feature
                  ' just appended.
                  sfIndex = Feature.AllSubFeatures.Count - 1
               Else
                  If emmtMeasType = McMeasurements.enumMMSTypes.mmtsCircle Or emmtMeasType = McMeasurements.enumMMSTypes.mmtsEllipse Then
                     ' The points are read back after storing, so point 0 is the centre and point
                     ' 1 carries the two axis values.
                     eRegions.GetFeaturePoints(FeatureCount, ptsEllipse_Center)
                     If (emmtMeasType = McMeasurements.enumMMSTypes.mmtsCircle) Then
                        ' When a circle's two axis values differ, the option flag bit is set and
                        ' SetEllipse gets the X value for both axes with Y as the last argument.
                        ' When they are equal, the bit is cleared and 0.0 is passed instead.
                        If ptsEllipse_Center(1).X <> ptsEllipse_Center(1).Y Then
                           eRegions.OptionFlags(CType(&H10000, QuavoFen.IQL.Features.mcOptionFlags)) = CType(&H10000, QuavoFen.IQL.Features.mcOptionFlags)
                           eRegions.SetEllipse(FeatureCount, ptsEllipse_Center(0).X, ptsEllipse_Center(0).Y, ptsEllipse_Center(1).X, ptsEllipse_Center(1).X, ptsEllipse_Center(1).Y)
                        Else
                           eRegions.OptionFlags(CType(&H10000, QuavoFen.IQL.Features.mcOptionFlags)) = CType(0, QuavoFen.IQL.Features.mcOptionFlags)
                           eRegions.SetEllipse(FeatureCount, ptsEllipse_Center(0).X, ptsEllipse_Center(0).Y, ptsEllipse_Center(1).X, ptsEllipse_Center(1).Y, 0.0)
                        End If
                     Else
                        ' An ellipse takes its last SetEllipse argument from the X of a third
                        ' point.
                        eRegions.SetEllipse(FeatureCount, ptsEllipse_Center(0).X, ptsEllipse_Center(0).Y, ptsEllipse_Center(1).X, ptsEllipse_Center(1).Y, ptsEllipse_Center(2).X)
                     End If
                  ElseIf emmtMeasType = McMeasurements.enumMMSTypes.mmtsRectangle Then
                     ' The type is not polygon here, so eRegions is m_mcRegions. Points 0 and 1
                     ' give the box corners and point 2's X is the last argument to
                     ' SetRotatableBox.
                     m_mcRegions.GetFeaturePoints(FeatureCount, ptsEllipse_Center)
                     uBox.left = ptsEllipse_Center(0).X
                     uBox.top = ptsEllipse_Center(0).y
                     uBox.right = ptsEllipse_Center(1).X
                     uBox.bottom = ptsEllipse_Center(1).y
                     m_mcRegions.SetRotatableBox(FeatureCount, uBox, ptsEllipse_Center(2).X)
                  End If
                  NewFeature.SetStartIndex(0, 0, FeatureCount, 0, 0, 0)
                  sError = NewFeature.Create(CType(emmtMeasType, McMeasurements.enumMMTypes), Nothing, Nothing, m_mcRegions, 0, Me, False)
               End If

            Case McMeasurements.enumMMSTypes.mmtsManualTag
               FeatureCount = m_mcPoints.Count
               m_mcPoints.SetFeaturePoints(FeatureCount, Coords)
               NewFeature.SetStartIndex(FeatureCount, 0, 0, 0, 0, 0)
               sError = NewFeature.Create(CType(emmtMeasType, McMeasurements.enumMMTypes), m_mcPoints, Nothing, Nothing, 0, Me, False)

            ' For any other type, only the temporary points operator is filled from Coords. The
            ' temporary lines and regions operators stay empty and are still appended.
            Case Else
               Image = Me.Image
               Dim pts As QuavoFen.IQL.Features.McPoints = CType(g_pApp.CreateOperator("McPoints", Image, ""), QuavoFen.IQL.Features.McPoints)
               SetFeatureOverlays(pts)
               Dim lns As QuavoFen.IQL.Features.McLines = CType(g_pApp.CreateOperator("McLines", Image, ""), QuavoFen.IQL.Features.McLines)
               SetFeatureOverlays(lns)
               Dim Rgns As QuavoFen.IQL.Features.McRegions = CType(g_pApp.CreateOperator("McRegions", Image, ""), QuavoFen.IQL.Features.McRegions)
               SetFeatureOverlays(Rgns)
               ' Extract Points
               pts.SetFeaturePoints(-1, Coords)
               ' Each count taken before AppendFeatures is where that collection's new entries
               ' start. The append results (X4 to X6) fill the last three SetStartIndex slots.
               X3 = m_mcPoints.Count
               X4 = AppendFeatures(pts, m_mcPoints, 0, -1, -1, False)
               X = m_mcLines.Count
               X5 = AppendFeatures(lns, m_mcLines, 0, -1, -1, False)
               X2 = m_mcRegions.Count
               X6 = AppendFeatures(Rgns, m_mcRegions, 0, -1, -1, False)
               NewFeature.SetStartIndex(X3, X, X2, X4, X5, X6)
               sError = NewFeature.Create(CType(emmtMeasType, McMeasurements.enumMMTypes), m_mcPoints, m_mcLines, m_mcRegions, 0, Me, False)
               ' The temporaries are cleared once their contents have been appended to the shared
               ' collections.
               pts.Reset()
               lns.Reset()
               Rgns.Reset()
         End Select

         ' With no blob feature, the new feature is added and returned only when Create returned a
         ' non-empty string. An empty string returns Nothing and nothing is added.
         If Feature Is Nothing Then
            If Len(sError) > 0 Then
               Me.Add(NewFeature)
               Return NewFeature
            Else
               Return Nothing
            End If
         Else
            ' A polygon returns the blob feature it was added to, not NewFeature.
            Return Feature
         End If

      Catch ex As Exception
         ' A bare Throw rethrows the exception and keeps its original stack trace.
         Throw
      End Try
   End Function

#End Region

#Region " UndoState "

   Private Sub Backup(ByRef BackupTo As Object, ByRef Context As Object, ByVal StateID As Integer, ByRef Operation As Integer, ByVal IsUndoState As Integer) Implements QuavoFen.IQL.Engine.IMcUndoable.Backup
      ' BE CAREFUL SO THAT YOU DONT MESS UP WITH THE COUNT OF STATES STACK
      ' THIS FUNCTION CAN BE CALLED INSIDE AN ON-GOING PUSH/POP STATE DURING GUI UPDATE!!
      Dim state(2) As Object
      ' Slot 0 holds the XML and slot 1 the tool; Restore reads them back in the same order.
      state(0) = m_LastValidXML
      state(1) = Me.ActiveTool
      BackupTo = state.Clone()
   End Sub
   Private Sub Restore(ByVal RestoreFrom As Object, ByVal Context As Object, ByVal StateID As Integer, ByVal Operation As Integer, ByVal IsUndoState As Integer) Implements QuavoFen.IQL.Engine.IMcUndoable.Restore
      On Error GoTo PROC_ERR
      ' The replay runs between Pause and Resume. The error path also calls Resume, so the
      ' recorder is not left paused after a failure.
      MyRecorder.Pause()
      ' The XML is applied first and the tool set afterwards, so the saved tool replaces whatever
      ' tool is selected during the import.
      Me.SetMeasurementsFromXMLString(RestoreFrom(0))
      Me.ActiveTool = RestoreFrom(1)
      ' Reset the backuped state after this completes
      s_CapturedBackupState = RestoreFrom
      MyRecorder.Resume()
      On Error GoTo 0
      Exit Sub
PROC_ERR:
      ' Errors are reported through ShowError rather than passed to the caller.
      g_pApp.ShowError("Error in procedure IMcUndoable_Restore of Class Module McMeasurements", Err, "", 0, 0)
      MyRecorder.Resume()
   End Sub

#End Region

#Region " Miscelonious "

   Public Sub SetMeasurementsFromXMLString(ByVal strXML As String)
      Dim actTool As McMeasurements.enumMMTypes

      ' The string is stored before any checks, so an empty string or XML that fails to parse
      ' still becomes the last valid XML saved by Backup.
      m_LastValidXML = strXML
      ' Empty input clears everything and marks all data-table parts dirty without parsing, since
      ' LoadXml throws on an empty string.
      If Len(strXML) = 0 Then
         Reset()
         UpdateDataTable(McMMData.enumSFDirtyFlags.sfdfAll)
         Exit Sub
      End If
      Dim XDoc As New System.Xml.XmlDocument
      ' LoadXml throws XmlException on malformed text, and that exception reaches the caller.
      XDoc.LoadXml(strXML)
      ' The current tool is read before ImportMeas, and SelectCurrentTool runs afterwards only
      ' when that tool was nonzero.
      actTool = m_ActiveTool
      ImportMeas(XDoc)
      If actTool <> 0 Then SelectCurrentTool()
   End Sub

#End Region

End Class
