' Builds and applies a nearest-reference classifier for the measured objects of a parent McMMData.
' The recipe owns a list of reference classes and a list of measures. GenerateRecipe copies each
' chosen object's value for every measure into per-measure reference lists.
' MeasureClassificationWeight turns the spread between class means into a weight for each measure.
' Classify then gives every object the class of the reference entry with the smallest weighted,
' range-normalised squared distance. Reference entries store a class position rather than a class
' object, so the order of Classes matters throughout, and settings cascade from the recipe to its
' classes and measures under flat, index-suffixed keys.
Option Explicit On

Imports QuavoFen.IQL.ObjectManager

Public Class LearningClassificationRecipe
    Public Property Accumulated As Boolean
    ''' <summary>
    ''' When False, MeasureClassificationWeight sets every measure's weight to 1; when True, each
    ''' weight is derived from the reference data.
    ''' </summary>
    Public Property AutoWeight As Boolean

    Public Property Measures As ClassificationMeasures
    Public Property Classes As RefClasses

    ''' <summary>
    ''' Source of objects, statistics and options. When it is Nothing, FillObjectClasses,
    ''' GenerateRecipe and Classify return without doing anything.
    ''' </summary>
    Friend _parentMD As McMMData

    Sub New(par As McMMData)
        _parentMD = par
        Accumulated = False
        AutoWeight = True
        ' _parentMD must already be set here, because the RefClasses constructor reads it to
        ' choose the options its class list is bound to.
        Measures = New ClassificationMeasures(Me)
        Classes = New RefClasses(Me)
    End Sub

    Sub Load(FileName As String)
        Dim tempSettings = New QuavoFen.IQL.Application.McSettings(g_pApp)
        tempSettings.Load(FileName)
        Load(tempSettings)
    End Sub

    Sub Save(FileName As String)
        Dim tempSettings = New QuavoFen.IQL.Application.McSettings(g_pApp)
        ' The settings object is filled before it is written, so the file receives the current
        ' values.
        Call Save(tempSettings)
        tempSettings.Save(FileName)
    End Sub

    Sub Load(MySettings As QuavoFen.IQL.Application.McSettings)
        With MySettings
            Accumulated = .Get("Accumulated", False)
            AutoWeight = .Get("AutoWeight", True)
        End With
        ' Recipe, classes and measures all write into one settings object, so their key names must
        ' stay distinct.
        Classes.Load(MySettings)
        Measures.Load(MySettings)
    End Sub

    Sub Save(MySettings As QuavoFen.IQL.Application.McSettings)
        With MySettings
            .Set("Accumulated", Accumulated)
            .Set("AutoWeight", AutoWeight)
        End With
        Classes.Save(MySettings)
        Measures.Save(MySettings)
    End Sub

    ''' <summary>
    ''' Rebuilds each class's SubFeatures from its ObjectIndices and returns how many objects were
    ''' found. Indices with no matching object are skipped and not counted.
    ''' </summary>
    Private Function FillObjectClasses() As Long
        If _parentMD Is Nothing Then Return 0

        Dim numObjectsLoaded As Long = 0
        For i = 0 To Classes.Count - 1
            With Classes(i)
                ' Clearing first makes SubFeatures hold only the objects selected for this run.
                .SubFeatures.Clear()
                For Each subFeatInd In .ObjectIndices
                    Dim subFeat = _parentMD.SubFeature(subFeatInd)
                    If subFeat IsNot Nothing Then
                        .SubFeatures.Add(subFeat)
                        numObjectsLoaded += 1
                    End If
                Next
            End With
        Next

        Return numObjectsLoaded
    End Function

    ''' <summary>
    ''' Sums counts recorded from earlier runs, not the objects gathered by FillObjectClasses.
    ''' </summary>
    Function LoadedObjectCount() As Integer
        Dim count = 0
        For i = 0 To Classes.Count - 1
            Dim cl = Classes(i)
            count += cl.LoadedObjectCount
        Next
        Return count
    End Function

    ''' <summary>
    ''' Returns False only when there is no parent. Otherwise it rebuilds reference lists from the
    ''' current class selections and always recomputes the weights.
    ''' </summary>
    Function GenerateRecipe() As Boolean
        If _parentMD Is Nothing Then Return False

        Dim objectsLoaded As Integer = FillObjectClasses()

        ' A zero total means no earlier run is on record, so the first-time path below rebuilds
        ' ranges and reference lists from scratch.
        Dim prevLoadedObjectCount = LoadedObjectCount()

        If objectsLoaded > 0 Then
            ' Only measures with statistics decide whether an object is complete. A measure
            ' without data cannot exclude objects.
            Dim measWithData As New List(Of ClassificationMeasure)
            For Each m In Measures
                If _parentMD.Statistics(m.Measurement).Count > 0 Then measWithData.Add(m)
            Next
            For Each m In Measures
                Dim stats = _parentMD.Statistics(m.Measurement)
                ' A measure without data gets range 0. On a first run this stops any reference
                ' entries from being added for it.
                If stats.Count = 0 Then stats.Range = 0

                If prevLoadedObjectCount = 0 Then
                    'first time
                    m.Range = stats.Range
                    m.ReferenceObjects.Clear()
                Else
                    'nth time remove the equal or extra obects from the reference objects
                    Dim classID = 0
                    ' For each class position, the first LoadedObjectCount entries are kept and
                    ' later ones are dropped. Example: LoadedObjectCount 3 and five entries for
                    ' that class means the last two are removed before this run's objects are
                    ' appended.
                    For Each cl In Classes
                        Dim numLoadedObjs = cl.SubFeatures.Count
                        Dim prevnumLoadedObjs = cl.LoadedObjectCount

                        Dim removeCount = 0
                        Dim toBeRemoved = New List(Of RefClObjStats)
                        For Each refObj In m.ReferenceObjects
                            If refObj.ClassID = classID Then
                                removeCount += 1
                                If removeCount > prevnumLoadedObjs Then
                                    toBeRemoved.Add(refObj)
                                End If
                            End If
                        Next

                        For Each refObj In toBeRemoved
                            m.ReferenceObjects.Remove(refObj)
                        Next

                        classID += 1
                    Next
                End If

                ' The range test uses m.Range, which is refreshed from statistics only on a first
                ' run and is otherwise kept from earlier runs or loaded settings.
                If m.Range <> 0 Then
                    'Note: fill reference object statistics from this run
                    For i = 0 To Classes.Count - 1
                        Dim cl = Classes(i)
                        For Each subFeature In cl.SubFeatures
                            Dim propVal = CDbl(subFeature(m.Measurement))
                            ' An object missing any measure with data is skipped for every measure,
                            ' so all reference lists hold the same objects in the same order.
                            Dim anyMissing = False
                            For Each m2 In measWithData
                                If OMGlobal.McIsMissingValue(CDbl(subFeature(m2.Measurement))) Then anyMissing = True
                            Next
                            If Not anyMissing Then
                                ' The class position i becomes the entry's ClassID, and Classify
                                ' uses it later to index Classes.
                                Dim refObj = New RefClObjStats(i, propVal)
                                m.ReferenceObjects.Add(refObj)
                            End If
                        Next
                    Next
                End If
            Next
        Else
            'Reset the reference object info that was saved previously in case we have loaded all the classes
            If prevLoadedObjectCount = 0 Then
                For Each m In Measures
                    m.ReferenceObjects.Clear()
                    m.Weight = 0
                Next
            End If
        End If

        MeasureClassificationWeight()

        Return True
    End Function

    ''' <summary>
    ''' Example: class 0 entries 2 and 4 average 3, class 1 entry 7 averages 7; both ordered pairs
    ''' give 4, so the average is 4, and a range of 10 gives weight 0.4. A single class yields no
    ''' pairs and weight 0.
    ''' </summary>
    Sub MeasureClassificationWeight()
        For Each m In Measures
            If Not AutoWeight Then
                m.Weight = 1
            Else
                If m.Range <> 0 Then
                    'measures the average distance between the different reference class objects
                    'within a reference class the distances are ignored. i.e. the distance is phased out
                    Dim totalDifference = 0.0R
                    Dim distancesCount = 0

                    ' Per class, Mean is used as a running sum alongside Count and is divided by
                    ' Count only when pairs are compared.
                    Dim refObjectStats = New Dictionary(Of Integer, RefClObjStats)
                    For i = 0 To m.ReferenceObjects.Count - 1
                        Dim refObjEntry = m.ReferenceObjects(i)
                        Dim meanVal As Double = refObjEntry.Mean
                        Dim refClassID = CInt(refObjEntry.ClassID)
                        If refObjectStats.ContainsKey(refClassID) Then
                            Dim refObjEntryStats = refObjectStats(refClassID)
                            refObjEntryStats.Count += 1
                            refObjEntryStats.Mean += meanVal
                        Else
                            Dim refObjEntryStats = New RefClObjStats(refClassID, meanVal)
                            refObjectStats.Add(refClassID, refObjEntryStats)
                        End If
                    Next

                    ' Each unordered pair is visited twice, which doubles both the total and the
                    ' count, so the average is unchanged.
                    For Each refObjStats1 In refObjectStats.Values
                        For Each refObjStats2 In refObjectStats.Values
                            If Object.ReferenceEquals(refObjStats1, refObjStats2) Then
                                Continue For
                            End If
                            Dim dist = refObjStats1.Mean / refObjStats1.Count - refObjStats2.Mean / refObjStats2.Count
                            totalDifference += Math.Abs(dist)
                            distancesCount += 1
                        Next
                    Next

                    If distancesCount > 0 Then totalDifference /= distancesCount

                    'normalize to range
                    m.Weight = totalDifference / m.Range
                Else
                    m.Weight = 0
                End If
            End If
        Next
    End Sub

    Sub Reset()
        Classes.Clear()
        Measures.Clear()
    End Sub

    ''' <summary>
    ''' Replaces the option class list with this recipe's class descriptions. It needs _parentMD to
    ''' be set, which Classify checks before calling it.
    ''' </summary>
    Sub SyncClasses()
        _parentMD.Options.Classes.Items.Clear()
        For Each cl In Classes
            _parentMD.Options.Classes.Add(cl.ClassDescr)
        Next
    End Sub

    ''' <summary>
    ''' For each object, weighted squared distances are summed per reference-entry position across
    ''' measures, and the closest entry's class is assigned.
    ''' </summary>
    Sub Classify()
        If _parentMD Is Nothing Then Return
        If Measures.Count = 0 Then Return

        Call SyncClasses()

        For Each subfeat In _parentMD.SubFeatures
            Dim minDist = [Double].MaxValue
            Dim minClass As RefClass = Nothing

            Dim classDistances = New List(Of Double)
            Dim classIDs = New List(Of Long)

            For Each m In Measures
                'for each class & ref object compute the distance
                'pick the minimum tatal distance and assign it as the class of the object
                For i = 0 To m.ReferenceObjects.Count - 1
                    ' A measure with range 0 or a weight that is not positive adds nothing to any
                    ' distance.
                    If m.Range = 0 OrElse Not m.Weight > 0 Then Continue For
                    Dim refObjStats = m.ReferenceObjects(i)
                    Dim propVal = CDbl(subfeat(m.Measurement))
                    ' A missing value skips this measure for the object, so the object is compared
                    ' on its remaining measures.
                    If OMGlobal.McIsMissingValue(propVal) Then Continue For
                    Dim refMean = refObjStats.Mean
                    ' Example: value 12, reference mean 10, range 20 and weight 0.5 give
                    ' ((12-10)/20)^2 * 0.5 = 0.005.
                    Dim distance = ((propVal - refMean) / m.Range)
                    Dim cd = distance * distance * m.Weight
                    ' Sums are indexed by entry position. This relies on every measure's list
                    ' holding the same objects in the same order, as GenerateRecipe ensures.
                    If (classDistances.Count <= i) Then
                        classDistances.Add(cd)
                        classIDs.Add(refObjStats.ClassID)
                    Else
                        classDistances(i) += cd
                    End If
                Next
            Next

            ' The strict comparison keeps the earliest entry on ties. With no entries, minClass
            ' stays Nothing and the object's class is left unchanged.
            For i = 0 To classDistances.Count - 1
                Dim classD = classDistances(i)
                If classD < minDist Then
                    minDist = classD
                    minClass = Classes(CInt(classIDs(i)))
                End If
            Next

            If minClass IsNot Nothing Then
                subfeat.SfClassInt = minClass.ClassDescr.Value
            End If
        Next

        'done classifying
        UpdateDataWindowsIfNecessary(_parentMD.Options, McMMData.enumSFDirtyFlags.sfdfLineProperties)
        ' After all objects are assigned, data windows are refreshed for line properties and a
        ' whole-table data update event is raised.
        gLocalEvents.Fire_UpdateData(Globals.eChangeFlags.Data, Globals.eSource.DataTable, McMMData.enumSFDirtyFlags.sfdfAll)
    End Sub


    ''' <summary>
    ''' Rebuilds the recipe from the current selections before classifying, so the classification
    ''' uses fresh references and weights.
    ''' </summary>
    Sub Apply()
        GenerateRecipe()
        Classify()
    End Sub

    ''' <summary>
    ''' With every count at zero, the next GenerateRecipe that loads objects takes the first-time
    ''' path, clearing reference lists and re-reading ranges. This is used after a class is removed
    ''' or a measure is added.
    ''' </summary>
    Sub ResetLoadedObjects()
        For Each cls In Classes
            cls.LoadedObjectCount = 0
        Next
    End Sub
End Class

''' <summary>
''' Keeps the reference classes in step with an MMClasses list that holds their descriptions.
''' </summary>
Public Class RefClasses
    Inherits List(Of RefClass)
    Private _classesInternal As MMClasses
    Private _par As LearningClassificationRecipe

    Sub New(par As LearningClassificationRecipe)
        _par = par
        Dim opts As McMMOptions = Nothing

        ' Without a parent dataset, the class list is bound to m_Options instead.
        If _par._parentMD IsNot Nothing Then
            opts = _par._parentMD.Options
        Else
            opts = m_Options
        End If

        _classesInternal = New MMClasses(opts)
    End Sub

    Sub AddClass()
        Add(New RefClass(_par, _classesInternal.AddNew))
    End Sub

    ''' <summary>
    ''' Shadows applies only when the call is made through a RefClasses reference. A call through
    ''' List(Of RefClass) skips the description removal and the count reset.
    ''' </summary>
    Public Shadows Sub RemoveAt(ind As Integer)
        _classesInternal.Items.Remove(Me(ind).ClassDescr.Value)
        MyBase.RemoveAt(ind)
        ' Removing a class shifts the positions of later classes, and stored ClassIDs are
        ' positions, so loaded counts are reset to force a rebuild.
        _par.ResetLoadedObjects()
    End Sub

    Public Shadows Sub Clear()
        _classesInternal.Items.Clear()
        MyBase.Clear()
    End Sub

    Sub Save(MySettings As QuavoFen.IQL.Application.McSettings)
        _classesInternal.Save(MySettings)
        For i = 0 To Count - 1
            ' The saved count includes indices still pending in ObjectIndices, so after loading
            ' they count as already loaded.
            MySettings.Set("LoadedObjectCount" & i.ToString(), Me(i).LoadedObjectCount + Me(i).ObjectIndices.Count)
        Next
    End Sub

    Sub Load(MySettings As QuavoFen.IQL.Application.McSettings)
        _classesInternal.Load(MySettings)
        MyBase.Clear()
        Dim i = 0
        ' Enumeration order of the loaded descriptions fixes each class's position and pairs it
        ' with the saved LoadedObjectCount of the same index.
        For Each cl In _classesInternal.Items.Values
            Dim refCL = New RefClass(_par, cl)
            refCL.LoadedObjectCount = MySettings.Get("LoadedObjectCount" & i.ToString(), Nothing)
            Add(refCL)
            i += 1
        Next
    End Sub
