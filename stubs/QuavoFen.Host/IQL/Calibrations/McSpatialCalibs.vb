' Stand-in for the host's McSpatialCalibs: the spatial calibrations, the system calibration, and their events.
Namespace QuavoFen.IQL.Calibrations
    Public Class McSpatialCalibs
        Implements IEnumerable(Of McSpatialCalib)

        Public Event Changed(ByVal Calib As McSpatialCalib, ByVal PropertyChanged As Integer)
        Public Event Close(ByVal Calib As McSpatialCalib)
        Public Event [New](ByVal Calib As McSpatialCalib)
        Public Event Init(ByVal Calib As McSpatialCalib)
        Public Event Open(ByVal Calib As McSpatialCalib)
        Public Event SystemCalibChanged(ByVal Calib As McSpatialCalib)

        Private ReadOnly _items As New List(Of McSpatialCalib)
        Private _system As McSpatialCalib

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As McSpatialCalib
            Get
                Return _items(index)
            End Get
        End Property

        ''' <summary>The first calibration of that name, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As McSpatialCalib
            Get
                Return _items.FirstOrDefault(Function(c) c.Name = name)
            End Get
        End Property

        Public Property SystemCalib As McSpatialCalib
            Get
                Return _system
            End Get
            Set(ByVal value As McSpatialCalib)
                If _system Is value Then Return
                _system = value
                RaiseEvent SystemCalibChanged(value)
            End Set
        End Property

        Public Sub Add(ByVal calib As McSpatialCalib)
            calib.Parent = Me
            _items.Add(calib)
            RaiseEvent [New](calib)
        End Sub

        ''' <summary>Adds a calibration read from a file (announced as opened).</summary>
        Public Sub AddOpened(ByVal calib As McSpatialCalib)
            calib.Parent = Me
            _items.Add(calib)
            RaiseEvent Open(calib)
        End Sub

        ''' <summary>Closes a calibration: it leaves the list (and stops being the system calibration).</summary>
        Public Sub Remove(ByVal calib As McSpatialCalib)
            If Not _items.Remove(calib) Then Return
            calib.Parent = Nothing
            If _system Is calib Then SystemCalib = Nothing
            RaiseEvent Close(calib)
        End Sub

        ''' <summary>Adds a calibration derived from another, its pixel size scaled by the factors.</summary>
        Public Function AddDerived(ByVal source As McSpatialCalib, ByVal factorX As Double, ByVal factorY As Double, ByVal temporary As Boolean) As McSpatialCalib
            Dim c As New McSpatialCalib With {.Name = source.Name & " (derived)", .Unit = source.Unit, .UnitAbbrev = source.UnitAbbrev,
                .PixelSizeX = source.PixelSizeX / factorX, .PixelSizeY = source.PixelSizeY / factorY}
            Add(c)
            Return c
        End Function

        Friend Sub OnChanged(ByVal calib As McSpatialCalib, ByVal code As Integer)
            RaiseEvent Changed(calib, code)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of McSpatialCalib) Implements IEnumerable(Of McSpatialCalib).GetEnumerator
            Return _items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
