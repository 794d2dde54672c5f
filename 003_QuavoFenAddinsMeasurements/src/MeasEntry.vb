''' <summary>
''' One selected measurement: its database name (for example "mRgnArea"), the eMeasures value that
''' name stands for and, for measurements with more than one value per object, the statistic taken
''' over them. CombinedName ("mLnLength" or "mLnLength:Mean") is the key the collections use.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MeasEntry
    Private Const StatSeparator As String = ":"

    Public Property MeasDBName As String = ""
    Public Property StatsField2D As mcmmStatField = mcmmStatField.mcmmSFNone
    Public Property Index As Integer = -1

    Public Sub New()
    End Sub

    ''' <summary>Parses a database name or a combined name ("mLnLength:Mean").</summary>
    Public Sub New(ByVal name As String)
        name = CStr(name)
        Dim pos As Integer = name.IndexOf(StatSeparator)
        If pos >= 0 Then
            Dim stat As mcmmStatField
            If [Enum].TryParse(name.Substring(pos + 1), True, stat) Then StatsField2D = stat
            name = name.Substring(0, pos)
        End If
        MeasDBName = name
    End Sub

    Public Sub New(ByVal name As String, ByVal statsField As mcmmStatField)
        Me.New(name)
        StatsField2D = statsField
    End Sub

    Public Sub New(ByVal measure As eMeasures)
        MeasDBName = DBName(measure)
    End Sub

    Public Sub New(ByVal measure As eMeasures, ByVal statsField As mcmmStatField, Optional ByVal index As Integer = -1)
        MeasDBName = DBName(measure)
        StatsField2D = statsField
        Me.Index = index
    End Sub

    ''' <summary>The eMeasures value of the database name (the name without its leading "m").</summary>
    Public Property Measurement As eMeasures
        Get
            Dim m As eMeasures
            If MeasDBName.Length > 1 AndAlso [Enum].TryParse(MeasDBName.Substring(1), True, m) Then Return m
            If [Enum].TryParse(MeasDBName, True, m) Then Return m
            Return eMeasures.None
        End Get
        Set(ByVal value As eMeasures)
            MeasDBName = DBName(value)
        End Set
    End Property

    ''' <summary>The database name of an eMeasures value: "m" and its name ("m"-names are already one).</summary>
    Public Shared Function DBName(ByVal measure As eMeasures) As String
        Dim n As String = [Enum].GetName(GetType(eMeasures), measure)
        If n Is Nothing Then Return ""
        If n.Length > 1 AndAlso n(0) = "m"c AndAlso Char.IsUpper(n(1)) Then Return n
        Return "m" & n
    End Function

    ''' <summary>
    ''' The key of the entry: the database name, with the statistic when the measurement has more
    ''' than one dimension.
    ''' </summary>
    Public ReadOnly Property CombinedName As String
        Get
            If StatsField2D = mcmmStatField.mcmmSFNone OrElse StatsField2D = mcmmStatField.Values OrElse Not IsMultiDimensional() Then Return MeasDBName
            Return MeasDBName & StatSeparator & StatsField2D.ToString()
        End Get
    End Property

    Private Function IsMultiDimensional() As Boolean
        If modGlobals.m_Options Is Nothing Then Return False
        Dim all As DescrCollection = modGlobals.m_Options.AllMeasurements
        Return all IsNot Nothing AndAlso all.ContainsKey(MeasDBName) AndAlso all(MeasDBName).NumberOfDimensions >= 2
    End Function

    ''' <summary>The script text that makes this entry again, for a recorded command.</summary>
    Public Function CreateRecordingString(ByVal cmd As Object) As String
        Return String.Format("New QuavoFen.Addins.Measurements.MeasEntry(""{0}"")", CombinedName)
    End Function

    Public Overrides Function ToString() As String
        Return CombinedName
    End Function

    ''' <summary>True when the measurement has more than one value per object (statistics over its values).</summary>
    Public ReadOnly Property IsMultiDim As Boolean
        Get
            Return IsMultiDimensional()
        End Get
    End Property

    ''' <summary>An entry of a value a list or grid holds: an eMeasures value, else a (combined) name.</summary>
    Public Sub New(ByVal nameOrMeasure As Object, Optional ByVal statsField As mcmmStatField = mcmmStatField.mcmmSFNone)
        Me.New(If(TypeOf nameOrMeasure Is eMeasures, DBName(CType(nameOrMeasure, eMeasures)), CStr(nameOrMeasure)))
        If statsField <> mcmmStatField.mcmmSFNone Then StatsField2D = statsField
    End Sub

    ''' <summary>True when the entry stands for the measurement itself (one value an object), not for a statistic over its values.</summary>
    Public ReadOnly Property UseChannel As Boolean
        Get
            Return StatsField2D = mcmmStatField.mcmmSFNone OrElse StatsField2D = mcmmStatField.Values OrElse Not IsMultiDimensional()
        End Get
    End Property

    ''' <summary>An entry of a grid value with the statistic as the options keep it.</summary>
    Public Sub New(ByVal nameOrMeasure As Object, ByVal statsField As McMMData.mcStatsTypes)
        Me.New(nameOrMeasure, CType(CInt(statsField), mcmmStatField))
    End Sub
End Class