End Class

Public Class RefClass
    Public Property ClassDescr As MMClassDescr
    Public Property ObjectIndices As New List(Of Integer)
    Public Property LoadedObjectCount As Long
    Public Property SubFeatures As New McMMData.CollectionSf

    Friend _parentLC As LearningClassificationRecipe

    Public Sub New(par As LearningClassificationRecipe, cd As MMClassDescr)
        _parentLC = par
        ClassDescr = cd
    End Sub

    ''' <summary>
    ''' Clears this class's selections and removes its entries from every measure's reference lists.
    ''' </summary>
    Sub Reset()
        LoadedObjectCount = 0
        SubFeatures.Clear()
        ObjectIndices.Clear()

        'remove the loaded objects from reference objects of classifications
        Dim ind = 0
        ' Finds this class's position by reference. If it is absent, ind ends at Count and no
        ' entries match.
        For Each c In _parentLC.Classes
            If c Is Me Then
                Exit For
            End If
            ind += 1
        Next

        For Each classMeasMean In _parentLC.Measures
            'removes all the reference objects for this class from the reference list
            Dim refObsList = New List(Of RefClObjStats)
            For Each refObj In classMeasMean.ReferenceObjects
                If refObj.ClassID = ind Then
                    refObsList.Add(refObj)
                End If
            Next

            For Each refObj In refObsList
                classMeasMean.ReferenceObjects.Remove(refObj)
            Next
        Next
    End Sub

End Class

Public Class ClassificationMeasures
    Inherits List(Of ClassificationMeasure)
    Friend _parentLCR As LearningClassificationRecipe

    Public Sub New(par As LearningClassificationRecipe)
        _parentLCR = par
    End Sub

    ''' <summary>
    ''' Returns Nothing instead of throwing when the list is empty.
    ''' </summary>
    Function Last() As ClassificationMeasure
        If Count > 0 Then
            Return Item(Count - 1)
        End If
        Return Nothing
    End Function

    Function ContainsMeas(combName As String) As Boolean
        For Each m In Me
            If m.Measurement.CombinedName = combName Then
                Return True
            End If
        Next
        Return False
    End Function

    Sub AddMeas(m As MeasEntry)
        ' Adding a measure resets loaded counts so the next build fills reference lists for all
        ' measures from the same objects.
        _parentLCR.ResetLoadedObjects()
        Dim cm = New ClassificationMeasure(m, Me)
        Add(cm)
    End Sub

    Sub RemoveMeas(combName As String)
        For Each m In Me
            If m.Measurement.CombinedName = combName Then
                Remove(m)
                ' Leaving right after Remove avoids continuing an enumeration over a list that has
                ' just changed.
                Exit Sub
            End If
        Next
    End Sub

    Sub Save(MySettings As QuavoFen.IQL.Application.McSettings)
        MySettings.Set("MeasurementsCount", Count)
        For i = 0 To Count - 1
            MySettings.Set("Measure" & i.ToString(), Me(i).Measurement.CombinedName)
            Item(i).Save(i, MySettings)
        Next
    End Sub

    Sub Load(MySettings As QuavoFen.IQL.Application.McSettings)
        Clear()
        Dim mCount As Integer = MySettings.Get("MeasurementsCount", 0)
        For i = 0 To mCount - 1
            Dim measName As String = MySettings.Get("Measure" & i.ToString(), "")
            ' Each measure is rebuilt from its saved combined name, then reads its own indexed
            ' keys.
            Dim classMeas = New ClassificationMeasure(New MeasEntry(measName), Me)
            classMeas.Load(i, MySettings)
            Add(classMeas)
        Next
    End Sub
