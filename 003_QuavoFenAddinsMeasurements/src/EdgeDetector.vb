''' <summary>
''' Holds the settings of one profile-edge detector: display fields (name, label, color, active),
''' edge-finding parameters and slots for pattern, weights, edges and result points. The constructor
''' fills defaults, Init overrides identity and method, and SetParametersToParent pushes the
''' parameters onto the McProfileEdges object in Parent, which must be assigned first.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class EdgeDetector
  Public Name As String
  Public Label As String
  Public Active As Boolean
  Public Color As Integer
  Public EdgeFindingMethod As QuavoFen.IQL.Features.mcProfileEdgeFindingMethod
  Public MatchLength As Integer
  Public MatchHotspot As Double
  Public SizeWeighting As Double
  Public MatchSize As Boolean
  Public MatchOffset As Boolean
  Public ThresholdForEdge As Double
  Public AbsThresh As Boolean
  Public MinEdgesPerProfile As Integer
  Public MaxEdgesPerProfile As Integer
  Public Parent As QuavoFen.IQL.Features.McProfileEdges
  Public Key As String
  Public WeightingFlags As QuavoFen.IQL.Features.mcProfileEdgesWeightingFlags
  Public Pattern As Object
  Public Weights As Object
  Public varWeightedProfile As Object
  Public varEdges As Object
  Public EdgeDistances As QuavoFen.IQL.ObjectManager.McObject
  Public EdgeMcPoints As QuavoFen.IQL.Features.McPoints
  Public OriginCoords As Object
  Public AbsoluteThreshold As Boolean
  Public ProfileWidth As Double
  Public EdgeWeight As Double

  ''' <summary>
  ''' Defaults for every new instance: one edge per profile (minimum and maximum both 1), threshold
  ''' 50, color 255, method value 2 and no weighting flags.
  ''' </summary>
  Private Sub Class_Initialize_Renamed()
    Name = ""
    Label = "A"
    Active = False
    Color = 255
    EdgeFindingMethod = CType(2, QuavoFen.IQL.Features.mcProfileEdgeFindingMethod)
    MatchLength = 9
    ProfileWidth = 3
    MatchHotspot = 50
    SizeWeighting = 50
    MatchSize = False
    MatchOffset = False
    ThresholdForEdge = 50
    AbsThresh = False
    WeightingFlags = CType(0, QuavoFen.IQL.Features.mcProfileEdgesWeightingFlags)
    MinEdgesPerProfile = 1
    MaxEdgesPerProfile = 1
    EdgeWeight = 0
    Parent = Nothing
  End Sub

  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub

  Private Sub Class_Terminate_Renamed()
    Parent = Nothing
    EdgeDistances = Nothing
  End Sub

  ''' <summary>
  ''' Sets only identity, display and method; the match, threshold and edge-count parameters keep
  ''' their current values.
  ''' </summary>
  Public Sub Init(ByVal sName As String, ByVal sLabel As String, ByVal lColor As Integer, ByVal eType As QuavoFen.IQL.Features.mcProfileEdgeFindingMethod, ByVal bActive As Boolean)
    Name = sName
    Label = sLabel
    Color = lColor
    EdgeFindingMethod = eType
    Active = bActive
  End Sub

  Public Sub SetParametersToParent()
    ' With no parent attached the copy is skipped silently.
    If Parent Is Nothing Then Exit Sub
    With Parent
      .EdgeFindingMethod = EdgeFindingMethod
      .MatchLength = MatchLength
      .MatchHotspot = MatchHotspot
      .SizeWeighting = SizeWeighting
      ' Bit 16 of OptionFlags follows AbsoluteThreshold, not AbsThresh, and the other bits are
      ' kept; flags 3 become 19 when true and stay 3 when false.
      If AbsoluteThreshold Then
        .OptionFlags = .OptionFlags Or CType(16, QuavoFen.IQL.Features.mcProfileEdgesOptionFlags)
      Else
        .OptionFlags = .OptionFlags And Not CType(16, QuavoFen.IQL.Features.mcProfileEdgesOptionFlags)
      End If
      .ThresholdForEdge = ThresholdForEdge
      .MinEdgesPerProfile = MinEdgesPerProfile
      .MaxEdgesPerProfile = MaxEdgesPerProfile
      .WeightingFlags = WeightingFlags
    End With
  End Sub
End Class
