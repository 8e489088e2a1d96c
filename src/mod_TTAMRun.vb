' Runs one fire and egress simulation case and shows its results on the main form. MainRun drives
' the stages in a fixed order: Sub_ResetDistributions, Load_Data, InitaliseZones, MainTimeStep,
' t_CalcCalculateTenability, and then chart, table and text output through frmG_Graph_Load,
' ShowGraph, UpdateOutputTable and WriteResults. Inside MainTimeStep the smoke layer moves forward
' on every step. The egress work (travel distance, cell counts, crowd density, route direction,
' detection, movement and dose) runs only on steps that are multiples of the egress integer step,
' and UpdateEgressTimeInterval fills the steps in between by interpolation. The module-level
' fields are state shared by these stages and the forms: Running and CarryOnOK control the time
' loop, Detected latches the detection trigger for one run, and TTAMdata_Result holds the last
' finished case, which the graph and table routines read.
Partial Friend Module mod_TTAMRun
    ''' <summary>
    ''' Holds the case from the last run that reached the publishing step of MainRun. ShowGraph and
    ''' UpdateOutputTable read their results from here rather than from a parameter, so MainRun must
    ''' assign it before it calls them.
    ''' </summary>
    Public TTAMdata_Result As TTAMAnalysis
    Public TTAMdata_BuiltInFunctions As TTAMAnalysis

    ''' <summary>
    ''' Five stopwatches, indexed 0 to 4. Slot 0 spans the whole of MainRun, 1 the distribution
    ''' reset, 2 the reading of the case data, 3 the zone set-up and 4 the time stepping. MainRun
    ''' reports each one as a share of slot 0.
    ''' </summary>
    Private TTAMTimer(4) As TTAMTimers
    ''' <summary>
    ''' Set at the top of each step in MainTimeStep. It is True only on steps that are multiples of
    ''' TimeStepEgressInteger, and it gates the egress calculations, movement, dose, position
    ''' recording and interpolation within that step.
    ''' </summary>
    Private UpdateEgress As Boolean

    ''' <summary>
    ''' Sum of the initial zone populations set in InitaliseZones; MainRun zeroes it first and
    ''' WriteResults reports it.
    ''' </summary>
    Public TotalPeople As Long
    Public TotalPeopleToDraw As Long
    ''' <summary>
    ''' Count of people whose current zone is not outside. e_CalcCountCellPopulation recounts it
    ''' from zero on each egress step, and the run form displays it.
    ''' </summary>
    Public PopulationInModel As Long
    ''' <summary>
    ''' MainTimeStep sets this True and tests it at the start of every step, so anything that sets
    ''' it False while the loop yields through Application.DoEvents ends the time loop early.
    ''' MainRun clears it once the run finishes.
    ''' </summary>
    Public Running As Boolean

    ''' <summary>
    ''' StopLowRam sets it once the user agrees to continue, and MainRun resets it at the start of
    ''' each run.
    ''' </summary>
    Public CarryOnOK As Boolean ' Used to over-ride the lower ram warning when a case is too large for the user to handle.
    ''' <summary>
    ''' When True at the end of MainRun, the detection system is switched back on and the flag is
    ''' cleared, so the restore happens only once.
    ''' </summary>
    Public DetectionWasON As Boolean
    ''' <summary>
    ''' Latches once a detection condition is met. After that, e_CalcDetectionStrategy does nothing
    ''' further, so premovement and phased-egress adjustments are applied at most once per run.
    ''' MainRun resets it before the time loop.
    ''' </summary>
    Private Detected As Boolean

    ''' <summary>
    ''' Time values and result values for one chart series. frmG_Graph_Load sizes both to one slot
    ''' per smoke step, including step 0, and ShowGraph refills them for each zone before passing
    ''' them to the chart.
    ''' </summary>
    Public Xvals_A As Object
    Public Yvals_A As Object

    ''' <summary>
    ''' Pool of computed exit waypoint sets kept between runs. InitaliseZones searches and extends
    ''' it only when ReuseWaypointsFromOldRuns is on.
    ''' </summary>
    Public OldWaypoints As New List(Of Exits.Waypoints)

    ''' <summary>
    ''' Stopwatch built on My.Computer.Clock.TickCount, in milliseconds. Timing starts when the
    ''' object is constructed and ends when StopTimer is called, so StopTimer must run before the
    ''' Get methods give a meaningful span.
    ''' </summary>
    Private Class TTAMTimers

        Private t_Start As Integer
        Private t_Finish As Integer

        Public Sub New()
            t_Start = My.Computer.Clock.TickCount
        End Sub

        Public Sub StopTimer()
            t_Finish = My.Computer.Clock.TickCount
        End Sub

        ''' <summary>
        ''' Span in seconds with two decimals; for example, 1534 ms gives "1.53s".
        ''' </summary>
        Public Function GetTime() As String
            Return Format((t_Finish - t_Start) / 1000, "0.00") & "s"
        End Function

        Public Function GetInterval() As Integer
            Return (t_Finish - t_Start)
        End Function

        ''' <summary>
        ''' Share of OverallTime taken by this timer, with both values in milliseconds. For example,
        ''' 500 of 2000 gives " (25.00%)"; the leading space lets it follow GetTime directly.
        ''' </summary>
        Public Function GetPercentage(ByVal OverallTime As Integer) As String
            Dim outstr As String

            outstr = " ("
            outstr &= Format((t_Finish - t_Start) / OverallTime, "#0.00%")
            outstr &= ")"

            Return outstr
        End Function
    End Class

    ''' <summary>
    ''' Sort comparer for descending Rnd, so the zone with the largest random value comes first.
    ''' MainTimeStep sorts AllZones with it and then draws a new Rnd for each zone, which reshuffles
    ''' the processing order on every step.
    ''' </summary>
    Private Function CompareRnd(ByVal x As Zones, ByVal y As Zones) As Integer
        If x.Rnd < y.Rnd Then Return 1
        If x.Rnd > y.Rnd Then Return -1
        If x.Rnd = y.Rnd Then Return 0
    End Function

    ''' <summary>
    ''' Sort comparer for ascending Index. It restores the order numbered in InitaliseZones step 1
    ''' after MainTimeStep has shuffled AllZones. When two indexes are equal neither test returns,
    ''' and the function yields its default of 0.
    ''' </summary>
    Private Function OrginalOrder(ByVal x As Zones, ByVal y As Zones) As Integer
        If x.Index > y.Index Then Return 1
        If x.Index < y.Index Then Return -1
    End Function

    ''' <summary>
    ''' Runs one case from start to finish. When InputText is Nothing, only the distributions are
    ''' reset. CancelRun is tested only after loading and zone set-up, so a cancelled run still does
    ''' that work but skips the time loop and publishes no result. When aPopulationData is given, it
    ''' forces fatalities from a set time; Iteration is passed on to Load_Data.
    ''' </summary>
    Public Sub MainRun(ByVal Options As TTAMdataCls_00.cls_Options, _
                                    ByVal InputText() As String, _
                                    ByVal frmRun As frm_Run, _
                                    ByVal CancelRun As Boolean, _
                                    ByVal NotFullRender As Boolean, _
                                    ByVal ResetDistributions As Boolean, _
                                    ByVal KeepZoneExitData As Boolean, ByVal aPopulationData As mod_TTAMRun.ReturnPopulation, ByVal Costs As TTAMAnalysis.TenabilityCosts, ByVal UpdateGraphics As Boolean, ByVal Iteration As Integer)

        Dim ErrMsg As String

        ' Started first, so the overall time covers every later stage, including the distribution
        ' reset.
        TTAMTimer(0) = New TTAMTimers()

        Dim t_max, t_step As Single
        t_max = Options.Analysis.AnalysisTime
        t_step = Options.Analysis.TimeStepSmk
        TotalPeople = 0
        TotalPeopleToDraw = 0
        PopulationInModel = 0
        ' One progress tick per smoke time step; for example, 600 s at 0.5 s gives 1200.
        ' MainTimeStep sets the bar value to the current step.
        If Not frmRun Is Nothing Then frmRun.ProgressBar1.Maximum = CInt(t_max / t_step)
        CarryOnOK = False

        TTAMTimer(1) = New TTAMTimers()
        ' Distribution values are regenerated from the seed before the case is read, and this
        ' happens even when no input text is supplied.
        Sub_ResetDistributions(Options) : TTAMTimer(1).StopTimer()

        If Not InputText Is Nothing Then
            TTAMTimer(2) = New TTAMTimers()
            Dim TTAMdata As TTAMAnalysis = Load_Data(Options, InputText, False, Iteration)
            ' Costs are attached before the time loop so t_CalcCalculateTenability can add fire,
            ' smoke and interruption costs. When Costs is Nothing, no cost is summed.
            TTAMdata.Costs = Costs
            ' A failed load ends the run without a message and leaves TTAMdata_Result holding the
            ' previous case.
            If Not TTAMdata.LoadedOK1 Then
                Exit Sub
            End If
            TTAMTimer(2).StopTimer()

            TTAMTimer(3) = New TTAMTimers()
            ' An empty string means success. Any other text is the first problem found; it is
            ' reported through InitialisationError and the run is abandoned.
            ErrMsg = InitaliseZones(NotFullRender, Options, TTAMdata)
            If ErrMsg <> "" Then
                InitialisationError(ErrMsg, InputText, Options)
                Exit Sub
            End If
            TTAMTimer(3).StopTimer()
            If CancelRun Then Exit Sub


            ' Cleared here so that a detection trigger latched in an earlier run does not suppress
            ' detection in this one.
            Detected = False

            TTAMTimer(4) = New TTAMTimers()
            Call MainTimeStep(t_max, t_step, frmRun, Options, aPopulationData, TTAMdata)
            TTAMTimer(4).StopTimer()
            ' Tenability counts and costs are produced only for the TTAM and BuildingQRA
            ' application types; for other types, TTAMdata.Tenability is not assigned here.
            If My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.BuildingQRA Then

                TTAMdata.Tenability = t_CalcCalculateTenability(Options, TTAMdata)
            End If


            TTAMTimer(0).StopTimer()
            ' Stage timings are shown only when requested, and never for BuildingQRA. Each line
            ' gives seconds and the share of the overall time.
            If Options.General.ShowAnalysisTime And My.Application.Type <> AppType.BuildingQRA Then
                MsgBox("Setup & analysis time: " & vbCr &
                        vbCr & "Overall : " & TTAMTimer(0).GetTime() &
                        vbCr & "Loading distributions : " & TTAMTimer(1).GetTime() & TTAMTimer(1).GetPercentage(TTAMTimer(0).GetInterval()) &
                        vbCr & "Read case data : " & TTAMTimer(2).GetTime() & TTAMTimer(2).GetPercentage(TTAMTimer(0).GetInterval()) &
                        vbCr & "Initilise zones : " & TTAMTimer(3).GetTime & TTAMTimer(3).GetPercentage(TTAMTimer(0).GetInterval()) &
                        vbCr & "Analysis time : " & TTAMTimer(4).GetTime & TTAMTimer(4).GetPercentage(TTAMTimer(0).GetInterval()) &
                        vbCr, MsgBoxStyle.Information)
            End If

            ' Published before the graphics update, because ShowGraph and UpdateOutputTable read
            ' TTAMdata_Result rather than the local case.
            TTAMdata_Result = TTAMdata

            If UpdateGraphics Then
                'ADD GRAPH DATA SERIES
                With My.Application.frmMain
                    ' The time slider gets one position per smoke step, matching the step indexes
                    ' of the stored results.
                    .trk_Time.Maximum = CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)

                    ' Rebuilds the chart series for the selected zone and value and then fills
                    ' them. The table is rebuilt only while it is visible.
                    frmG_Graph_Load(.ChartTTAMResults, .cmb_ChartZones, .cmb_Values, Options, TTAMdata)
                    If .dataViewResults.Visible Then UpdateOutputTable(.dataViewResults, .cmb_ChartZones, Options)

                    ' Calls the DirectX reset handler directly so the 3D view is reset for the new
                    ' case.
                    My.Application.frmMain.DirectX_.OnResetDevice(My.Application.frmMain.DirectX_.device, New EventArgs())

                    ' The text box breaks lines at vbLf only under Mono; WriteResults ends its lines with vbCr.
                    .txt_Results.Text = Replace(WriteResults(Options, TTAMdata), vbCr, vbLf)

                End With

            End If


            ' Marks the run as finished, undoing the True set by MainTimeStep; a full garbage
            ' collection then reclaims memory after the run.
            Running = False
            GC.Collect()

            ' Restores the detection switch when DetectionWasON was set, then clears the flag.
            If DetectionWasON = True Then Options.Egress.DetectionSystem.isOn = True
            DetectionWasON = False
        End If
    End Sub

    ''' <summary>
    ''' Regenerates the sampled values of each egress distribution, and then of the FED
    ''' incapacitation and person height distributions. Each call receives Iterations - 1 and the
    ''' Monte setting, and the generators derive from the analysis seed, so the same seed and names
    ''' give the same values.
    ''' </summary>
    Private Sub Sub_ResetDistributions(ByVal Options As TTAMdataCls_00.cls_Options)
        ' Used directly only when the distribution list is empty; otherwise each distribution
        ' replaces it with its own seeded generator.
        Dim myrnd As New BuildingQRARandom.SharpNeatLib.Maths.FastRandom(Options.Analysis.Seed)
        Dim NameCharSum As Integer
        For Each dists As cls_Data.cls_Distribution_ In Options.Egress.Distributions
            For i = 0 To dists.Name.Length - 1
                NameCharSum += Asc(dists.Name(i))
            Next
            ' NameCharSum is not reset between distributions, so each seed adds the name character sums
            ' of all earlier distributions too. For example, with seed 10, names "A" then "B" get
            ' seeds 75 and 141, so reordering or renaming one distribution changes those after it.
            myrnd = New BuildingQRARandom.SharpNeatLib.Maths.FastRandom(Options.Analysis.Seed + NameCharSum)
            dists.CalculateDistributionValues(Options.Analysis.Iterations - 1, myrnd, Options.Analysis.Monte)
        Next

        ' These two draw from whichever generator was created last and continue its sequence after
        ' the last distribution's draws. Their values therefore change if the last distribution or
        ' the list changes. With no distributions, they use the plain analysis seed.
        Options.Tenability.FED_Incapacitation.CalculateDistributionValues(Options.Analysis.Iterations - 1, myrnd, Options.Analysis.Monte)
        Options.Egress.P_height.CalculateDistributionValues(Options.Analysis.Iterations - 1, myrnd, Options.Analysis.Monte)
    End Sub

    ''' <summary>
    ''' Reports a set-up failure. When the case file exists on disk, it appends the message, the
    ''' full input text and the options to the data file; it shows a message box unless the run is
    ''' automatic.
    ''' </summary>
    Private Sub InitialisationError(ByVal msgErr As String, ByVal InputText() As String, ByVal Options As TTAMdataCls_00.cls_Options)
        'WRITE TO LOG FILE
        If My.Computer.FileSystem.FileExists(My.Application.FileName) Then
            WriteDataFile("Input data error: " & msgErr, True)
            Dim outstr As String = ""
            ' Joins the input lines with line breaks so the logged text keeps its original layout.
            For Each inpt As String In InputText
                outstr &= inpt & vbNewLine
            Next

            WriteDataFile("TTAM text error:" & outstr, True)
            WriteDataFile("Options:" & Options.ToString, True)
        End If
        If Options.AutoRun = False Then
            MsgBox("Error in input data: " & msgErr, MsgBoxStyle.Exclamation)
        End If
    End Sub


    ''' <summary>
    ''' Builds everything the time loop needs, in dependent steps: area outlines, zone meshes, exit
    ''' and vent cells, zone cells, nearest cells to exits, exit waypoints, fires and initial
    ''' populations, then random processing keys and final checks. It returns "" on success, an
    ''' error message otherwise, and Nothing when no case is given. Any exception is caught and
    ''' turned into a message, so callers must test the return value rather than expect a throw.
    ''' </summary>
    Public Function InitaliseZones(ByVal NotFullRender As Boolean, _
                                   ByVal Options As TTAMdataCls_00.cls_Options,
                                   ByVal TTAMdata As TTAMAnalysis) As String

        Try
            If TTAMdata Is Nothing Then Return Nothing

            'STEP 1.  CREATE AREA BOUNDARIES
            Dim i As Integer
            ' Index is numbered from 1 in the loaded AllZones order. OrginalOrder uses it to
            ' restore this order after MainTimeStep has shuffled the array.
            For Each myZone In TTAMdata.AllZones
                myZone.z_InitializeArea(TTAMdata.AllAreas)
                i += 1
                myZone.Index = i
            Next

            'STEP 2.  CREATE ZONE MESH
            TotalPeople = 0
            For Each myZone In TTAMdata.AllZones
                With myZone
                    ' Outside zones get no mesh in this step and no exits or vents in step 3.
                    If Not .isOutside Then
                        myZone.z_InitiliseZoneMesh(TTAMdata.AllAreas, TTAMdata.AllZones)
                    End If
                End With
            Next


            'STEP 3.  CREATE EXIT CELLS FOR EACH EXIT IN ZONE
            For Each myZone In TTAMdata.AllZones
                With myZone
                    If Not .isOutside Then
                        ' These calls receive the whole zone list, and by this pass every inside
                        ' zone already has its mesh from step 2.
                        .z_InitializeExits(TTAMdata.AllExits, TTAMdata.AllZones, TTAMdata.AllAreas, NotFullRender, TTAMdata)
                        .z_InitializeVents(TTAMdata.AllVents, TTAMdata.AllZones, TTAMdata)
                    End If
                End With

            Next

            'STEP 4.  SET-UP CELLS FOR EACH ZONE

            For Each myzone In TTAMdata.AllZones
                ' Cells are set up for all zones, outside ones included.
                myzone.z_InitializeCells(NotFullRender, TTAMdata)
            Next

            'STEP 5.  WORK OUT NEAREST CELL TO THE EXITS
            For Each myZone In TTAMdata.AllZones
                For Each aExit In myZone.MyExits
                    ' Needs the cells from step 4, so this pass must stay after it.
                    aExit.SetNearestCellsToExit(myZone)
                Next
            Next

            'STEP 6 SET WAYPOINTS ACROSS AND AROUND EACH EXIT
            Dim MatchingWaypoint As Exits.Waypoints = Nothing
            Dim AllWaypoints As New List(Of Exits.Waypoints)
            ' When old runs are reused, AllWaypoints becomes the same list object as OldWaypoints,
            ' so waypoint sets added below accumulate across runs. Otherwise the list is new and
            ' is dropped when this function returns.
            If Options.Egress.ReuseWaypointsFromOldRuns Then
                AllWaypoints = OldWaypoints
            End If

            For Each myZone In TTAMdata.AllZones
                For Each anExit In myZone.MyExits

                    If Options.Egress.ReuseWaypoints Then
                        ' MatchingWaypoint is only reassigned when ReuseWaypoints is on; the test below
                        ' also requires it, so a stale match is never used.
                        MatchingWaypoint = SameWaypoints(AllWaypoints, myZone.MyArea, anExit)
                    End If

                    'COPY EXISTING WAYPOINTS OF PREVIOUSLY CALCULATED AREA IF EXISTS
                    If Not MatchingWaypoint Is Nothing And myZone.Type = Zones.ZoneType.Floor And Options.Egress.ReuseWaypoints Then
                        ' A cached match is copied only for floor zones; other zone types always
                        ' compute their waypoints afresh.
                        CopyWaypointData(myZone, anExit, MatchingWaypoint, Options, TTAMdata)
                    Else
                        '... calculate waypoints around the exit
                        anExit.SetExitWayPoints(myZone, TTAMdata)
                        ' Only floor-zone waypoint sets with fewer than 100000 cells are cached,
                        ' and only when reuse is on. Exit_ and Area are stamped on the set first,
                        ' because SameWaypoints compares exit names, positions and area outlines
                        ' through them.
                        If Options.Egress.ReuseWaypoints = True And anExit.Waypoint.AllCells.Count < 100000 And myZone.Type = Zones.ZoneType.Floor Then
                            '... add waypoints to pile
                            anExit.Waypoint.Exit_ = anExit
                            anExit.Waypoint.Area = myZone.MyArea
                            AllWaypoints.Add(anExit.Waypoint)
                        End If
                    End If

                Next
            Next

            'STEP 7.  INTITILIZE THE HRR DATA
            For Each myZone In TTAMdata.AllZones
                With myZone
                    ' Fires are set up before the exit check below, which reads MyHRR.
                    .z_InitializeHRR(TTAMdata.AllHRRs, TTAMdata)

                    'Set the initial population
                    If .InitialPopulation > .Area_Nett * .Density Then
                        ' The zone starts with the larger of its stated population and nett area
                        ' times density. For example, 50 m2 at 0.5 per m2 gives 25: a stated 10 is
                        ' raised to 25, a stated 40 stays 40, and TotalPeople grows by that
                        ' figure.
                        TotalPeople += .InitialPopulation
                    Else
                        TotalPeople += .Area_Nett * .Density
                        .InitialPopulation = .Area_Nett * .Density
                    End If

                    'CHECK EXITS FOR FIRE DANGER
                    If Not myZone.MyHRR Is Nothing Then
                        For Each anExit In myZone.MyExits
                            ' Each exit is checked against this zone's fire and may be marked
                            ' unavailable.
                            anExit.CheckExitFromFire(myZone.MyHRR)
                        Next

                        Dim hasAvailableExit As Boolean = False
                        For Each anExit In myZone.MyExits
                            If anExit.Available Then
                                hasAvailableExit = True
                                Exit For
                            End If
                        Next

                        ' If the fire has blocked every exit, the exits are sorted with
                        ' SortFurthestFromFire and the first one is made available again. A fire
                        ' zone with at least one exit is therefore never left with none available.
                        If hasAvailableExit = False Then
                            myZone.MyExits.Sort(AddressOf Exits.SortFurthestFromFire)
                            If myZone.MyExits.Count > 0 Then
                                myZone.MyExits.Item(0).Available = True
                            End If
                        End If

                    End If

                    'INITIALISE POPULATION - FOR EACH ZONE
                    Dim errMsg As String
                    ' Any population error stops set-up at this zone and names it in the returned
                    ' message; later zones are not processed.
                    errMsg = .z_InitializePopulation(TTAMdata)

                    If errMsg <> "" Then
                        Return "Error initalising population in zone: " & myZone.Name & ". Error is " & errMsg
                    End If


                End With
            Next


            'STEP 8 RANDOMISE THE ORDER ZONES ARE PROCCESSED IN
            For Each myZone In TTAMdata.AllZones
                For Each p In myZone.Population
                    ' Step 0 of each zone's population history is seeded with its initial
                    ' occupants.
                    myZone.Pop_t(0).Add(p)
                Next

                ' Gives each zone a first random key. MainTimeStep sorts on it before the first
                ' step and redraws it afterwards.
                myZone.Rnd = TTAMdata.TTAM_rnd.NextDouble
            Next

            'STEP 9. ... error traps
            For Each myZone In TTAMdata.AllZones
                ' These checks run after all set-up, and the first failing inside zone, in
                ' AllZones order, decides the message returned.
                With myZone
                    If Not .isOutside Then
                        If .AreaPolygon Is Nothing Then
                            Return (.Name & " has no area defined got it.")
                        End If
                        If .MyArea Is Nothing Then
                            Return (.Name & " has no area defined for it.")
                        End If
                        If .Area_Nett = 0 Then
                            Return (.Name & " has a zero area.  This is not permitted")
                        End If
                    End If
                End With
            Next

        Catch ex As Exception

            ' Turns any exception from the steps above into a message, so MainRun reports it
            ' through InitialisationError instead of failing.
            Return "Error could not initalise zones:  Error: " & ex.Message

        End Try

        Return ""
    End Function


    ''' <summary>
    ''' Runs on each egress step until a detector zone meets the configured trigger. The first
    ''' matching zone is taken in the current AllZones order, which MainTimeStep reshuffles each
    ''' step, so when several zones meet the trigger on the same step the chosen TriggerZone can
    ''' vary. Once detection fires, premovement can be extended for all zones, and phased egress
    ''' schedules floors from the trigger zone upward.
    ''' </summary>
    Private Sub e_CalcDetectionStrategy(ByVal Options As TTAMdataCls_00.cls_Options, _
                                        ByVal t As Integer,
                                        ByVal TTAMdata As TTAMAnalysis)
        'CHECK FOR DETECTION STRATEGY OF BUILDING
        Dim t_sec As Single = t * Options.Analysis.TimeStepSmk

        ' Steps 0 and 1 never trigger detection.
        If t <= 1 Then Exit Sub
        With Options.Egress.DetectionSystem
            If .isOn Then
                Dim TriggerZone As Zones = Nothing
                If Detected = False Then
                    For Each zs In TTAMdata.AllZones
                        If zs.hasDetector Then
                            With Options.Egress.DetectionSystem

                                ' Trigger rules by type. TimeDetection: simulated seconds past the
                                ' value. SmokeTemp: layer temperature at or above the value in
                                ' Celsius, converted by adding 273, so 57 C becomes 330 K.
                                ' SmokeVis: reflective-sign visibility at or below the value.
                                ' SprinklerActivation: the zone's sprinkler has activated and its
                                ' activation time has passed.
                                Select Case .DetectionType
                                    Case TTAMdataCls_00.cls_Options.cls_Egress.cls_Detection.DetectionMethod_.TimeDetection
                                        If t_sec > CDbl(.DetectionValue) Then Detected = True : TriggerZone = zs
                                    Case TTAMdataCls_00.cls_Options.cls_Egress.cls_Detection.DetectionMethod_.SmokeTemp
                                        If zs.smk_t.K >= CDbl(.DetectionValue) + 273 Then Detected = True : TriggerZone = zs
                                    Case TTAMdataCls_00.cls_Options.cls_Egress.cls_Detection.DetectionMethod_.SmokeVis
                                        If t > 1 Then
                                            If zs.smk_t.Vis_Ref <= CDbl(.DetectionValue) Then Detected = True : TriggerZone = zs
                                        End If
                                    Case TTAMdataCls_00.cls_Options.cls_Egress.cls_Detection.DetectionMethod_.SprinklerActivation
                                        If Not zs.MyHRR Is Nothing Then
                                            If t_sec > zs.MyHRR.Spk.SpkActivationTime And zs.MyHRR.Spk.Activated = True Then Detected = True : TriggerZone = zs
                                        End If
                                End Select

                            End With
                        End If
                        If Detected = True Then Exit For
                    Next

                    If Detected Then
                        ' Adds the detection time to each premovement time in zones not yet in
                        ' their premovement phase, and marks those zones. For example, detection
                        ' at 60 s turns a 30 s premovement into 90 s.
                        If .AddDetectionToPremovement = True Then
                            For Each aZone As Zones In TTAMdata.AllZones
                                If aZone.isPremovementPhase = False Then
                                    aZone.isPremovementPhase = True
                                    For Each p As Person In aZone.Population
                                        p.Egress.t_pre += t_sec
                                    Next
                                End If
                            Next

                        End If

                        ' Phased egress needs a trigger zone to know which floor starts first.
                        If .PhasedEgress.UsePhased = True And Not TriggerZone Is Nothing Then
                            'SORT FOOR BY HEIGHT
                            Dim sortFloor As New List(Of Zones)
                            For Each zone As Zones In TTAMdata.AllZones
                                If zone.Type = Zones.ZoneType.Floor And Not zone.isOutside Then
                                    sortFloor.Add(zone)
                                End If
                            Next
                            sortFloor.Sort(AddressOf RankHeight)

                            Dim numFloorEvacToStart As Integer = .PhasedEgress.Option1_FloorsPerEgress
                            For i As Integer = 0 To sortFloor.Count - 1
                                ' Floors from the trigger floor upward start in groups of
                                ' Option1_FloorsPerEgress, each group one Option1_DelayTime after
                                ' the previous one; then all floors below start together. Example:
                                ' six floors indexed 0 to 5, trigger on floor 2, two floors per
                                ' group, 30 s delay, detection at 60 s. Floors 2 and 3 start at 60
                                ' s, floors 4 and 5 at 90 s, and floors 1 and 0 at 120 s.
                                If sortFloor(i) Is TriggerZone Then
                                    'NOW LOOP THROUGH FLOORS AND STAGGER EGRESS
                                    For j As Integer = i To sortFloor.Count - 1 Step numFloorEvacToStart

                                        'EGRESS n FLOORS CONCURRANTLY
                                        For k As Integer = 0 To numFloorEvacToStart - 1
                                            If j + k <= sortFloor.Count - 1 Then
                                                LoadEgressTimes(sortFloor(j + k), t_sec, Options)
                                            Else
                                                ' When the last group is short, the delay is still
                                                ' added before leaving. The floors below therefore
                                                ' start one delay after the last group, just as when
                                                ' the groups divide evenly.
                                                t_sec += .PhasedEgress.Option1_DelayTime
                                                GoTo loopexit
                                            End If
                                        Next
                                        t_sec += .PhasedEgress.Option1_DelayTime  'ADD DELAY TIME BETWEEN STAGES
                                    Next
loopexit:
                                    'NOW LOOP BACK TOWARDS THE GROUND FLOOR - ALL TO START AT SAME TIME
                                    For j As Integer = i - 1 To 0 Step -1
                                        ' t_sec now holds the time after the last upward group.
                                        LoadEgressTimes(sortFloor(j), t_sec, Options)
                                    Next
                                    ' Only the trigger floor's position matters, so the search
                                    ' stops once it has been handled.
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Applies a phased start time to everyone in one zone. The time is added to each existing
    ''' premovement time when Option1_AddPremovement is on; otherwise it replaces it.
    ''' </summary>
    Private Sub LoadEgressTimes(ByVal aZone As Zones,
                                  ByVal EgressTime As Single,
                                  ByVal Options As TTAMdataCls_00.cls_Options)
        For Each p As Person In aZone.Population
            If Options.Egress.DetectionSystem.PhasedEgress.Option1_AddPremovement = True Then
                p.Egress.t_pre += EgressTime
            Else
                p.Egress.t_pre = EgressTime
            End If
        Next
    End Sub

    ''' <summary>
    ''' Comparer for ascending height by Position.Z, used to order floors for phased egress.
    ''' </summary>
    Private Function RankHeight(ByVal Zone_A As Zones, ByVal Zone_B As Zones) As Integer
        If Zone_A.Position.Z = Zone_B.Position.Z Then Return 0
        If Zone_A.Position.Z > Zone_B.Position.Z Then Return 1
        If Zone_A.Position.Z < Zone_B.Position.Z Then Return -1
    End Function


    ''' <summary>
    ''' Builds this exit's waypoint data by copying a cached set instead of computing it. A fresh
    ''' cell grid the size of the zone grid is created and linked to its neighbours. Each cell then
    ''' takes the cached direction, parent, random value and travel distance, and is tied to this
    ''' zone's cell. ExitTowardsCells and PerimeterCells are looked up again by X_Int and Y_Int in
    ''' the new grid, so those lists point at the new cells.
    ''' </summary>
    Private Sub CopyWaypointData(ByVal aZone As Zones, _
                                 ByVal anExit As Exits, _
                                 ByVal aWaypoint As Exits.Waypoints, _
                                 ByVal Options As TTAMdataCls_00.cls_Options,
                                 ByVal TTAMdata As TTAMAnalysis)
        ' The grid bounds follow aZone.Cells, so the i, j loops below index both grids alike.
        anExit.Waypoint.Cells = New ExitCell(UBound(aZone.Cells, 1), UBound(aZone.Cells, 2)) {}
        anExit.CreateAllCells_1a(aZone, TTAMdata)
        ExitCell.AddCellNeighbours_2(anExit.Waypoint.Cells, anExit.Waypoint.CellsWithFewNeighbours)

        With anExit.Waypoint
            For i As Integer = 0 To UBound(aZone.Cells, 1)
                For j As Integer = 0 To UBound(aZone.Cells, 2)
                    Dim SameCell As ExitCell = aWaypoint.Cells(i, j)
                    ' Grid positions with no zone cell are skipped.
                    If Not aZone.Cells(i, j) Is Nothing Then
                        .Cells(i, j).Direction = SameCell.Direction
                        For Each aCachedTowardsCell In SameCell.ExitTowardsCells
                            .Cells(i, j).ExitTowardsCells.Add(.Cells(aCachedTowardsCell.X_Int, aCachedTowardsCell.Y_Int))
                        Next
                        .Cells(i, j).Parent = SameCell.Parent
                        .Cells(i, j).Parent = SameCell.Parent
                        .Cells(i, j).rndValue = SameCell.rndValue
                        .Cells(i, j).TD = SameCell.TD
                        .Cells(i, j).myZoneCell = aZone.Cells(i, j)
                    End If
                Next
            Next
            ' Area and Exit_ are set just as for a computed waypoint set.
            .Area = aWaypoint.Area
            .Exit_ = anExit
            For Each aPerimeterCell In aWaypoint.PerimeterCells
                .PerimeterCells.Add(.Cells(aPerimeterCell.X_Int, aPerimeterCell.Y_Int))
            Next
            .PerimeterPoints = aWaypoint.PerimeterPoints
        End With

    End Sub

    ''' <summary>
    ''' Searches the cached waypoint sets one by one for one that fits this exit and area. A
    ''' candidate must pass four checks in turn: same exit and area names; same exit X and Y; area
    ''' outline points equal in order; and wall outlines equal, either both absent or equal point
    ''' for point. The first candidate to pass all four is returned; Nothing means no match.
    ''' </summary>
    Private Function SameWaypoints(ByVal Waypoints As List(Of Exits.Waypoints), _
                                   ByVal aArea As Areas,
                                   ByVal aExit As Exits) As Exits.Waypoints
        For Each aWaypoint In Waypoints
            For i As Integer = 0 To 3
                Select Case i
                    Case 0
                        ' Any failed check jumps to nextiteration, which moves on to the next
                        ' cached set.
                        If aExit.Name <> aWaypoint.Exit_.Name Then GoTo nextiteration
                        If aArea.Name <> aWaypoint.Area.Name Then GoTo nextiteration
                    Case 1
                        If aExit.Position.x <> aWaypoint.Exit_.Position.x Then GoTo nextiteration
                        If aExit.Position.y <> aWaypoint.Exit_.Position.y Then GoTo nextiteration
                    Case 2
                        For j As Integer = 0 To aArea.Coordinates.Count - 1
                            If j > aWaypoint.Area.Coordinates.Count - 1 Then GoTo nextiteration
                            If aArea.Coordinates(j).X <> aWaypoint.Area.Coordinates(j).X Then GoTo nextiteration
                            If aArea.Coordinates(j).Y <> aWaypoint.Area.Coordinates(j).Y Then GoTo nextiteration
                        Next
                    Case 3
                        If aArea.WallCoordinates Is Nothing And Not aWaypoint.Area.WallCoordinates Is Nothing Then GoTo nextiteration
                        If Not aArea.WallCoordinates Is Nothing And aWaypoint.Area.WallCoordinates Is Nothing Then GoTo nextiteration
                        ' Two areas without walls pass this check; if only one side lacks walls,
                        ' the check fails.
                        If aArea.WallCoordinates Is Nothing And aWaypoint.Area.WallCoordinates Is Nothing Then Exit Select

                        For j As Integer = 0 To aArea.WallCoordinates.Length - 1
                            If j > aWaypoint.Area.WallCoordinates.Length - 1 Then GoTo nextiteration
                            For k As Integer = 0 To aArea.WallCoordinates(j).Count - 1
                                If k > aWaypoint.Area.WallCoordinates(j).Count - 1 Then GoTo nextiteration
                                If aArea.WallCoordinates(j)(k).X <> aWaypoint.Area.WallCoordinates(j)(k).X Then GoTo nextiteration
                                If aArea.WallCoordinates(j)(k).Y <> aWaypoint.Area.WallCoordinates(j)(k).Y Then GoTo nextiteration
                            Next
                        Next
                End Select
            Next
            Return aWaypoint
' The label sits just before Next, so jumping here skips the Return and continues with the next
' candidate.
nextiteration:
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Advances the case from step 1 to t_max / t_step. On each step, the egress block runs only
    ''' when UpdateEgress is True. Then the smoke layer moves forward in every inside zone in random
    ''' order; people move, vents switch, lifts move, dose is added, positions are recorded, skipped
    ''' steps are filled, and the view is optionally rendered. After the loop, the stored paths are
    ''' smoothed. Any exception ends the loop with a message box, and MainRun then continues with
    ''' whatever steps were computed.
    ''' </summary>
    Public Sub MainTimeStep(ByVal t_max As Single, _
                            ByVal t_step As Single, _
                            ByVal frmrun As frm_Run, _
                            ByVal Options As TTAMdataCls_00.cls_Options,
                            ByVal aPopulationData As mod_TTAMRun.ReturnPopulation,
                            ByVal TTAMdata As TTAMAnalysis)

        ' Number of smoke steps between egress updates; it is also the offset back to the previous
        ' egress step.
        Dim t_egressINT = Options.Analysis.TimeStepEgressInteger

        Running = True
        Try
            ' Step 0 is the set-up state; for example, 600 s at 0.5 s runs steps 1 to 1200.
            For t As Integer = 1 To CInt(t_max / t_step)
                If Running = False Then Exit For

                ' Every 100 steps, free memory is checked and queued window events are processed,
                ' which keeps the form responsive during long runs.
                If Int(t / 100) = t / 100 Then
                    If StopLowRam(frmrun) Then
                        Exit For
                    End If
                    Application.DoEvents()
                End If

                If Not frmrun Is Nothing Then
                    frmrun.ProgressBar1.Value = t
                    frmrun.txtPeople.Text = PopulationInModel
                End If

                ' For example, with TimeStepEgressInteger 5, steps 5, 10, 15 and so on are egress
                ' steps, and the four steps between each pair are filled by interpolation.
                If Int(t / Options.Analysis.TimeStepEgressInteger) = t / Options.Analysis.TimeStepEgressInteger Then
                    'THIS STEP CALCULATES PURELY EGRESS, SO ONLY CALCULATE ONCE PER INTERVAL
                    UpdateEgress = True
                Else
                    UpdateEgress = False
                End If


                'Has everyone left the building.  If so then end the run.
                If UpdateEgress Then

                    ' Ends the run early once nobody is left inside alive.
                    If Options.Egress.StopAnalysisWhenAllOutside Then
                        If t_CalcCheckAllOutside() = True Then Exit For
                    End If

                    ' The order matters: forced fatalities first, then travel distances, cell
                    ' occupancy, cell density and direction, new route directions and detection.
                    ' Occupancy and route direction are computed for the previous egress step, the
                    ' one whose positions were last recorded; at step 10 with interval 5, that is
                    ' step 5.
                    e_CalcMaxTimeFatalities(aPopulationData, t, Options)
                    e_CalcTD(Options, t)
                    e_CalcCountCellPopulation(t - t_egressINT, Options, TTAMdata)
                    ' Relies on the cell lists that e_CalcCountCellPopulation has just filled.
                    e_CalcAvDirectionDensity(TTAMdata, t)
                    e_CalcDirection(t - t_egressINT, Options, TTAMdata)
                    e_CalcDetectionStrategy(Options, t, TTAMdata)

                End If

                ' Orders zones by descending random key. Each zone then gets a new key as it is
                ' processed, so the next step uses a different order and no zone is fixed in first
                ' place.
                Array.Sort(TTAMdata.AllZones, AddressOf CompareRnd)
                For Each myZone As Zones In TTAMdata.AllZones
                    If Not myZone.isOutside Then
                        With myZone
                            .Rnd = TTAMdata.TTAM_rnd.NextDouble
                            ' The smoke layer moves forward every step; people move only on egress
                            ' steps.
                            .s_LayerCalc(t)
                        End With

                        If myZone.NumPeople > 0 Then
                            If UpdateEgress Then
                                myZone.e_MovePeople(t, TTAMdata)
                            End If
                        End If

                        'SWITCH ON / OFF THE VENTS
                        For Each exts As Exits In myZone.MyExits
                            ' Vent switching is checked on every step, for each exit of the zone.
                            exts.SwitchOnOffVent(t)
                        Next

                        If myZone.LiftCar Then myZone.e_MoveLift(t)

                    End If
                Next


                'ADD DOSE....
                For Each myZone As Zones In TTAMdata.AllZones
                    If Not myZone.isOutside Then
                        With myZone
                            'ADD DOSE - ONCE PER INTERVAL
                            'always put  add Dose before e_RecordPersonLocation or people could walked through smoke and not get there dose!
                            If UpdateEgress Then
                                .t_AddDose(t)
                            End If
                            If UpdateEgress Then
                                .e_RecordPersonLocation(t, TTAMdata)
                            End If
                        End With
                    End If
                Next

                If UpdateEgress Then
                    ' Fills the steps between the previous egress step and this one, now that this
                    ' step's values are recorded.
                    UpdateEgressTimeInterval(t, t_egressINT, TTAMdata)
                End If

                If Not frmrun Is Nothing Then
                    If frmrun.chk_UpdateGraphics.Checked Then
                        'UPDATE ALL LAYERS FOR DIRECT-X
                        My.Application.frmMain.DirectX_.Rendering = False
                        ' Draws step t - 1 for all zones. The Rendering flag is held False while
                        ' Render runs and set True afterwards.
                        My.Application.frmMain.DirectX_.Render("(all zones)", t - 1)
                        My.Application.frmMain.DirectX_.Rendering = True
                    End If
                End If

            Next
            ' Leaves the renderer idle once the loop ends.
            If Not frmrun Is Nothing AndAlso frmrun.chk_UpdateGraphics.Checked Then My.Application.frmMain.DirectX_.Rendering = False


            ' Smoothing runs once, over the whole stored history, after the loop.
            CalcAvDirectionForPeople(t_max, t_step, Options)

        Catch ex As Exception
            MsgBox("An error has occured in the calculation, please check input data. Error Message: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Smooths each person's stored path in place after the run. The direction at step t becomes
    ''' the circular mean over steps t to t plus 5 seconds, and the position becomes the plain mean
    ''' over steps t to t plus 1 second; both windows stop at the last step. With a 0.5 s smoke
    ''' step, the windows span 11 and 3 steps. Circular means use sine and cosine sums, so headings
    ''' of 350 and 10 degrees average to 0 rather than 180.
    ''' </summary>
    Private Sub CalcAvDirectionForPeople(ByVal t_max As Single, ByVal t_step As Single,
                                         ByVal Options As TTAMdataCls_00.cls_Options)
        Dim SampleCount As Integer
        Dim DirWindowSteps As Integer = CInt(5 / Options.Analysis.TimeStepSmk)
        Dim PosWindowSteps As Integer = CInt(1 / Options.Analysis.TimeStepSmk)
        For Each p In TTAMAnalysis.People
            For t As Integer = 0 To CInt(t_max / t_step)
                Dim sinTotal, cosTotal As Single
                sinTotal = 0 : cosTotal = 0

                Dim AvX, AvY, AvZ As Single
                AvX = 0 : AvY = 0 : AvZ = 0
                Dim LeftFloorInWindow As Boolean = False
                For i As Integer = t To Math.Min(t + DirWindowSteps, CInt(t_max / t_step))
                    ' If the window reaches an outside or non-floor step, this step's direction is
                    ' left unchanged, so headings on stairs are not blended.
                    If p.t(i).Outside Or p.t(i).FloorType <> Zones.ZoneType.Floor Then
                        LeftFloorInWindow = True : Exit For
                    End If
                    sinTotal += Math.Sin(p.t(i).Direction)
                    cosTotal += Math.Cos(p.t(i).Direction)
                Next
                If LeftFloorInWindow = False Then
                    'Don't average around the stair corners, it is wrong
                    p.t(t).Direction = Math.Atan2(sinTotal, cosTotal)
                End If

                'Don't average around the stair corners, it is wrong
                LeftFloorInWindow = False
                SampleCount = 0
                ' Positions are averaged only over the leading run of floor steps. If step t
                ' itself is not on a floor, SampleCount stays 0 and the position is kept.
                For i As Integer = t To Math.Min(t + PosWindowSteps, CInt(t_max / t_step))
                    If p.t(i).Outside Or p.t(i).FloorType <> Zones.ZoneType.Floor Then
                        Exit For
                    End If
                    SampleCount += 1
                    AvX += p.t(i).Position.X
                    AvY += p.t(i).Position.Y
                    AvZ += p.t(i).Position.Z
                Next

                If SampleCount > 0 Then
                    p.t(t).Position.X = AvX / SampleCount
                    p.t(t).Position.Y = AvY / SampleCount
                    p.t(t).Position.Z = AvZ / SampleCount
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Fills the smoke steps skipped between two egress steps by straight-line interpolation from
    ''' PrevStep to CurrStep. For example, with interval 5 at t = 10, steps 6 to 9 take 1/5 to 4/5
    ''' of the change, so an X going from 2 to 7 gives 3, 4, 5 and 6. Incapacitation takes the
    ''' CurrStep value. With an interval of 1, the loops do nothing.
    ''' </summary>
    Private Sub UpdateEgressTimeInterval(ByVal t As Integer, ByVal t_egressINT As Integer, ByVal TTAMdata As TTAMAnalysis)

        'Egress interval happens only every t_egressInt, (i.e. only calc on t = 1, t_int etc)  So update data in the intermittant steps
        Dim PrevStep As Integer = t - t_egressINT 'previous step
        Dim CurrStep As Integer = t  'current  step

        For Each p1 In TTAMAnalysis.People
            ' Positions are interpolated only when the person is on a floor at both ends.
            ' Otherwise, they take the CurrStep position at every filled step, while direction and
            ' hazard still interpolate.
            If p1.t(PrevStep).ZoneType = Zones.ZoneType.Floor And p1.t(CurrStep).ZoneType = Zones.ZoneType.Floor Then

                'FOR EACH PERSON - ADD INTERMITANT POINTS
                For t_e As Integer = 1 To t_egressINT - 1
                    With p1
                        .t(PrevStep + t_e).Direction = p1.t(PrevStep).Direction + (p1.t(CurrStep).Direction - p1.t(PrevStep).Direction) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Hazard.CO_FED = p1.t(PrevStep).Hazard.CO_FED + (p1.t(CurrStep).Hazard.CO_FED - p1.t(PrevStep).Hazard.CO_FED) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Hazard.Rad = p1.t(PrevStep).Hazard.Rad + (p1.t(CurrStep).Hazard.Rad - p1.t(PrevStep).Hazard.Rad) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Incapcitated = p1.t(CurrStep).Incapcitated
                        .t(PrevStep + t_e).Position.X = p1.t(PrevStep).Position.X + (p1.t(CurrStep).Position.X - p1.t(PrevStep).Position.X) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Position.Y = p1.t(PrevStep).Position.Y + (p1.t(CurrStep).Position.Y - p1.t(PrevStep).Position.Y) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Position.Z = p1.t(PrevStep).Position.Z + (p1.t(CurrStep).Position.Z - p1.t(PrevStep).Position.Z) * (t_e / t_egressINT)
                    End With
                Next
                ' Copies step t into the last slot before the next egress step, when that slot
                ' lies within the array. The next egress step overwrites it by interpolation, so
                ' the copy remains only if no later egress step runs.
                If t + t_egressINT - 1 < UBound(p1.t) Then p1.t(t + t_egressINT - 1) = p1.t(t) 'The last 'intermittant' point at the end of the array - if the point doesn't already exists
            Else
                'FOR EACH PERSON - ADD INTERMITANT POINTS
                For t_e As Integer = 1 To t_egressINT - 1
                    With p1
                        .t(PrevStep + t_e).Direction = p1.t(PrevStep).Direction + (p1.t(CurrStep).Direction - p1.t(PrevStep).Direction) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Hazard.CO_FED = p1.t(PrevStep).Hazard.CO_FED + (p1.t(CurrStep).Hazard.CO_FED - p1.t(PrevStep).Hazard.CO_FED) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Hazard.Rad = p1.t(PrevStep).Hazard.Rad + (p1.t(CurrStep).Hazard.Rad - p1.t(PrevStep).Hazard.Rad) * (t_e / t_egressINT)
                        .t(PrevStep + t_e).Incapcitated = p1.t(CurrStep).Incapcitated
                        .t(PrevStep + t_e).Position.X = p1.t(CurrStep).Position.X
                        .t(PrevStep + t_e).Position.Y = p1.t(CurrStep).Position.Y
                        .t(PrevStep + t_e).Position.Z = p1.t(CurrStep).Position.Z
                    End With
                Next
                If t + t_egressINT - 1 < UBound(p1.t) Then p1.t(t + t_egressINT - 1) = p1.t(t) 'The last 'intermittant' point at the end of the array - if the point doesn't already exists
            End If
        Next

        ' Zone histories get the same treatment: density, population and queuing deltas are
        ' interpolated, and the population list is taken from CurrStep.
        For Each z In TTAMdata.AllZones
            With z
                'FOR EACH ZONE - ADD INTERMITANT POINTS
                For t_e As Integer = 1 To t_egressINT - 1
                    .DeltaD(PrevStep + t_e) = .DeltaD(PrevStep) + (.DeltaD(CurrStep) - .DeltaD(PrevStep)) * (t_e / t_egressINT)
                    .DeltaP(PrevStep + t_e) = .DeltaP(PrevStep) + (.DeltaP(CurrStep) - .DeltaP(PrevStep)) * (t_e / t_egressINT)
                    .DeltaQueuing(PrevStep + t_e) = .DeltaQueuing(PrevStep) + (.DeltaQueuing(CurrStep) - .DeltaQueuing(PrevStep)) * (t_e / t_egressINT)
                    .Pop_t(PrevStep + t_e) = .Pop_t(CurrStep)
                Next

                ' The extra test skips the copy when the interval is 1, where the target slot
                ' would be step t itself.
                If (t + t_egressINT - 1 < UBound(.DeltaD)) And (t + t_egressINT - 1 <> t) Then
                    .DeltaD(t + t_egressINT - 1) = .DeltaD(t)
                    .DeltaP(t + t_egressINT - 1) = .DeltaP(t)
                    .DeltaQueuing(t + t_egressINT - 1) = .DeltaQueuing(t)
                    .Pop_t(t + t_egressINT - 1) = .Pop_t(t)
                End If

            End With
        Next
    End Sub

    ''' <summary>
    ''' Forces deaths from a given time. Once simulated time reaches aPopulationData.Time, everyone
    ''' in the named zone (matched ignoring case) is marked incapacitated and fatal; when isZone is
    ''' False, everyone in the model is. The marking repeats on each later egress step, so people
    ''' who enter the named zone afterwards are marked too. For example, Time 300 with 0.5 s steps
    ''' applies from step 600.
    ''' </summary>
    Private Sub e_CalcMaxTimeFatalities(ByVal aPopulationData As mod_TTAMRun.ReturnPopulation,
                                        ByVal t As Integer,
                                        ByVal options As TTAMdataCls_00.cls_Options)
        If aPopulationData Is Nothing Then Exit Sub

        If t * options.Analysis.TimeStepSmk < aPopulationData.Time Then Exit Sub

        For Each p1 In TTAMAnalysis.People
            With p1
                If aPopulationData.isZone Then
                    If UCase(.Egress.CurrentZone.Name) = UCase(aPopulationData.ZoneName) Then
                        .Tenability.Incapacitated = True
                        .Tenability.Fatal = True
                    End If
                Else
                    .Tenability.Incapacitated = True
                    .Tenability.Fatal = True
                End If

            End With
        Next


    End Sub


    ''' <summary>
    ''' Rebuilds which people stand in which cell for step t. All cell people lists and main-loop
    ''' lists are cleared first. Each person in a floor zone with exits is then placed in the cell
    ''' found by truncating the offset from the zone origin, clamped to the grid; for example, X
    ''' 12.7 in a zone at X 10 gives column 2. A person with no zone cell there, or whose placement
    ''' throws, is handed to e_CalcGetClosetWaypoint instead.
    ''' </summary>
    Private Sub e_CalcCountCellPopulation(ByVal t As Integer, _
                                          ByVal Options As TTAMdataCls_00.cls_Options,
                                          ByVal TTAMdata As TTAMAnalysis)
        Dim xIndex, yIndex As Integer

        For Each myZone In TTAMdata.AllZones
            If myZone.isOutside = False Then
                For Each aCell As ZoneCell In myZone.AllCells
                    aCell.People.Clear()
                    aCell.InMainLoop = False
                Next
                myZone.AllCellsInMainLoop.Clear()

                For Each anExit In myZone.MyExits
                    anExit.Waypoint.AllCellsInMainLoop.Clear()
                Next
            End If
        Next

        ' Counted afresh on each call: every person whose current zone is not outside.
        PopulationInModel = 0
        For Each p1 In TTAMAnalysis.People
            With p1
                Try
                    If Not .Egress.CurrentZone.isOutside Then PopulationInModel += 1
                    If p1.Egress.CurrentZone.Type = Zones.ZoneType.Floor And p1.Egress.CurrentZone.MyExits.Count > 0 Then
                        If .Egress.CurrentZone.isOutside = False And Not .Egress.CurrentZone.FeederZone Then
                            xIndex = CInt(Int(.Egress.Position.X - .Egress.CurrentZone.Position.X + 0.0F))
                            yIndex = CInt(Int(.Egress.Position.Y - .Egress.CurrentZone.Position.Y + 0.0F))
                            If xIndex < 0 Then xIndex = 0
                            If yIndex < 0 Then yIndex = 0
                            If xIndex > UBound(.Egress.ExitTowards.Waypoint.Cells, 1) Then xIndex = UBound(.Egress.ExitTowards.Waypoint.Cells, 1)
                            If yIndex > UBound(.Egress.ExitTowards.Waypoint.Cells, 2) Then yIndex = UBound(.Egress.ExitTowards.Waypoint.Cells, 2)
                            If Not .Egress.CurrentZone.Cells(xIndex, yIndex) Is Nothing And Not .Egress.ExitTowards Is Nothing Then
                                .Egress.CurrentExitCell = .Egress.ExitTowards.Waypoint.Cells(xIndex, yIndex)
                                .Egress.CurrentExitCell.myZoneCell.People.Add(p1)
                                ' The InMainLoop flag adds each zone cell to AllCellsInMainLoop
                                ' once, without searching the list; the waypoint list below uses
                                ' Contains for the same purpose.
                                If .Egress.CurrentExitCell.myZoneCell.InMainLoop = False Then
                                    .Egress.CurrentExitCell.myZoneCell.ParentZone.AllCellsInMainLoop.Add(.Egress.CurrentExitCell.myZoneCell)
                                    .Egress.CurrentExitCell.myZoneCell.InMainLoop = True
                                End If

                                If .Egress.ExitTowards.Waypoint.AllCellsInMainLoop.Contains(.Egress.CurrentExitCell) = False Then
                                    .Egress.ExitTowards.Waypoint.AllCellsInMainLoop.Add(.Egress.CurrentExitCell)
                                End If
                            Else
                                e_CalcGetClosetWaypoint(p1, t)
                                If .Egress.ExitTowards.Waypoint.AllCellsInMainLoop.Contains(.Egress.CurrentExitCell) = False Then
                                    .Egress.ExitTowards.Waypoint.AllCellsInMainLoop.Add(.Egress.CurrentExitCell)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    e_CalcGetClosetWaypoint(p1, t)
                    If .Egress.ExitTowards.Waypoint.AllCellsInMainLoop.Contains(.Egress.CurrentExitCell) = False Then
                        .Egress.ExitTowards.Waypoint.AllCellsInMainLoop.Add(.Egress.CurrentExitCell)
                    End If
                End Try
            End With
        Next
    End Sub


    ''' <summary>
    ''' Works on each occupied inside floor or ramp zone that is not a feeder zone. It resets cell
    ''' densities, then, for the occupied cells listed by e_CalcCountCellPopulation, works out the
    ''' circular mean heading of the occupants' exit cells and their mean speed, travel distance and
    ''' exit choice. Cells outside the main loop stay at density 0.
    ''' </summary>
    Private Sub e_CalcAvDirectionDensity(ByVal TTAMdata As TTAMAnalysis, Optional ByVal t As Integer = 0)
        For Each MyZone In TTAMdata.AllZones
            With MyZone
                If .NumPeople > 0 And Not .isOutside And (.Type = Zones.ZoneType.Floor Or .Type = Zones.ZoneType.Ramp) And MyZone.FeederZone = False Then
                    For Each aCell In .AllCells
                        aCell.Density = 0
                    Next

                    For Each aCell In .AllCellsInMainLoop
                        Dim sin_Total As Single = 0
                        Dim cos_Total As Single = 0
                        Dim TotalDistancee As Single = 0
                        Dim TotalExitChoice As Integer = 0
                        Dim TotalSpeed As Single = 0
                        ' Travel distance and exit choice are summed only for people with an exit
                        ' target, but the averages divide by the full head count.
                        For Each p As Person In aCell.People
                            TotalSpeed += p.Egress.TravelSpeed
                            sin_Total += Math.Sin(p.Egress.CurrentExitCell.Direction)
                            cos_Total += Math.Cos(p.Egress.CurrentExitCell.Direction)
                            If Not p.Egress.ExitTowards Is Nothing Then
                                TotalDistancee += p.Egress.TD
                                TotalExitChoice += p.Egress.ExitTypeInt

                            End If
                        Next

                        If aCell.People.Count > 0 Then
                            aCell.AverageDirection = Math.Atan2(sin_Total, cos_Total)
                            aCell.AverageSpeed = TotalSpeed / aCell.People.Count
                            aCell.AverageTD = TotalDistancee / aCell.People.Count
                            aCell.AverageExitChoice = TotalExitChoice / aCell.People.Count
                        Else
                            ' Fixed values given to a cell that has nobody in it.
                            aCell.AverageDirection = -100
                            aCell.AverageSpeed = 100
                            aCell.AverageTD = 100
                            aCell.AverageExitChoice = 0
                        End If

                        Dim CountedCells As Single = 1
                        Dim Density As Single = aCell.People.Count
                        For Each AdjCell In aCell.NeighbouringCells
                            If AdjCell.People.Count > 0 Then
                                CountedCells += 1
                                Density += AdjCell.People.Count
                            End If
                        Next

                        ' Density is the mean head count over the cell and its occupied
                        ' neighbours. For example, 3 here, with neighbours holding 1 and 2 and the
                        ' rest empty, gives (3+1+2)/3 = 2; empty neighbours do not dilute it.
                        aCell.Density = Density / CountedCells  'simple(ish Method)
                    Next

                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Recomputes each exit's weighted angle in occupied inside floor zones. This happens only on
    ''' steps that are multiples of the larger of UpdateWaypoint and the egress interval, or on step
    ''' 1; for example, UpdateWaypoint 10 with interval 5 refreshes every 10 steps. MainTimeStep
    ''' passes the previous egress step, so the first call uses t = 0, which passes the test.
    ''' </summary>
    Private Sub e_CalcDirection(ByVal t As Integer, _
                                ByVal Options As TTAMdataCls_00.cls_Options,
                                ByVal TTAMdata As TTAMAnalysis)
        If Int(t / Math.Max(Options.Egress.UpdateWaypoint, Options.Analysis.TimeStepEgressInteger)) = t / Math.Max(Options.Egress.UpdateWaypoint, Options.Analysis.TimeStepEgressInteger) Or t = 1 Then

            For Each myZone In TTAMdata.AllZones
                With myZone
                    If .NumPeople > 0 And Not .isOutside And .Type = Zones.ZoneType.Floor Then
                        For Each anExit In myZone.MyExits
                            anExit.CalcWeightedAngle(t, TTAMdata)
                        Next
                    End If
                End With
            Next

        End If
    End Sub

    ''' <summary>
    ''' For each person inside, adds one egress interval to their time in zone (for example, 0.5 s
    ''' times 5 = 2.5 s), clears Moved, and records Outside and the zone type for step t. It then
    ''' sets TD to the distance from the person's step t - 1 position to the nearest point of their
    ''' target exit, found by projecting onto the exit line and clamping to the range 0 to Width
    ''' along it.
    ''' </summary>
    Private Sub e_CalcTD(ByVal Options As TTAMdataCls_00.cls_Options, ByVal t As Integer)


        Dim TimeIncrease As Single = Options.Analysis.TimeStepSmk * Options.Analysis.TimeStepEgressInteger
        For Each p1 In TTAMAnalysis.People
            With p1

                If Not .Egress.CurrentZone.isOutside Then
                    .Egress.TimeInZone += TimeIncrease
                    .Egress.Moved = False
                    p1.t(t).Outside = .Egress.isOutside
                    p1.t(t).FloorType = .Egress.CurrentZone.Type
                    If Not .Egress.ExitTowards Is Nothing Then
                        Dim P1X, P2X, P1Y, P2Y, O, AngTo, HIT, F As Single
                        P1X = .Egress.ExitTowards.Position.x
                        P2X = .Egress.Position.X
                        P1Y = .Egress.ExitTowards.Position.y
                        P2Y = .Egress.Position.Y
                        'Calculate Hippotenours:
                        HIT = Distance(P1X, P2X, P1Y, P2Y, 0, 0)
                        ' O is the bearing from the exit origin to the person, measured from the Y
                        ' axis; F is the perpendicular distance to the exit line, and A the
                        ' distance along it. For example, with the exit at (0,0), orientation 0
                        ' and width 2, and the person at (1,1.5): HIT is 1.80, F 1.0, A 1.5, and
                        ' the nearest point (0,1.5), so TD is 1.0 when heights match and the step
                        ' t - 1 position equals the current one.
                        O = Math.Atan2(P2X - P1X, P2Y - P1Y)
                        AngTo = .Egress.ExitTowards.Orintation - O
                        F = Math.Abs(HIT * Math.Sin(AngTo))
                        Dim A As Single = (HIT ^ 2 - F ^ 2) ^ 0.5
                        If A < 0 Then A = 0
                        If A > .Egress.ExitTowards.Width Then A = .Egress.ExitTowards.Width
                        ' The nearest point lies along the exit's orientation from its origin, at
                        ' the clamped distance A.
                        Dim Nx As Single = .Egress.ExitTowards.Position.x + Math.Sin(.Egress.ExitTowards.Orintation) * A
                        Dim Ny As Single = .Egress.ExitTowards.Position.y + Math.Cos(.Egress.ExitTowards.Orintation) * A
                        .Egress.TD = Distance(Nx, p1.t(t - 1).Position.X, Ny, p1.t(t - 1).Position.Y, .Egress.ExitTowards.Position.z, p1.t(t - 1).Position.Z)
                    Else
                        .Egress.TD = 0
                    End If

                    ' A NaN distance, such as one from the square root of a tiny negative
                    ' difference in A, is replaced by 0.
                    If Single.IsNaN(.Egress.TD) Then .Egress.TD = 0
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Euclidean distance between two points. The arguments come in pairs per axis (X0, X1, Y0, Y1,
    ''' Z0, Z1), not per point, so the first point is (X0, Y0, Z0).
    ''' </summary>
    Public Function Distance(ByVal X0 As Single, ByVal X1 As Single, _
                             ByVal Y0 As Single, ByVal Y1 As Single, _
                             ByVal Z0 As Single, ByVal Z1 As Single) As Single


        Dim XYZ0, XYZ1 As Microsoft.DirectX.Vector3
        XYZ0 = New Microsoft.DirectX.Vector3(X0, Y0, Z0)
        XYZ1 = New Microsoft.DirectX.Vector3(X1, Y1, Z1)

        Return Microsoft.DirectX.Vector3.Length(Microsoft.DirectX.Vector3.Subtract(XYZ0, XYZ1))


    End Function

    ''' <summary>
    ''' True when every person is outside or dead; it is also True when there are no people.
    ''' </summary>
    Private Function t_CalcCheckAllOutside() As Boolean
        For Each p1 In TTAMAnalysis.People
            If Not p1.Egress.CurrentZone.isOutside _
                    And Not p1.Tenability.Fatal Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Counts people into three exclusive classes, tested in this order: low visibility only
    ''' (neither incapacitated nor fatal), incapacitated but not fatal, and fatal. Equivalent
    ''' fatalities weight the counts; for example, 10 low-visibility people at 0.01, 2 incapacitated
    ''' at 0.1 and 1 fatal at 1 give 1.3. When costs are present, each floor zone adds fire cost by
    ''' its peak fire area, and smoke cost by its gross area if the layer fell below the zone
    ''' height; one business interruption sum is then added.
    ''' </summary>
    Public Function t_CalcCalculateTenability(ByVal Options As TTAMdataCls_00.cls_Options,
                                              ByVal TTAMdata As TTAMAnalysis) As TTAMAnalysis.TenabilityData
        Dim tenability As New TTAMAnalysis.TenabilityData

        For Each p In TTAMAnalysis.People
            With p
                If .Tenability.WalkedThroughLowVisSmk = True And .Tenability.Incapacitated = False And .Tenability.Fatal = False Then
                    tenability.NumLowVis += 1
                ElseIf .Tenability.Incapacitated = True And .Tenability.Fatal = False Then
                    tenability.NumIncapacitated += 1
                ElseIf .Tenability.Fatal = True Then
                    tenability.NumFatal += 1
                End If
            End With
        Next

        tenability.EquivalentFatalities = tenability.NumLowVis * Options.Tenability.EquivalentFatality_Minor +
            tenability.NumIncapacitated * Options.Tenability.EquivalentFatality_Major +
            tenability.NumFatal * Options.Tenability.EquivalentFatality_Fatal

        'report on losses
        If Not TTAMdata.Costs Is Nothing Then
            For Each aZone In TTAMdata.AllZones
                If aZone.Type = Zones.ZoneType.Floor Then
                    If Not aZone.MyHRR Is Nothing Then
                        tenability.TotalCost += (aZone.MyHRR.m2_MaxOverTime * TTAMdata.Costs.CostFireUnitArea)
                    End If

                    If aZone.LowestLayerDepth < aZone.Height Then
                        tenability.TotalCost += (aZone.Area_Gross * TTAMdata.Costs.CostSmokeUnitArea)
                    End If
                End If
            Next
            tenability.TotalCost += TTAMdata.Costs.BusinessInteruption
        End If

        Return tenability
    End Function


    ''' <summary>
    ''' Builds the plain-text summary and refills the zone pickers on the main form. AllZones is
    ''' first put back in Index order, which also undoes the shuffle from the time loop. Only inside
    ''' zones flagged Manual are listed and offered in the pickers, after the "(all zones)" entry.
    ''' Stair groups get a travel distance section, and a net smoke mass total closes the text;
    ''' lines end with vbCr.
    ''' </summary>
    Public Function WriteResults(ByVal Options As TTAMdataCls_00.cls_Options, ByVal TTAMdata As TTAMAnalysis) As String
        Dim TotalSmokeMass, tot_Volume, TotalTD As Single
        Dim Values As String = ""
        'Create output log
        Array.Sort(TTAMdata.AllZones, AddressOf OrginalOrder)
        My.Application.frmMain.cmb_GraphicZones.Items.Clear()
        My.Application.frmMain.cmb_GraphicZones.Items.Add("(all zones)")
        My.Application.frmMain.cmb_ChartZones.Items.Clear()
        My.Application.frmMain.cmb_ChartZones.Items.Add("(all zones)")
        If My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSEA Or _
                                          My.Application.Type = AppType.BuildingQRA Then
            ' Population comes from TotalPeople, as summed in InitaliseZones.
            Values &= "Population: " & TotalPeople & vbCr & vbCr
        End If

        If My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.BuildingQRA Then
            With Options
                Values = Values & "Equivalent Fatalities (minor/" & .Tenability.EquivalentFatality_Minor & _
                         " + major/" & .Tenability.EquivalentFatality_Major & _
                         " + fatal/" & .Tenability.EquivalentFatality_Fatal & _
                         ") = " & TTAMdata.Tenability.EquivalentFatalities & " Persons " & vbCr & vbCr
            End With
            Values &= "- Minor injuries (vis. smoke only) = " & TTAMdata.Tenability.NumLowVis & vbCr
            Values &= "- Major injuries (incap. only) = " & TTAMdata.Tenability.NumIncapacitated & vbCr
            Values &= "- Fatalities (lethal dose only) = " & TTAMdata.Tenability.NumFatal & vbCr & vbCr
        End If


        For Each myZone As Zones In TTAMdata.AllZones
            If myZone.isOutside = False And myZone.Manual Then
                With myZone
                    If Not .Name Is Nothing Then
                        My.Application.frmMain.cmb_ChartZones.Items.Add(.Name)
                        My.Application.frmMain.cmb_GraphicZones.Items.Add(.Name)

                        Values &= "Name = " & .Name & vbCr
                        For j As Integer = 1 To 7
                            Select Case j
                                ' VB evaluates "1 And (test)" bitwise. True is -1, so it leaves 1
                                ' and the case matches j = 1. False gives 0, which no j in 1 to 7
                                ' matches, so the line is skipped for other application types.
                                ' Cases 3 to 7 below use the same idiom.
                                Case 1 And (My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSEA Or My.Application.Type = AppType.BuildingQRA)
                                    Values &= "- Initial Population = " & .InitialPopulation & vbCr

                                ' Areas are reported for every application type, since this case
                                ' has no guard.
                                Case 2
                                    Values &= "- Nett Area = " & Format(.Area_Nett, "#.00") & " m2" & vbCr
                                    Values &= "- Total Area = " & Format(.Area_Gross, "#.00") & " m2" & vbCr
                                Case 3 And (My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSEA Or My.Application.Type = AppType.BuildingQRA)
                                    ' An EmptyTime of 0 or less is shown as n/a.
                                    If .EmptyTime > 0 Then
                                        Values &= "- Empty time = " & .EmptyTime & " sec" & vbCr
                                    Else
                                        Values &= "- Empty time = n/a" & vbCr
                                    End If

                                Case 4 And (My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSEA Or My.Application.Type = AppType.BuildingQRA)
                                    Values &= "- Number of exits = " & .MyExits.Count & vbCr


                                Case 5 And (My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSAM Or My.Application.Type = AppType.BuildingQRA)
                                    If Not .MyHRR Is Nothing Then
                                        With .MyHRR
                                            ' Flashover, burning regime and peak burn rate are
                                            ' reported only if the fire flashed over; sprinkler
                                            ' status is reported only when sprinklers are
                                            ' available.
                                            If .FlashedOver Then
                                                Values &= "- Auto. Flashover =" & .FlashedOverTime
                                                If .VentilationCtled Then
                                                    Values &= ", Ventilation controlled"
                                                Else
                                                    Values &= ", Fuelbed controlled"
                                                End If
                                                Values &= ", Maximum mass burn rate (kg/s) =" & .MaxBurnRate & vbCr

                                            End If
                                            If .Spk.Availible Then
                                                If .Spk.Activated Then
                                                    Values &= "- Sprinkler on time (sec) = " & Format(.Spk.SpkActivationTime, "0.00") & vbCr
                                                Else
                                                    Values &= "- Sprinklers did not activate" & vbCr
                                                End If
                                            End If
                                        End With
                                    End If


                                Case 6 And (My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSAM Or My.Application.Type = AppType.BuildingQRA)
                                    'report smoke temperature has gone above ambient
                                    Dim MaxAveSmkTemp As Single = 0
                                    ' Peak layer temperature in Celsius, reported only when it is
                                    ' above ambient; because the peak starts at 0, values below
                                    ' zero are ignored.
                                    For i As Integer = 0 To UBound(.smk)
                                        Dim SmokeTempC = .smk(i).K - 273
                                        If SmokeTempC > MaxAveSmkTemp Then MaxAveSmkTemp = SmokeTempC
                                    Next
                                    If MaxAveSmkTemp > Options.Smoke.T_amb Then
                                        Values &= "- Maximum smoke temp (C) = " & Format(MaxAveSmkTemp, "0.00") & vbCr
                                    End If
                                    For i As Integer = 0 To UBound(.smk)
                                        ' Reports the first time each threshold is passed: 333,
                                        ' 373 and 473 K are 60, 100 and 200 C after subtracting
                                        ' 273. The time is the index times the smoke step; for
                                        ' example, index 240 at 0.5 s gives 120 sec.
                                        If .smk(i).K > 333 Then Values &= "- Temperature exceeds 60C @ " & Format(i * Options.Analysis.TimeStepSmk, "0.##") & " sec" & vbCr : Exit For
                                    Next
                                    For i As Integer = 0 To UBound(.smk)
                                        If .smk(i).K > 373 Then Values &= "- Temperature exceeds 100C @ " & Format(i * Options.Analysis.TimeStepSmk, "0.##") & " sec" & vbCr : Exit For
                                    Next
                                    For i As Integer = 0 To UBound(.smk)
                                        If .smk(i).K > 473 Then Values &= "- Temperature exceeds 200C @ " & Format(i * Options.Analysis.TimeStepSmk, "0.##") & " sec" & vbCr : Exit For
                                    Next

                                Case 7 And (My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSAM Or My.Application.Type = AppType.BuildingQRA)
                                    For i As Integer = 0 To UBound(.smk)
                                        ' Reports the first step at which reflective-sign
                                        ' visibility drops under 10 m, and the first at which the
                                        ' layer height drops under 2.1 m.
                                        If .smk(i).Vis_Ref < 10 Then Values &= "Visibility less than 10m @ " & Format(i * Options.Analysis.TimeStepSmk, "0.##") & " sec" & vbCr : Exit For
                                    Next
                                    For i As Integer = 0 To UBound(.smk)
                                        If .smk(i).m < 2.1 Then Values &= "layer less than 2.1m @ " & Format(i * Options.Analysis.TimeStepSmk, "0.##") & " sec" & vbCr : Exit For
                                    Next
                            End Select
                        Next

                    End If

                    Values &= vbCr

                End With
            End If
            ' Summed over all zones, outside ones included, not just the listed ones.
            If My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSAM Or My.Application.Type = AppType.BuildingQRA Then TotalSmokeMass += myZone.smk_t.kg_smoke
        Next
        Dim AddZonesChecked As New List(Of String)
        For Each aZone As Zones In TTAMdata.AllZones
            ' Stairs are grouped by name minus its last three characters. For each new group, the
            ' travel distances of all zones sharing that base are summed, the last one found is
            ' subtracted, and 2 is added; for example, base S1 with zones of 4, 4 and 5 m gives 13
            ' - 5 + 2 = 10 m.
            If aZone.Type = Zones.ZoneType.Stair Then
                TotalTD = 0 : Dim TD As Single = 0
                Dim StairBaseName As String = Left(aZone.Name, aZone.Name.Length - 3)
                ' AddZonesChecked stops a group from being reported once for each of its stair
                ' zones.
                If Not AddZonesChecked.Contains(StairBaseName) Then
                    AddZonesChecked.Add(StairBaseName)
                    For Each aZone_ As Zones In TTAMdata.AllZones
                        If Left(aZone_.Name, Math.Max(aZone_.Name.Length - 3, 0)) = StairBaseName Then
                            TotalTD += aZone_.TravelDistance
                            TD = aZone_.TravelDistance
                        End If
                    Next

                    TotalTD = TotalTD - TD + 2
                    With aZone
                        Values &= "Name = " & StairBaseName & vbCr
                        Values &= "- TD = " & Format(TotalTD, "#.00") & " m" & vbCr
                    End With
                End If
            End If
        Next

        Values &= vbCr

        If My.Application.Type = AppType.TTAM Or My.Application.Type = AppType.TSAM Or My.Application.Type = AppType.BuildingQRA Then Values &= "Net mass difference (kg) = " & Format(TotalSmokeMass, "0.00") & vbCr
        ' Selects "(all zones)" in both pickers.
        My.Application.frmMain.cmb_ChartZones.SelectedIndex = 0
        My.Application.frmMain.cmb_GraphicZones.SelectedIndex = 0

        Return Values
    End Function

    ''' <summary>
    ''' Writes a comma-separated history next to the case file. The header names each zone three
    ''' times, for layer height (m), temperature (C) and plume mass (kg/s); then comes one row per
    ''' smoke step from step 1, with the time in seconds first. The file name replaces the last four
    ''' characters of the case path with "txt", and an existing file is overwritten.
    ''' </summary>
    Private Sub WriteToDisk(ByVal Options As TTAMdataCls_00.cls_Options, ByVal TTAMdata As TTAMAnalysis)
        'WRITE TO DISK
        If IO.Directory.Exists(My.Application.FileName.Substring(0, My.Application.FileName.LastIndexOf("\"))) Then
            Dim filenname As String = Left(My.Application.FileName, Len(My.Application.FileName) - 4) & "txt"
            Dim SW As New IO.StreamWriter(filenname, False)
            Dim outstr As String = "Time (sec) "

            For Each Zone In TTAMdata.AllZones
                outstr &= "," & Zone.Name & "(m)"
            Next
            For Each Zone In TTAMdata.AllZones
                outstr &= "," & Zone.Name & "(C)"
            Next
            For Each Zone In TTAMdata.AllZones
                outstr &= "," & Zone.Name & "(kg/s)"
            Next
            SW.WriteLine(outstr)
            For t As Integer = 1 To CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
                outstr = CStr(t * Options.Analysis.TimeStepSmk)
                For Each zone In TTAMdata.AllZones
                    outstr &= "," & CStr(zone.smk(t).m)
                Next
                For Each zone In TTAMdata.AllZones
                    outstr &= "," & CStr(zone.smk(t).K - 273)
                Next
                For Each zone In TTAMdata.AllZones
                    outstr &= "," & CStr(zone.smk(t).Plu_mass)
                Next
                SW.WriteLine(outstr)
            Next
            SW.Close()
        End If
    End Sub

    ''' <summary>
    ''' Guards the time loop against low memory. With no run form, or after the user has chosen to
    ''' continue, it never stops the run. Otherwise it shows total, available and percentage memory
    ''' on the form; when under 1% is available, it asks the user. No returns True and ends the
    ''' loop; Yes sets CarryOnOK, so the prompt does not appear again this run.
    ''' </summary>
    Private Function StopLowRam(ByVal frmRun As frm_Run) As Boolean
        If frmRun Is Nothing Then Return False
        If CarryOnOK = True Then Return False


        'CHECK THERE'S ENOUGH RAM
        Dim Total_RAM, Av_RAM, PerCentAvRam As Single
        ' Each figure is rounded to one decimal place by scaling by 10, adding 0.5 and truncating;
        ' the percentage is truncated to a whole number.
        Total_RAM = Int(My.Computer.Info.TotalPhysicalMemory / 1044032 * 10 + 0.5) / 10
        Av_RAM = Int(My.Computer.Info.AvailablePhysicalMemory / 1044032 * 10 + 0.5) / 10
        PerCentAvRam = Int(Av_RAM / Total_RAM * 100)
        frmRun.txtRAM_Re.Text = Format(Av_RAM, "0.00")
        frmRun.txtRAM_Av.Text = Format(Total_RAM, "0.00")
        frmRun.txtRAM_PerCent.Text = CStr(PerCentAvRam)
        If PerCentAvRam < 1 Then

            Dim response = MsgBox("Available RAM is less than 1% and the assessment may take a long time to complete as Read/Wright operations might be required; Do you wish to continue?" & _
                   "  If you click 'No' please increase time step, simplify the case or increase your RAM.", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
            If response = vbNo Then

                Return True
            Else
                CarryOnOK = True
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows the same memory figures as StopLowRam, without the prompt and with no effect on the
    ''' run.
    ''' </summary>
    Public Sub ChkRam(ByVal frmRun As frm_Run)
        'CHECK THERE'S ENOUGH RAM
        Dim Total_RAM, Av_RAM, PerCentAvRam As Single
        Total_RAM = Int(My.Computer.Info.TotalPhysicalMemory / 1044032 * 10 + 0.5) / 10
        Av_RAM = Int(My.Computer.Info.AvailablePhysicalMemory / 1044032 * 10 + 0.5) / 10
        PerCentAvRam = Int(Av_RAM / Total_RAM * 100)
        frmRun.txtRAM_Re.Text = Format(Av_RAM, "0.00")
        frmRun.txtRAM_Av.Text = Format(Total_RAM, "0.00")
        frmRun.txtRAM_PerCent.Text = CStr(PerCentAvRam)
    End Sub
    ''' <summary>
    ''' Prepares the results chart. It sizes the shared X and Y arrays to one slot per step,
    ''' including step 0, clears the chart, and adds one scatter-line series for each zone that
    ''' passes the zone and value filter; it then labels the axes and calls ShowGraph. ShowGraph
    ''' walks TTAMdata_Result with the same filter and limit, so series n here is the one it fills
    ''' when MainRun passes the same case. Any exception here is caught and ignored.
    ''' </summary>
    Public Sub frmG_Graph_Load(ByVal aChart As AxMicrosoft.Office.Interop.Owc11.AxChartSpace,
                               ByVal CmbZones As ComboBox,
                               ByVal CmbValues As ComboBox,
                               ByVal Options As TTAMdataCls_00.cls_Options,
                               ByVal TTAMdata As TTAMAnalysis)

        'CREATE THE GRAPH X
        Xvals_A = New Object(CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)) {}
        Yvals_A = New Object(CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)) {}


        Try
            With aChart
                .Clear()
                .Charts.Add(-1)
                Dim objConstants As Object = .Constants

                Dim n As Integer = 0
                If Not TTAMdata Is Nothing AndAlso Not TTAMdata.AllZones Is Nothing Then
                    For Each aZone As Zones In TTAMdata.AllZones
                        ' Outside zones are charted only for the Population value.
                        If Not aZone.isOutside Or CmbValues.SelectedItem = "Population" Then
                            If CmbZones.SelectedItem = aZone.Name Or CmbZones.SelectedItem = "(all zones)" Then
                                .Charts(0).SeriesCollection.Add(-1)
                                .Charts(0).SeriesCollection(n).Type = Microsoft.Office.Interop.Owc11.ChartChartTypeEnum.chChartTypeScatterLine

                                n += 1
                            End If
                            ' Stops after 251 series, because n is tested after it is incremented.
                            If n > 250 Then Exit For
                        End If
                    Next
                End If

                .Charts(0).Axes(objConstants.chAxisPositionLeft).HasTickLabels = True
                .Charts(0).Axes(objConstants.chAxisPositionLeft).HasMajorGridlines = False
                .Charts(0).Axes(objConstants.chAxisPositionLeft).Scaling.Minimum = 0
                .Charts(0).Axes(objConstants.chAxisPositionLeft).HasTitle = True
                If CmbValues.SelectedItem IsNot Nothing Then
                    .Charts(0).Axes(objConstants.chAxisPositionLeft).Title.Caption = CStr(CmbValues.SelectedItem)
                Else
                    ' With no value chosen, the first one is selected so the axis still gets a
                    ' title.
                    CmbValues.SelectedIndex = 0
                    .Charts(0).Axes(objConstants.chAxisPositionLeft).Title.Caption = CStr(CmbValues.SelectedItem)
                End If

                .Charts(0).Axes(objConstants.chAxisPositionBottom).HasMajorGridlines = False
                .Charts(0).Axes(objConstants.chAxisPositionBottom).HasTitle = True
                .Charts(0).Axes(objConstants.chAxisPositionBottom).Title.Caption = "Time (sec)"
                .Charts(0).Axes(objConstants.chAxisPositionBottom).Scaling.Maximum = Options.Analysis.AnalysisTime
                .Charts(0).HasLegend = True


                ShowGraph(aChart, CmbZones, CmbValues, Options)
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills each series that frmG_Graph_Load created, and only while the chart is visible. For
    ''' each matching zone, it writes the time in seconds and the chosen quantity for every step
    ''' into Xvals_A and Yvals_A, passes them to the series as literal data, and names the series
    ''' after the zone. Fire quantities are 0 for zones without a fire, concentrations are 0 when
    ''' the layer volume is 0, and negative population or density values are shown as 0. Errors
    ''' appear in a message box.
    ''' </summary>
    Public Sub ShowGraph(ByVal aChart As AxMicrosoft.Office.Interop.Owc11.AxChartSpace, ByVal CmbZones As ComboBox, ByVal CmbValues As ComboBox, _
                         ByVal Options As TTAMdataCls_00.cls_Options)
        Dim objConstants As Object = aChart.Constants
        If aChart.Visible = True Then
            Dim t As Integer
            Dim n As Integer = 0
            Try
                With aChart
                    If Not TTAMdata_Result Is Nothing AndAlso Not TTAMdata_Result.AllZones Is Nothing Then
                        For Each aZone As Zones In TTAMdata_Result.AllZones
                            If Not aZone.isOutside Or CmbValues.SelectedItem = "Population" Then
                                If CmbZones.SelectedItem = aZone.Name Or CmbZones.SelectedItem = "(all zones)" Then
                                    For t = 0 To CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
                                        Xvals_A(t) = t * Options.Analysis.TimeStepSmk

                                        Select Case CmbValues.SelectedItem
                                            Case "Fire - HRR(kW)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).Q
                                                Else
                                                    Yvals_A(t) = 0
                                                End If

                                            Case "Fire - Diameter of Source(m)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).Dia
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Fire - Fire Load(kg)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).kg
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Fire - Flame Height(m)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).m_height
                                                Else
                                                    Yvals_A(t) = 0
                                                End If

                                            Case "Plume - HRR(kW)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).Qp
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Plume - Av.Temp(C)"
                                                Yvals_A(t) = aZone.smk(t).Plu_Temp_Av
                                            Case "Plume - Axial.Temp(C)"
                                                Yvals_A(t) = aZone.smk(t).Plu_Axial_Av
                                            Case "Plume - Entrainment of Smoke(kg/s)"
                                                Yvals_A(t) = aZone.smk(t).Plu_mass

                                            Case "Ceiling Jet - Velocity(m/s)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).CeilingJetVel
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Ceiling Jet - Temperature(C)"
                                                If Not aZone.MyHRR Is Nothing Then
                                                    Yvals_A(t) = aZone.MyHRR.Fire(t).CeilingJetTemp
                                                Else
                                                    Yvals_A(t) = 0
                                                End If

                                            Case "Hot Layer - Temperature(C)"
                                                Yvals_A(t) = aZone.smk(t).K - 273
                                            Case "Hot Layer - Height(m)"
                                                Yvals_A(t) = aZone.smk(t).m
                                            Case "Hot Layer - Visibility to reflective sign(m)"
                                                Yvals_A(t) = aZone.smk(t).Vis_Ref
                                            Case "Hot Layer - Visibility to light emitting sign(m)"
                                                Yvals_A(t) = aZone.smk(t).Vis_Emit
                                            Case "Hot Layer - Radiative loss(kW/m2)"
                                                Yvals_A(t) = aZone.smk(t).kW_m2_Rad

                                            Case "Reservoir - Number of extract points needed to prevent plugholing (#)"
                                                Yvals_A(t) = aZone.smk(t).NumExtractPoints
                                            Case "Reservoir - Mass of smoke vented (kg/s)"
                                                Yvals_A(t) = aZone.smk(t).SmkVented

                                            Case "CO Concentration(kg/m3)"
                                                If aZone.smk(t).m3 > 0 Then
                                                    Yvals_A(t) = aZone.smk(t).kg_CO / aZone.smk(t).m3
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Smoke Particulate Concentration (kg/m3)"
                                                If aZone.smk(t).m3 > 0 Then
                                                    Yvals_A(t) = aZone.smk(t).kg_part / aZone.smk(t).m3
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Population"
                                                If aZone.DeltaP(t) > 0 Then
                                                    Yvals_A(t) = aZone.DeltaP(t)
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Population Density"
                                                If aZone.DeltaD(t) > 0 Then
                                                    Yvals_A(t) = aZone.DeltaD(t)
                                                Else
                                                    Yvals_A(t) = 0
                                                End If
                                            Case "Population Queuing"
                                                If aZone.DeltaD(t) > 0 Then
                                                    Yvals_A(t) = aZone.DeltaQueuing(t)
                                                Else
                                                    Yvals_A(t) = 0
                                                End If

                                        End Select
                                    Next
                                    .Charts(0).SeriesCollection(n).SetData(Microsoft.Office.Interop.Owc11.ChartDimensionsEnum.chDimXValues, objConstants.chDataLiteral, Xvals_A)
                                    .Charts(0).SeriesCollection(n).SetData(Microsoft.Office.Interop.Owc11.ChartDimensionsEnum.chDimYValues, objConstants.chDataLiteral, Yvals_A)
                                    .Charts(0).SeriesCollection(n).Caption = aZone.Name
                                    n += 1
                                End If
                                If n > 250 Then Exit For
                            End If
                        Next
                    End If
                End With
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds the results table for the zone picked in CmbZones. The columns are Time plus each
    ''' enabled output parameter; parameters containing "Exit" expand to one column per exit of the
    ''' selected zone, named as exit name, colon, parameter, without duplicates. Each row is one
    ''' output interval. The table is bound only for a single zone; with "(all zones)" selected, the
    ''' grid is cleared.
    ''' </summary>
    Public Sub UpdateOutputTable(ByVal DataView As DataGridView, ByVal CmbZones As ComboBox,
                                 ByVal Options As TTAMdataCls_00.cls_Options)
        Dim i As Integer = 1
        ' NoRows counts table rows. OutputTimeInterval is in time steps. For example, 600 s / 1 s
        ' / 10 + 1 gives 61 rows, at steps 0, 10 and so on to 600.
        Dim NoRows As Integer = Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk / Options.General.OutputTimeInterval + 1
        ' Kept equal to the number of entries in OutputParams, which starts with Time.
        Dim NumCols As Integer = 1

        Dim OutputParams As New List(Of String)
        OutputParams.Add("Time")
        For Each Param As TTAMdataCls_00.cls_Options.cls_General.OutputParameter In Options.General.OutputParameters
            If Param.On_ Then
                If Param.Value.Contains("Exit") Then

                    For Each myZone In TTAMdata_Result.AllZones
                        If CmbZones.SelectedItem = myZone.Name Then
                            For Each AnExit In myZone.MyExits
                                If Not OutputParams.Contains(AnExit.Name & ": " & Param.Value) Then
                                    NumCols += 1
                                    OutputParams.Add(AnExit.Name & ": " & Param.Value)
                                End If
                            Next
                        End If
                    Next
                Else
                    NumCols += 1
                    OutputParams.Add(Param.Value)
                End If
            End If
        Next

        Dim dt As New System.Data.DataTable

        For i = 0 To NumCols - 1
            dt.Columns.Add(New System.Data.DataColumn(OutputParams(i)))
        Next

        Dim dr As System.Data.DataRow
        With dt
            For row = 1 To NoRows
                dr = .NewRow
                For Col = 0 To NumCols - 1
                    ' Row r reads step (r - 1) times the interval; for example, row 3 with
                    ' interval 10 reads step 20. Values are formatted to at most three decimals.
                    dr(Col) = Format(GetResultValue(OutputParams(Col), ((row - 1) * Options.General.OutputTimeInterval), CmbZones, Options, TTAMdata_Result), "0.###")
                Next
                .Rows.Add(dr)
            Next
        End With

        If CmbZones.SelectedItem <> "(all zones)" Then
            DataView.DataSource = dt
        Else
            DataView.DataSource = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Returns one stored result for the selected zone at step t. It gives 0 when no zone matches,
    ''' the name is unknown, or the lookup throws, as it does for fire values in a zone without a
    ''' fire. Exit data averages the egress steps inside the output interval ending at t: from the
    ''' larger of 0 and t - interval + egress interval, up to t, in egress steps. For example,
    ''' interval 10, egress 5 and t = 20 use steps 15 and 20.
    ''' </summary>
    Public Function GetResultValue(ByVal ParamName As String, ByVal t As Integer,
                                   ByVal CmbZones As ComboBox,
                                   ByVal Options As TTAMdataCls_00.cls_Options,
                                   ByVal TTAMdata As TTAMAnalysis) As Double
        If TTAMdata Is Nothing Then Exit Function
        If TTAMdata.AllZones Is Nothing Then Exit Function
        For Each aZone In TTAMdata.AllZones
            If CmbZones.SelectedItem = aZone.Name Then
                With aZone
                    Try
                        Select Case ParamName
                            ' Time is returned only when the selected zone exists, in seconds.
                            Case "Time"
                                Return (t * Options.Analysis.TimeStepSmk)
                            Case "Fire - HRR(kW)"
                                Return (.MyHRR.Fire(t).Q)
                            Case "Fire - Diameter of Source(m)"
                                Return (.MyHRR.Fire(t).Dia)
                            Case "Fire - Flame Height(m)"
                                Return (.MyHRR.Fire(t).m_height)
                            Case "Plume - HRR(kW)"
                                Return .MyHRR.Fire(t).Qp
                            Case "Plume - Av.Temp(C)"
                                Return (.smk(t).Plu_Temp_Av)
                            Case "Plume - Axial.Temp(C)"
                                Return (.smk(t).Plu_Axial_Av)
                            Case "Plume - Entrainment of Smoke(kg/s)"
                                Return .smk(t).Plu_mass
                            Case "Ceiling Jet - Velocity(m/s)"
                                Return (.MyHRR.Fire(t).CeilingJetVel)
                            Case "Ceiling Jet - Temperature(C)"
                                Return (.MyHRR.Fire(t).CeilingJetTemp)
                            Case "Hot Layer - Temperature(C)"
                                Return (.smk(t).K - 273)
                            Case "Hot Layer - Height(m)"
                                Return (.smk(t).m)
                            Case "Hot Layer - Visibility to reflective sign(m)"
                                Return (.smk(t).Vis_Ref)
                            Case "Hot Layer - Visibility to light emitting sign(m)"
                                Return (.smk(t).Vis_Emit)
                            Case "Hot Layer - Radiative loss(kW/m2)"
                                Return (.smk(t).kW_m2_Rad)
                            Case "Reservoir - Number of extract points needed to prevent plugholing (#)"
                                Return (.smk(t).NumExtractPoints)
                            Case "Reservoir - Mass of smoke vented (kg/s)"
                                Return (.smk(t).SmkVented)
                            Case "CO Concentration(kg/m3)"
                                Return (.smk(t).kg_CO / .smk(t).m3)
                            Case "Smoke Particulate Concentration (kg/m3)"
                                Return (.smk(t).kg_part / .smk(t).m3)
                            Case "Population"
                                Return .DeltaP(t)
                            Case "Population Density"
                                Return .DeltaD(t)
                            Case "Population Queuing"
                                Return .DeltaQueuing(t)
                            Case Else
                                If ParamName.Contains("Exit Data") Then
                                    For Each anExit In aZone.MyExits
                                        Select Case ParamName
                                            Case anExit.Name & ": Exit Data - Density (p/m2)"
                                                Dim total_density As Single = 0
                                                Dim iterations As Integer = 0
                                                For i = Math.Max(0, t - Options.General.OutputTimeInterval + Options.Analysis.TimeStepEgressInteger) To _
                                                            t Step Options.Analysis.TimeStepEgressInteger
                                                    total_density += anExit.t(i).Density
                                                    iterations += 1
                                                Next
                                                ' Mean density over the sampled egress steps in the
                                                ' window.
                                                Return (total_density / iterations)

                                            Case anExit.Name & ": Exit Data - Flow rate (p/m/s)"
                                                Dim flowrate As Single = 0
                                                Dim iterations As Integer = 0
                                                For i = Math.Max(0, t - Options.General.OutputTimeInterval + Options.Analysis.TimeStepEgressInteger) To _
                                                            t Step Options.Analysis.TimeStepEgressInteger
                                                    flowrate += anExit.t(i).Flowrate
                                                    iterations += 1
                                                Next
                                                ' Sums the per-step values and divides by the number
                                                ' of smoke steps covered; for example, 2 samples at
                                                ' interval 5 divide by 10.
                                                Return (flowrate / (iterations * Options.Analysis.TimeStepEgressInteger))

                                            Case anExit.Name & ": Exit Data - Flow rate (actual, p/m/s)"
                                                Dim flowrate As Single = 0
                                                Dim AnalysisTimeInterval, Iterations As Single
                                                For i = Math.Max(0, t - Options.General.OutputTimeInterval + Options.Analysis.TimeStepEgressInteger) To _
                                                           t Step Options.Analysis.TimeStepEgressInteger
                                                    flowrate += anExit.t(i).FlowrateActual
                                                    Iterations += 1
                                                Next
                                                AnalysisTimeInterval = (Iterations * Options.Analysis.TimeStepSmk * Options.Analysis.TimeStepEgressInteger)
                                                ' Gives people per metre of exit width per second.
                                                ' For example, 12 people, width 1.2 m and 2 samples
                                                ' at 0.5 s times 5 give 12 / 1.2 / 5 = 2.
                                                Return (flowrate / anExit.Width / (AnalysisTimeInterval))

                                        End Select
                                    Next
                                End If

                        End Select
                    Catch ex As Exception
                        ' Any lookup failure is reported as 0, so the table still fills.
                        Return 0
                    End Try

                End With
            End If
        Next
    End Function

    ''' <summary>
    ''' Settings for forced fatalities. From Time seconds onward, e_CalcMaxTimeFatalities marks
    ''' everyone in the zone ZoneName when isZone is True, or everyone in the model when it is
    ''' False.
    ''' </summary>
    Public Class ReturnPopulation
        Public Time As Single
        Public isZone As Boolean
        Public ZoneName As String
    End Class
End Module
