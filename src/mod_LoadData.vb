' Load_Data builds a TTAMAnalysis from input text lines. It first resets the module-level name
' lists and the shared static state on TTAMAnalysis. It then runs the loaders in a fixed order:
' heat release rates, vents, exits, areas, zones, ramps, stairs and lifts. After zones it appends
' an outside zone, and after ramps, stairs and lifts it generates their zones. Any loader
' returning False jumps to label 1, which marks the result as not loaded.
Imports BuildingQRARandom
Imports BuildingQRARandom.MathHelpers
Imports TSAM.TTAMdataCls_00
Partial Module mod_LoadData
    Public AvailableFloorsAndStairsAndRampsAndExits As New List(Of String)
    Public AvailableExits As New List(Of String)
    Public AvailableAreas As New List(Of String)
    Public AvailableHRR As New List(Of String)
    Public AvailableVents As New List(Of String)

    Private ErrorLine As Single
    Private ErrorType As Integer
    Private Options As TTAMdataCls_00.cls_Options
    Public TotalZones As Integer
    Public EditData_Main As frm_EditData

    Public Function Load_Data(ByRef Options_ As TTAMdataCls_00.cls_Options, ByVal txtMain() As String, ByVal chkErrors As Boolean, Iteration As Integer) As TTAMAnalysis
        If txtMain Is Nothing Then Return Nothing
        Options = Options_
        Dim TempLoadData As New TTAMAnalysis(Options)
        TempLoadData.LoadedOK1 = True
        ' The seed is offset by the iteration, so seed 5 on iteration 2 gives 2005, a distinct but
        ' repeatable stream for each iteration.
        TempLoadData.TTAM_rnd = New BuildingQRARandom.SharpNeatLib.Maths.FastRandom(Options.Analysis.Seed + (Iteration * 1000))
        Dim ItemCount As Long = 0
        ' These lists live at module level and persist between calls, so names from a previous
        ' load would otherwise remain.
        AvailableFloorsAndStairsAndRampsAndExits.Clear()
        AvailableAreas.Clear()
        AvailableHRR.Clear()
        AvailableVents.Clear()
        AvailableExits.Clear()
        TotalZones = 0
        ' Population, people and waypoint distance are shared across TTAMAnalysis instances and
        ' must be reset before each new load.
        TTAMAnalysis.PopulationCount = 0
        TTAMAnalysis.People.Clear()
        TTAMAnalysis.CurrentWayPointDist = 0.0F
        ' This is half the area of a circle of PersonPoolRadius, so a radius of 1 gives about
        ' 1.571.
        TTAMAnalysis.PersonAreaDensity = 0.5F * (Math.PI * (Options.Egress.PersonPoolRadius ^ 2))
        If LoadHRRS(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        If LoadVents(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        If LoadExits(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        If LoadAreas(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        If LoadZones(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        ' The outside zone is appended after the loaded zones, so it takes the last index at that
        ' moment.
        InitliseOutSideZone(TempLoadData)
        If LoadRamps(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        GenerateRampZones(TempLoadData)
        If LoadStairs(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        GenerateStairZones(TempLoadData)
        If LoadLifts(txtMain, chkErrors, ItemCount, TempLoadData) = False Then
            GoTo 1
        End If
        GenerateLiftZones(TempLoadData)
        ' Each loader adds to ItemCount by reference, so zero means nothing at all was loaded.
        If ItemCount = 0 Then
            TempLoadData.LoadedOK1 = False
            Return TempLoadData
        End If
        Return TempLoadData
1:
        ' On failure the partial object is still returned rather than Nothing, so callers must
        ' check LoadedOK1.
        TempLoadData.LoadedOK1 = False
        Return TempLoadData
    End Function

    Public Sub WriteDataFile(ByVal Value As String, ByVal Append As Boolean)
        Try
            ' The target is the application's file name plus ".dat". Append False overwrites the
            ' file, and any write exception is discarded.
            My.Computer.FileSystem.WriteAllText(My.Application.FileName & ".dat", Value & vbCrLf, Append)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InitliseOutSideZone(ByRef TempA As TTAMAnalysis)
        ' This grows the array by one while keeping existing zones, so the new UBound indexes the
        ' new slot.
        ReDim Preserve TempA.AllZones(UBound(TempA.AllZones) + 1)

        TempA.AllZones(UBound(TempA.AllZones)) = New Zones(Options, False, False)
        With TempA.AllZones(UBound(TempA.AllZones))
            .Area_Nett = 10000.0
            .Density = 0
            .Name = "OUTSIDE"
            .NumPeople = 0
            .Height = 1000
            .Type = Zones.ZoneType.Floor
            .isOutside = True
            ' The upper bound is inclusive, so an AnalysisTime of 600 and a TimeStepSmk of 1 give
            ' 601 entries, one per smoke time step.
            ReDim .DeltaP(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
            ReDim .DeltaD(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
            ReDim .DeltaQueuing(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        End With
        ' The static Outside refers to the same zone object stored in AllZones.
        TTAMAnalysis.Outside = TempA.AllZones(UBound(TempA.AllZones))
    End Sub

End Module
