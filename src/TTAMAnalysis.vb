''' <summary>
''' One loaded case: its zones, areas, fires, vents, exits, stairs, ramps and lifts, and the
''' results of its run.
''' </summary>
<Serializable()> Public Class TTAMAnalysis

    <Serializable()> Public Class TenabilityData
        Public NumLowVis As Integer
        Public NumIncapacitated As Integer
        Public NumFatal As Integer
        Public EquivalentFatalities As Single
        Public TotalCost As Single
    End Class

    <Serializable()> Public Class TenabilityCosts
        Public CostFireUnitArea As Single
        Public CostSmokeUnitArea As Single
        Public BusinessInteruption As Single
    End Class

    ' Empty (not Nothing) so that the loaders can grow them with ReDim Preserve (UBound + 1).
    Public AllZones() As Zones = {}
    Public AllAreas() As Areas = {}
    Public AllHRRs() As HRRS = {}
    Public AllVents() As Vents = {}
    Public AllExits() As Exits = {}
    Public AllStairs() As Zones = {}
    Public AllRamps() As Zones = {}
    Public AllLifts() As Zones = {}

    Public LoadedOK1 As Boolean
    Public TTAM_rnd As BuildingQRARandom.SharpNeatLib.Maths.FastRandom
    Public Costs As TenabilityCosts
    Public Tenability As TenabilityData

    Public Shared People As New List(Of Person)
    Public Shared Outside As Zones
    Public Shared PopulationCount As Integer
    Public Shared CurrentWayPointDist As Single
    Public Shared PersonAreaDensity As Single

    Public Sub New(ByVal Options As TTAMdataCls_00.cls_Options)
        TTAM_rnd = New BuildingQRARandom.SharpNeatLib.Maths.FastRandom(Options.Analysis.Seed)
    End Sub

End Class
