' Stand-in for the host capture manager's device attribute: a value (and a preview value) within a
' range or a table; setting either tells the capture manager, which raises AttributeChanged.
Namespace QuavoFen.IQL.Capture
    Public Class McCaptDevAttribute
        Implements IMcCaptDevAttribute2

        Private ReadOnly _device As McCaptDevice
        Private _value As Object
        Private _pvwValue As Object
        Private ReadOnly _table As Object()
        Private ReadOnly _desc As String()
        Private ReadOnly _rangeFlags As Integer

        ''' <summary>
        ''' A ranged attribute (min/max/step) or, with a table, an index into the table's values
        ''' (and descriptions); rangeFlags are the range flags GetRangeExp reports.
        ''' </summary>
        Public Sub New(ByVal device As McCaptDevice, ByVal id As mcCaptAttrIDs, ByVal name As String, ByVal def As Object,
                       Optional ByVal min As Object = Nothing, Optional ByVal max As Object = Nothing, Optional ByVal [step] As Object = Nothing,
                       Optional ByVal table As Object() = Nothing, Optional ByVal desc As String() = Nothing, Optional ByVal supportPvw As Boolean = True,
                       Optional ByVal rangeFlags As Integer = 0)
            _device = device
            AttrID = id
            Me.Name = name
            Me.Default = def
            Me.Min = min
            Me.Max = max
            Me.Step = [step]
            _table = table
            _desc = desc
            Me.SupportPvw = supportPvw
            _rangeFlags = rangeFlags
            _value = CopyOf(def)
            _pvwValue = CopyOf(def)
        End Sub

        Private Shared Function CopyOf(ByVal v As Object) As Object
            Dim a As Array = TryCast(v, Array)
            Return If(a Is Nothing, v, a.Clone())
        End Function

        Public ReadOnly Property AttrID As mcCaptAttrIDs Implements IMcCaptDevAttribute2.AttrID
        Public ReadOnly Property Name As String Implements IMcCaptDevAttribute2.Name
        Public ReadOnly Property [Default] As Object Implements IMcCaptDevAttribute2.Default
        Public ReadOnly Property Min As Object Implements IMcCaptDevAttribute2.Min
        Public ReadOnly Property Max As Object Implements IMcCaptDevAttribute2.Max
        Public ReadOnly Property [Step] As Object Implements IMcCaptDevAttribute2.Step
        ''' <summary>Preview and acquisition values locked together: setting either sets both.</summary>
        Public Property Lock As Boolean Implements IMcCaptDevAttribute2.Lock
        ''' <summary>A command or a reading of the device (not a setting): settings files leave it out.</summary>
        Public Property IsCommand As Boolean
        Public ReadOnly Property SupportPvw As Boolean Implements IMcCaptDevAttribute2.SupportPvw

        Public ReadOnly Property PvwDefault As Object Implements IMcCaptDevAttribute2.PvwDefault
            Get
                Return [Default]
            End Get
        End Property

        Public ReadOnly Property Flags As Integer Implements IMcCaptDevAttribute2.Flags
            Get
                Return If(_table IsNot Nothing, CInt(mcCaptAttrFlags.mcCaptAttrFlagsTable), 0)
            End Get
        End Property

        Public ReadOnly Property PvwFlags As Integer Implements IMcCaptDevAttribute2.PvwFlags
            Get
                Return Flags
            End Get
        End Property

        Public ReadOnly Property TableValue As Object Implements IMcCaptDevAttribute2.TableValue
            Get
                Return _table
            End Get
        End Property

        Public ReadOnly Property PvwTableValue As Object Implements IMcCaptDevAttribute2.PvwTableValue
            Get
                Return _table
            End Get
        End Property

        Public ReadOnly Property TableDesc As Object Implements IMcCaptDevAttribute2.TableDesc
            Get
                Return _desc
            End Get
        End Property

        ''' <summary>The value used for acquisition; a value outside the range is clipped to it.</summary>
        Public Property Value As Object Implements IMcCaptDevAttribute2.Value
            Get
                Return CopyOf(_value)
            End Get
            Set(ByVal v As Object)
                _value = Clip(v)
                If Not SupportPvw OrElse Lock Then _pvwValue = CopyOf(_value)
                _device.OnAttributeChanged(Me, mcCaptDevAttributeProp.mcCaptDevAttributePropValue)
            End Set
        End Property

        ''' <summary>The value used for the live preview.</summary>
        Public Property PvwValue As Object Implements IMcCaptDevAttribute2.PvwValue
            Get
                Return CopyOf(_pvwValue)
            End Get
            Set(ByVal v As Object)
                _pvwValue = Clip(v)
                If Not SupportPvw OrElse Lock Then _value = CopyOf(_pvwValue)
                _device.OnAttributeChanged(Me, mcCaptDevAttributeProp.mcCaptDevAttributePropPvwValue)
            End Set
        End Property

        Private Function Clip(ByVal v As Object) As Object
            If v Is Nothing OrElse TypeOf v Is Array OrElse TypeOf v Is String OrElse Min Is Nothing OrElse Max Is Nothing OrElse TypeOf Min Is Array Then Return CopyOf(v)
            Dim d As Double = Math.Max(CDbl(Min), Math.Min(CDbl(Max), CDbl(v)))
            Return If(TypeOf [Default] Is Integer, CObj(CInt(d)), CObj(d))
        End Function

        Public Sub GetRangeExp(ByRef vMin As Object, ByRef vMax As Object, Optional ByRef vStep As Object = Nothing, Optional ByRef vDef As Object = Nothing, Optional ByRef vTableVal As Object = Nothing, Optional ByRef vTableDesc As Object = Nothing, Optional ByRef lFlags As Object = Nothing) Implements IMcCaptDevAttribute2.GetRangeExp
            vMin = Min
            vMax = Max
            vStep = [Step]
            vDef = [Default]
            vTableVal = _table
            vTableDesc = _desc
            lFlags = _rangeFlags
        End Sub

        Public Sub GetPvwRangeExp(ByRef vMin As Object, ByRef vMax As Object, Optional ByRef vStep As Object = Nothing, Optional ByRef vDef As Object = Nothing, Optional ByRef vTableVal As Object = Nothing, Optional ByRef vTableDesc As Object = Nothing, Optional ByRef lFlags As Object = Nothing) Implements IMcCaptDevAttribute2.GetPvwRangeExp
            GetRangeExp(vMin, vMax, vStep, vDef, vTableVal, vTableDesc, lFlags)
        End Sub

        Friend Sub ResetToDefault()
            _value = CopyOf([Default])
            _pvwValue = CopyOf([Default])
        End Sub

        Public ReadOnly Property PvwMin As Object
            Get
                Return Min
            End Get
        End Property

        Public ReadOnly Property PvwMax As Object
            Get
                Return Max
            End Get
        End Property
    End Class
End Namespace
