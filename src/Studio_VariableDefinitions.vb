' Holds the serializable project data and default settings for a fire, smoke and evacuation
' analysis: input and output text, a saved analysis, and a tree of option groups for analysis
' control, egress, smoke, tenability, display and frequency–consequence plotting. Every nested
' class and structure is marked Serializable, so the whole graph under an instance can be written
' out and read back as one object. Defaults come from field initializers and from the
' constructors. The cls_Analysis and cls_General constructors branch on My.Application.Type, so
' the same class gives a different egress time step and output parameter list for each application
' type. Save_1 wraps a single input string in its own nested class.
Imports VB = Microsoft.VisualBasic


<Serializable()> _
Public Class TTAMdataCls_00

    Public InputText As String = ""

    Public OutputText As String = ""

    ''' <summary>
    ''' Starts as Nothing because nothing in this file assigns it, so readers must check it before
    ''' use.
    ''' </summary>
    Public SavedData As TTAMAnalysis

    ''' <summary>
    ''' Created together with the instance, so after construction every option group below already
    ''' holds its defaults.
    ''' </summary>
    Public Options As New cls_Options

    <Serializable()> Public Class cls_Options
        Public Analysis As New cls_Analysis

        Public Egress As New cls_Egress

        Public Smoke As New cls_Smoke

        Public Tenability As New cls_Tenability

        Public General As New cls_General

        Public FnData As New cls_FnData

        Public AutoRun As Boolean

        ''' <summary>
        ''' Reports only the six Analysis settings, in this order: AnalysisTime, Iterations, Seed,
        ''' TimeStepEgressInteger, TimeStepSmk, Units. With the defaults the first lines read
        ''' "Single : 300" and "Int32 : 100", and the last reads "String : GBP".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim strOptions As String = ""

            With Analysis
                strOptions &= AsString(.AnalysisTime)

                strOptions &= AsString(.Iterations)

                strOptions &= AsString(.Seed)

                strOptions &= AsString(.TimeStepEgressInteger)

                strOptions &= AsString(.TimeStepSmk)

                strOptions &= AsString(.Units)
            End With

            Return strOptions

        End Function

        ''' <summary>
        ''' Builds one line as "type name : value" plus CRLF. The argument must not be Nothing,
        ''' because GetType is called on it before the value is joined. The value itself is turned
        ''' into text by late-bound string concatenation.
        ''' </summary>
        Private Function AsString(ByVal aVarible As Object) As String
            Return aVarible.GetType.Name & " : " & aVarible & vbCrLf
        End Function

        ''' <summary>
        ''' Holds two sets of plot limits, one for life safety and one for cost, both filled in by
        ''' the constructor.
        ''' </summary>
        <Serializable()> Public Class cls_FnData
            ''' <summary>
            ''' FnData is a structure, so Nothing here leaves every field at zero or False until the
            ''' constructor writes the real values.
            ''' </summary>
            Public LifeSafety As FnData = Nothing

            Public Cost As FnData = Nothing

            Public ShowALARP As Boolean = True

            ''' <summary>
            ''' The With blocks act on the fields themselves rather than on copies, so the values
            ''' set here stay in LifeSafety and Cost. For life safety, X rises tenfold per point (1,
            ''' 10, 100) while Y1 and Y2 each fall tenfold, and at every point Y2 is one hundredth
            ''' of Y1.
            ''' </summary>
            Sub New()
                With LifeSafety
                    .X_A = 1
                    .Y1_A = 0.0001
                    .Y2_A = 0.000001

                    .X_B = 10
                    .Y1_B = 0.00001
                    .Y2_B = 0.0000001

                    .X_C = 100
                    .Y1_C = 0.000001
                    .Y2_C = 0.00000001

                    .FreqMin = 0.00000001
                    .FreqMax = 0.01

                    .ConsMin = 1
                    .ConsMax = 100
                    .AutoMinFreq = False
                    .AutoMaxFreq = False
                    .AutoMinCons = False
                    .AutoMaxCons = False
                End With
                ' Cost keeps the same Y values as life safety but spaces X a thousandfold apart
                ' (10, 10000, 10000000). ConsMax equals X_C, while ConsMin of 100 lies above X_A.
                With Cost
                    .X_A = 10
                    .Y1_A = 0.0001
                    .Y2_A = 0.000001

                    .X_B = 10000
                    .Y1_B = 0.00001
                    .Y2_B = 0.0000001

                    .X_C = 10000000
                    .Y1_C = 0.000001
                    .Y2_C = 0.00000001

                    ' FreqMin of 0.00000001 equals Y2_C, and FreqMax of 0.01 lies above the
                    ' largest Y value of 0.0001. All four Auto flags are False, so these fixed
                    ' ranges are kept as set.
                    .FreqMin = 0.00000001
                    .FreqMax = 0.01

                    .ConsMin = 100
                    .ConsMax = 10000000
                    .AutoMinFreq = False
                    .AutoMaxFreq = False
                    .AutoMinCons = False
                    .AutoMaxCons = False
                End With

            End Sub

            ''' <summary>
            ''' Three points A, B and C, each with an X and two Y values, plus axis ranges and a
            ''' switch per range end.
            ''' </summary>
            <Serializable()> Public Structure FnData
                Public X_A As Single
                Public X_B As Single
                Public X_C As Single

                Public Y1_A As Single
                Public Y1_B As Single
                Public Y1_C As Single

                Public Y2_A As Single
                Public Y2_B As Single
                Public Y2_C As Single

                Public FreqMin As Single
                Public FreqMax As Single

                Public ConsMin As Single
                Public ConsMax As Single

                Public AutoMinFreq As Boolean
                Public AutoMaxFreq As Boolean
                Public AutoMinCons As Boolean
                Public AutoMaxCons As Boolean

            End Structure
        End Class

        <Serializable()> Public Class cls_Analysis
            Public AnalysisTime As Single = 300

            Public TimeStepSmk As Single = 0.5

            ''' <summary>
            ''' Has no initializer because the constructor sets it from the application type.
            ''' </summary>
            Public TimeStepEgressInteger As Integer

            Public Seed As Integer = 1

            ''' <summary>
            ''' Monte and Latin are separate flags with no logic here linking them. The defaults
            ''' leave Monte on and Latin off.
            ''' </summary>
            Public Monte As Boolean = True

            Public Latin As Boolean = False

            Public Iterations As Integer = 100

            ''' <summary>
            ''' Starts at 0 and is separate from Iterations, which holds the requested count of 100.
            ''' </summary>
            Public Iteration As Integer = 0

            Public Units As String = "GBP"

            Public ComparativeOnly As Boolean = False

            ''' <summary>
            ''' Gives a TSEA application an egress step of 1 and every other application type a step
            ''' of 2.
            ''' </summary>
            Sub New()
                If _
                    My.Application.Type _
                    = _
                    AppType.TSEA Then
                    TimeStepEgressInteger = 1
                Else
                    TimeStepEgressInteger = 2
                End If
            End Sub
        End Class

        <Serializable()> Public Class cls_Egress
            ''' <summary>
            ''' Three named levels per element. The constructor fills one copy each for stairs,
            ''' corridors and doors.
            ''' </summary>
            <Serializable()> Public Structure Density
                Public Moderate As Single

                Public Optimum As Single

                Public Crush As Single
            End Structure

            <Serializable()> Public Structure Flow
                Public Moderate As Single

                Public Optimum As Single

                Public Crush As Single
            End Structure

            ''' <summary>
            ''' Defaults to False, so the analysis keeps running after everyone has left.
            ''' </summary>
            Public StopAnalysisWhenAllOutside As Boolean = False

            Public StairDensity As Density

            Public CorridorDensity As Density

            Public DoorDensity As Density

            Public StairFlow As Flow

            Public CorridorFlow As Flow

            Public DoorFlow As Flow

            Public MaxDensity As Single

            Public txtMaxPopulation As Integer

            'Staris

            Public StairUpFactor As Single

            Public ModelFireAffected As Boolean

            'Slopes/Doors

            Public SlopeFactor As Single

            Public WeightDistance As Boolean = True

            Public ChkAllocateNewExit As Boolean = True

            Public IgnoreOverlap As Boolean = True

            ''' <summary>
            ''' Constructed here with its label, but its type and values are set in the constructor.
            ''' It is kept apart from the Distributions list.
            ''' </summary>
            Public P_height As New cls_Data.cls_Distribution_("Person head height (m)")

            Public PersonPoolRadius As Single = 1.6

            Public RndMovement As Single = 1

            Public UpdateWaypoint As Integer = 1

            ''' <summary>
            ''' The constructor adds walking speed first and premovement time second, so a fresh
            ''' instance holds exactly these two, at index 0 and index 1.
            ''' </summary>
            Public Distributions As New List(Of cls_Data.cls_Distribution_)

            Public HydraulicMode As Boolean

            'UP to here ANALYSIS OPTIONS

            Public ReuseWaypoints As Boolean = True

            Public ReuseWaypointsFromOldRuns As Boolean = False

            Public IncreaseSizeWhenMoving As Boolean = False

            Public UsePD7974 As Boolean = True

            Public WalkingSpeedPower As Single = 2

            Public DetectionSystem As New cls_Detection()

            ''' <summary>
            ''' Moderate and Crush density are the same for stairs, corridors and doors (1.087 and
            ''' 3.261); only Optimum differs. For every element, Crush flow is below Optimum flow,
            ''' for example 0.658 against 0.987 on stairs.
            ''' </summary>
            Sub New()

                StairDensity.Moderate = 1.087

                StairDensity.Optimum = 2.065

                StairDensity.Crush = 3.261

                CorridorDensity.Moderate = 1.087

                CorridorDensity.Optimum = 2.174

                CorridorDensity.Crush = 3.261

                DoorDensity.Moderate = 1.087

                DoorDensity.Optimum = 2.391

                DoorDensity.Crush = 3.261

                StairFlow.Moderate = 0.658

                StairFlow.Optimum = 0.987

                StairFlow.Crush = 0.658

                CorridorFlow.Moderate = 1.096

                CorridorFlow.Optimum = 1.316

                CorridorFlow.Crush = 0.987

                DoorFlow.Moderate = 0.932

                DoorFlow.Optimum = 1.425

                DoorFlow.Crush = 0.822

                StairUpFactor = 0.8

                MaxDensity = 2.5

                txtMaxPopulation = 400

                SlopeFactor = 1

                ' Both distributions are created locally, configured and then added to
                ' Distributions. Only the list keeps a reference to them afterwards.
                Dim PremovementTime, WalkingSpeed As cls_Data.cls_Distribution_

                ' Configures the existing P_height object as a Normal distribution with U 1.8 and
                ' P 0.1, kept between Min 1.5 and Max 2.
                With P_height
                    .Type = cls_Data.cls_Distribution_.DistributionType.Normal
                    .SummaryText = "Set the height of occupants."
                    .Normal.U = 1.8
                    .Normal.P = 0.1
                    .Normal.Max = 2
                    .Normal.Min = 1.5
                End With

                WalkingSpeed = New cls_Data.cls_Distribution_("Normal walking speed")
                With WalkingSpeed
                    .Type = cls_Data.cls_Distribution_.DistributionType.Normal

                    .SummaryText = "Set normal walking speed of people"
                    .Normal.U = 1.2
                    .Normal.P = 0.1
                    .Normal.Max = 2
                    .Normal.Min = 0.5
                End With
                Distributions.Add(WalkingSpeed)

                ' The values are written as minutes times 60, giving U = 120, P = 30, Min = 30 and
                ' Max = 300.
                PremovementTime = New cls_Data.cls_Distribution_("Normal premovement time")
                With PremovementTime
                    .Type = cls_Data.cls_Distribution_.DistributionType.Normal
                    .SummaryText = "Set the premovement time for occupants"
                    .Normal.U = 2 * 60
                    .Normal.P = 0.5 * 60
                    .Normal.Max = 300
                    .Normal.Min = 0.5 * 60
                End With
                Distributions.Add(PremovementTime)
            End Sub

            <Serializable()> Public Class cls_Detection
                Public isOn As Boolean = False

                Public AddDetectionToPremovement As Boolean = False

                ''' <summary>
                ''' Stored as an Integer, so the enum value is converted on assignment. Valid values
                ''' run from 0 to 3, as listed in DetectionMethod_.
                ''' </summary>
                Public DetectionType As Integer = DetectionMethod_.TimeDetection

                Public Enum DetectionMethod_
                    TimeDetection = 0
                    SmokeTemp = 1
                    SmokeVis = 2
                    SprinklerActivation = 3
                End Enum

                ''' <summary>
                ''' Kept as text whatever DetectionType is selected. The default "0" goes with
                ''' TimeDetection.
                ''' </summary>
                Public DetectionValue As String = "0"

                Public PhasedEgress As New cls_PhasedEgress()

                ''' <summary>
                ''' Settings for releasing occupants in phases. The Option1_ fields belong to
                ''' EgressOption 1, the default choice.
                ''' </summary>
                <Serializable()> Public Class cls_PhasedEgress
                    Public UsePhased As Boolean = False

                    Public EgressOption As Integer = 1

                    ''' <summary>
                    ''' Written as 1 * 60, which gives 60.
                    ''' </summary>
                    Public Option1_InitiationTime As Integer = 1 * 60

                    Public Option1_DelayTime As Integer = 120

                    Public Option1_FloorsPerEgress As Integer = 2

                    Public Option1_AddPremovement As Boolean = False
                End Class

            End Class


        End Class


        ''' <summary>
        ''' Physical constants and yields for the smoke model, all set by initializers; there is no
        ''' constructor.
        ''' </summary>
        <Serializable()> Public Class cls_Smoke
            Public Maxit As Integer = 20 'Only used in IterativeProperties

            Public MW_smk As Single = 28.8

            ''' <summary>
            ''' Matches the universal gas constant in J/(mol·K) to four decimals.
            ''' </summary>
            Public Rg As Single = 8.3145

            Public T_amb As Single = 20

            Public Cp_smk As Single = 1

            ''' <summary>
            ''' Equals one standard atmosphere in pascals.
            ''' </summary>
            Public P As Single = 101325

            Public ConvPortion As Single = 0.67

            Public CombustionEfficeny As Single = 0.8

            Public FlashoverCompletePerCent As Single = 0.8

            Public t_FuelBedCtl As Single = 1200

            Public Ys_mass_Fuel As Single = 0.025

            ''' <summary>
            ''' Each vent yield is ten times its fuel yield, for both smoke mass (0.025 against
            ''' 0.25) and CO.
            ''' </summary>
            Public Ys_mass_Vent As Single = 0.25

            Public Ys_CO_Fuel As Single = 0.025

            Public Ys_CO_Vent As Single = 0.25

            Public RadLoss As Boolean = True

            Public ShowNPP As Boolean = True

            Public HorizontalDiffusion As Boolean = False

            Public HorizontalEntrainment As Boolean = False

            Public ModelFlashover As Boolean = True

            ''' <summary>
            ''' Has no initializer, so it starts at 0.
            ''' </summary>
            Public SpillPlumeType As Integer


        End Class

        ''' <summary>
        ''' Limits and weights for judging conditions; only the CO dose distribution needs a
        ''' constructor.
        ''' </summary>
        <Serializable()> Public Class cls_Tenability
            Public K_Incap As Single = 0.00082925

            ''' <summary>
            ''' Constructed here with its label; the constructor sets its type and values.
            ''' </summary>
            Public FED_Incapacitation As New cls_Data.cls_Distribution_("CO FED Distribution")

            Public FED_Lethal As Single = 2.5

            Public MaxSmkTemp As Single = 100

            Public MaxRadiationFlux As Single = 2.5

            Public MinimumVisibityInjury As Single = 5

            ''' <summary>
            ''' The three weights rise tenfold per step: 0.01 for Minor, 0.1 for Major and 1 for
            ''' Fatal.
            ''' </summary>
            Public EquivalentFatality_Minor As Single = 0.01

            Public EquivalentFatality_Major As Single = 0.1

            Public EquivalentFatality_Fatal As Single = 1

            Public ProbTurnBack As Single = 0.3

            Public ProbContinue As Single = 0.1

            Public PercentSmokeFullBeforeEgress As Single = 5

            ''' <summary>
            ''' Sets a Normal distribution with U 1 and P 0.2, kept between Min 0 and Max 2.
            ''' </summary>
            Sub New()
                With FED_Incapacitation
                    .Type = cls_Data.cls_Distribution_.DistributionType.Normal
                    .SummaryText = "Set the CO incapacitation dose used for allocation to each occupant within a zone. See BS 7899-2: 1999"
                    .Normal.U = 1
                    .Normal.P = 0.2
                    .Normal.Max = 2
                    .Normal.Min = 0
                End With
            End Sub
        End Class

        <Serializable()> Public Class cls_General
            ''' <summary>
            ''' Holds the Integer from ToArgb widened to Long. Rebuilding a Color needs
            ''' Color.FromArgb, which takes an Integer.
            ''' </summary>
            Public MaxColor As Long = Color.Red.ToArgb

            Public MinColor As Long = Color.Blue.ToArgb

            Public BackColor As Long = Color.White.ToArgb

            ''' <summary>
            ''' Starts empty; the constructor adds six string columns, one for each camera value and
            ''' the time.
            ''' </summary>
            Public CameraData As New DataTable

            Public RenderFrames As Integer

            Public TextSize As Single = 8.25

            Public OutputTimeInterval As Integer = 10

            Public ShowAnalysisTime As Boolean = True

            Public RenderBox As Boolean = True

            Public ManualPath As String = ""

            Public ExcelPath As String = ""

            Public SaveResults As Boolean = False

            Public RenderExitData As Boolean = False

            Public DrawFileName As Boolean = False

            Public SnapToGrid As Boolean = False

            Public HideZones As Boolean = False

            Public AllAxisOnOff As Boolean = False

            <Serializable()> Public Structure AxisOnOff_Structure
                Public AxisOnOff As Boolean

                Public Location As Single
            End Structure

            ''' <summary>
            ''' Declared with upper bound 2, so it has three elements, indexed 0 to 2. The
            ''' constructor turns on all three, and Location stays 0.
            ''' </summary>
            Public GridAxis(2) As AxisOnOff_Structure

            Public AxisGridSize As Single = 1

            Public OutputParameters As New List(Of OutputParameter)

            ''' <summary>
            ''' One entry in the output list: a display name and whether it is selected.
            ''' </summary>
            <Serializable()> Public Class OutputParameter
                Public Value As String

                Public On_ As Boolean

                Public Sub New(ByVal Name As String, ByVal OnOff As Boolean)
                    Value = Name
                    On_ = OnOff
                End Sub
            End Class

            Public QueingSpeed As Single = 0.4

            ''' <summary>
            ''' Builds the output parameter list from a range of case numbers that depends on the
            ''' application type. Only cases 1, 7, 10, 11, 12 and 19 start switched on.
            ''' </summary>
            Sub New()

                With CameraData

                    .Columns.Add("Rotate_X", System.Type.GetType("System.String"))

                    .Columns.Add("Rotate_Y", System.Type.GetType("System.String"))

                    .Columns.Add("Zoom", System.Type.GetType("System.String"))

                    .Columns.Add("LeftRight", System.Type.GetType("System.String"))

                    .Columns.Add("UpDown", System.Type.GetType("System.String"))

                    .Columns.Add("Time", System.Type.GetType("System.String"))

                End With

                With GridAxis(0)
                    .AxisOnOff = True
                End With

                With GridAxis(1)
                    .AxisOnOff = True
                End With

                With GridAxis(2)
                    .AxisOnOff = True
                End With

                Dim INDEX_End As Integer
                Dim INDEX_Start As Integer
                Dim OnOff As Boolean
                Dim strName As String = ""

                ' Or evaluates both comparisons, which does no harm here. TTAM and BuildingQRA get
                ' all 24 entries, TSAM gets the first 18, and TSEA gets cases 18 to 24. That makes
                ' 7 entries for TSEA, so its list index 0 holds case 18.
                If My.Application.Type = AppType.TTAM Or _
                    My.Application.Type = AppType.BuildingQRA Then
                    INDEX_Start = 1
                    INDEX_End = 24
                ElseIf My.Application.Type = AppType.TSAM Then
                    INDEX_Start = 1
                    INDEX_End = 18
                ElseIf My.Application.Type = AppType.TSEA Then
                    INDEX_Start = 18
                    INDEX_End = 24
                End If

                ' Only BuildingQRA sets a manual path, which sits under the application folder;
                ' for the other types it stays "".
                If My.Application.Type = AppType.BuildingQRA Then
                    ManualPath = My.Application.Info.DirectoryPath & "\User Manual and Examples\BuildingQRA.pdf"
                End If

                ' Each pass adds one entry, so list order follows case order. Because of this, a
                ' list position matches its case number only after subtracting INDEX_Start.
                For INDEX As Integer = INDEX_Start To INDEX_End
                    Select Case INDEX
                        Case 1
                            strName = "Fire - HRR(kW)"
                            OnOff = True

                        Case 2
                            strName = "Fire - Diameter of Source(m)"
                            OnOff = False

                        Case 3
                            strName = "Fire - Flame Height(m)"
                            OnOff = False

                        Case 4
                            strName = "Plume - HRR(kW)"
                            OnOff = False

                        Case 5
                            strName = "Plume - Av.Temp(C)"
                            OnOff = False

                        Case 6
                            strName = "Plume - Axial.Temp(C)"
                            OnOff = False

                        Case 7
                            strName = "Plume - Entrainment of Smoke(kg/s)"
                            OnOff = True

                        Case 8
                            strName = "Ceiling Jet - Velocity(m/s)"
                            OnOff = False

                        Case 9
                            strName = "Ceiling Jet - Temperature(C)"
                            OnOff = False

                        Case 10
                            strName = "Hot Layer - Temperature(C)"
                            OnOff = True

                        Case 11
                            strName = "Hot Layer - Height(m)"
                            OnOff = True

                        Case 12
                            strName = "Hot Layer - Visibility to reflective sign(m)"
                            OnOff = True

                        Case 13
                            strName = "Hot Layer - Visibility to light emitting sign(m)"
                            OnOff = False

                        Case 14
                            strName = "Hot Layer - Radiative loss(kW/m2)"
                            OnOff = False

                        Case 15
                            strName = "Reservoir - Number of extract points needed to prevent plugholing (#)"
                            OnOff = False

                        Case 16
                            strName = "Reservoir - Mass of smoke vented (kg/s)"
                            OnOff = False

                        Case 17
                            strName = "CO Concentration(kg/m3)"
                            OnOff = False

                        Case 18
                            strName = "Smoke Particulate Concentration (kg/m3)"
                            OnOff = False

                        Case 19
                            strName = "Population"
                            OnOff = True

                        Case 20
                            strName = "Population Density"
                            OnOff = False

                        Case 21
                            strName = "Population Queuing"
                            OnOff = False

                        Case 22
                            strName = "Exit Data - Density (p/m2)"
                            OnOff = False

                        Case 23
                            strName = "Exit Data - Flow rate (p/m/s)"
                            OnOff = False

                        Case 24
                            strName = "Exit Data - Flow rate (actual, p/m/s)"
                            OnOff = False

                    End Select

                    OutputParameters.Add(New OutputParameter(strName, OnOff))
                Next
            End Sub
        End Class

    End Class

End Class

''' <summary>
''' A separate serializable wrapper that holds only an input string inside a nested Data class.
''' </summary>
<Serializable> _
Public Class Save_1
    ''' <summary>
    ''' Starts as Nothing; no constructor in this class creates it.
    ''' </summary>
    Public AllData As Data

    <Serializable()> Public Class Data

        Public InputText As String

    End Class


End Class
