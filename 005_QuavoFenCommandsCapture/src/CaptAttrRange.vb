''' <summary>
''' Groups five fields of one generic type into a single value-type record that carries a fixed GUID
''' attribute.
''' </summary>
<System.Runtime.InteropServices.Guid("67595ADC-4775-43FD-84D3-8D254A38F502")> _
Public Structure CaptAttrRange(Of ValueType)
   Public min As ValueType
   Public max As ValueType
   Public inc As ValueType
   Public def As ValueType
   Public scale As ValueType
End Structure