End Class

''' <summary>
''' Holds one measurement's range, weight and reference entries. Range normalises distances, and
''' Weight scales them in Classify.
''' </summary>
Public Class ClassificationMeasure
    Public Property Measurement As MeasEntry
    Public Property Weight As Double
    Public Property Minimum As Double
    Public Property Maximum As Double
    Public Property Range As Double
    Public Property ReferenceObjects As List(Of RefClObjStats)

    Friend _parentCM As ClassificationMeasures

    Sub New(m As MeasEntry, par As ClassificationMeasures)
        Measurement = m
        Weight = 1
        _parentCM = par
        ReferenceObjects = New List(Of RefClObjStats)
    End Sub

    Sub Save(ind As Integer, MySettings As QuavoFen.IQL.Application.McSettings)
        MySettings.Set("Range" & ind.ToString(), Range)
        MySettings.Set("Weight" & ind.ToString(), Weight)
        MySettings.Set("ReferenceObjectsCount" & ind.ToString(), ReferenceObjects.Count)
        For i = 0 To ReferenceObjects.Count - 1
            Dim refEntStats = ReferenceObjects(i)
            Dim tempList = New List(Of Double)
            tempList.Add(refEntStats.ClassID)
            tempList.Add(refEntStats.Mean)
            ' Each entry is stored as a two-element array: ClassID first, then Mean.
            MySettings.Set("RefObjStats" & ind.ToString() & "_" & i.ToString(), tempList.ToArray())
        Next
    End Sub

    Sub Load(ind As Integer, MySettings As QuavoFen.IQL.Application.McSettings)
        Range = MySettings.Get("Range" & ind.ToString(), 0)
        Weight = MySettings.Get("Weight" & ind.ToString(), 0)
        ReferenceObjects.Clear()
        Dim refObjCount As Integer = MySettings.Get("ReferenceObjectsCount" & ind.ToString(), 0)
        For i = 0 To refObjCount - 1
            Dim refEntStats As Double() = CType(MySettings.Get("RefObjStats" & ind.ToString() & "_" & i.ToString(), Nothing), Double())
            ' Reads the same layout back, converting ClassID to an integer.
            Dim refObjStats = New RefClObjStats(CInt(refEntStats(0)), refEntStats(1))
            ReferenceObjects.Add(refObjStats)
        Next
    End Sub
End Class

''' <summary>
''' The ExpandableObjectConverter lets property grids expand the entry's fields.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class RefClObjStats
    ''' <summary>
    ''' Count and Mean start as one observation and its value. MeasureClassificationWeight reuses
    ''' them as a per-class count and running sum.
    ''' </summary>
    Public Property Count As Long
    Public Property Mean As Double
    Public Property StdDev As Double
    Public Property ClassID As Long

    Sub New()
        Count = 0
        Mean = 0
        StdDev = 0
        ClassID = -1
    End Sub

    Sub New(cl As Long, m As Double)
        ClassID = cl
        Count = 1
        Mean = m
    End Sub
End Class
