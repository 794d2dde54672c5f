' Holds one measurement filter: a measurement identity and a start/end range, plus a default range
' taken from the add-in's measurement descriptors. The Measurement, RangeStart and RangeEnd
' properties read and write straight through to the MeasEntry and FilterRange fields. Every
' constructor funnels into the MeasEntry overload, which sets the range and may then look up the
' default range. ToString and CreateRecordingString render the entry as display text and as
' recorded code.
Imports QuavoFen.IQL.Application

<Serializable()> _
<ComponentModel.TypeConverterAttribute(GetType(MMToStringTypeConverter))> _
Public Class MeasFilterEntry
    Public MeasName As MeasEntry
    Public FilterRange As QuavoFen.IQL.ObjectManager.DOUBLERANGE
    Public DefaultRange As QuavoFen.IQL.ObjectManager.DOUBLERANGE

    Public Property Measurement() As eMeasures
        Get
            Return MeasName.Measurement
        End Get
        Set(ByVal value As eMeasures)
            MeasName.Measurement = value
        End Set
    End Property

    ' Represents the start of the range of the measurement
    Public Property RangeStart() As Double
        Get
            Return FilterRange.start
        End Get
        Set(ByVal value As Double)
            FilterRange.start = value
        End Set
    End Property

    ' Represents the end of the range of the measurement
    Public Property RangeEnd() As Double
        Get
            Return FilterRange.[end]
        End Get
        Set(ByVal value As Double)
            FilterRange.[end] = value
        End Set
    End Property

#Region "Constructors"
    Public Sub New()
        ' The default entry has the range (0,0), so the default-range lookup in the main
        ' constructor is skipped.
        Me.New(New MeasEntry(), 0, 0)
    End Sub

    Public Sub New(ByVal measureName As String, ByVal rStart As Double, ByVal rEnd As Double)
        Me.New(New MeasEntry(measureName), rStart, rEnd)
    End Sub

    Public Sub New(ByVal measure As eMeasures, ByVal rStart As Double, ByVal rEnd As Double)
        ' Wraps the enum as a MeasEntry with the Mean statistic field and -1 as its third
        ' argument.
        Me.New(New MeasEntry(measure, mcmmStatField.Mean, -1), rStart, rEnd)
    End Sub

    Public Sub New(ByVal meas As MeasEntry, ByVal rStart As Double, ByVal rEnd As Double)
        MeasName = meas
        RangeStart = rStart
        RangeEnd = rEnd
        ' The lookup runs only when both bounds are nonzero and an application instance exists;
        ' for example, (0,5) skips it and leaves DefaultRange unassigned.
        If rStart <> 0 AndAlso rEnd <> 0 AndAlso McApplication.ThisApplication IsNot Nothing Then
            Dim measList As DescrCollection = McMeasurements.ThisAddin.Options.AllMeasurements
            ' If the descriptor collection has no entry for the name, DefaultRange stays
            ' unassigned instead of raising an error.
            If measList.ContainsKey(MeasName.MeasDBName) Then
                Dim retDescr As MeasDescriptor = measList.Item(MeasName.MeasDBName)
                DefaultRange = retDescr.DefaultRange
            End If
        End If
    End Sub
#End Region

#Region "Methods"
    Public Overrides Function ToString() As String
        ' For example, a combined name "X" with the range 1 to 5 gives "X(1,5)".
        Return MeasName.CombinedName & "(" & FilterRange.start.ToString() & "," & FilterRange.end.ToString() & ")"
    End Function

    Public Function CreateRecordingString(ByVal cm As McCommand) As String
        Dim valString As String = ""
        ' A measurement with no enum value is recorded by its database name as a quoted string
        ' literal.
        If Measurement = eMeasures.None Then
            valString = """" & MeasName.MeasDBName & """"
        Else
            valString = cm.ValueToCodeString(Measurement, CType(0, McCommand.RecordingFlags))
        End If

        ' Yields text such as " New MeasFilterEntry(value,start,end)", which matches the String or
        ' eMeasures constructor.
        Dim filtStr As String = " New {0}({1},{2},{3})"
        Dim ret As String = String.Format(filtStr, GetType(MeasFilterEntry).Name, valString, cm.ValueToCodeString(RangeStart, CType(0, McCommand.RecordingFlags)), cm.ValueToCodeString(RangeEnd, CType(0, McCommand.RecordingFlags)))
        Return ret
    End Function
#End Region
End Class
