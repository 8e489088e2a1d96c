' An options dialog that shows the analysis, egress, smoke, tenability and general settings held
' in a cls_Options object, one group after another, in its controls. The constructor stores the
' options object and the main form, and the Load handler then reads every control's starting value
' from that object. While the user edits, the time step boxes keep two derived time step fields up
' to date. Buttons open modal dialogs for phased egress and egress rates, and those dialogs are
' given either the same options object or this form.
Partial Public Class frm_Options
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' The options object must be supplied here, because the Load handler reads from it as soon as
    ''' the form is shown.
    ''' </summary>
    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal MainForm_ As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Options = Options_
        Me.MainForm = MainForm_
    End Sub

    ' The reverse of CmdOK_Click: each stored value is shown in the control it is read back from.
    Private Sub frm_Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Options.Analysis
            ' The egress update interval is a count of time steps, not a time. The TextChanged
            ' handler multiplies it by this time step to get the egress time step.
            Me.txt_TimeStep.Text = .TimeStepSmk
            Me.txt_EgressUpdateInt.Text = .TimeStepEgressInteger
            Me.txt_AnalysisTime.Text = .AnalysisTime
            Me.rad_Latin.Checked = .Latin
            Me.rad_Monte.Checked = .Monte
            Me.txt_Iterations.Text = .Iterations
            Me.txt_Iteration.Text = .Iteration
            Me.txt_RndSeed.Text = .Seed
            Me.cmb_Units.Text = .Units
            Me.chk_Comparative.Checked = .ComparativeOnly
        End With

        With Options.Egress
            Me.txt_SD_Mod.Text = .StairDensity.Moderate
            Me.txt_SD_Opt.Text = .StairDensity.Optimum
            Me.txt_SD_Cru.Text = .StairDensity.Crush

            Me.txt_CD_Mod.Text = .CorridorDensity.Moderate
            Me.txt_CD_Opt.Text = .CorridorDensity.Optimum
            Me.txt_CD_Cru.Text = .CorridorDensity.Crush

            Me.txt_DD_Mod.Text = .DoorDensity.Moderate
            Me.txt_DD_Opt.Text = .DoorDensity.Optimum
            Me.txt_DD_Cru.Text = .DoorDensity.Crush

            Me.txt_SF_Mod.Text = .StairFlow.Moderate
            Me.txt_SF_Opt.Text = .StairFlow.Optimum
            Me.txt_SF_Cru.Text = .StairFlow.Crush

            Me.txt_CF_Mod.Text = .CorridorFlow.Moderate
            Me.txt_CF_Opt.Text = .CorridorFlow.Optimum
            Me.txt_CF_Cru.Text = .CorridorFlow.Crush

            Me.txt_DF_Mod.Text = .DoorFlow.Moderate
            Me.txt_DF_Opt.Text = .DoorFlow.Optimum
            Me.txt_DF_Cru.Text = .DoorFlow.Crush

            Me.txt_MaxDensity.Text = .MaxDensity
            Me.txt_StairUpFactor.Text = .StairUpFactor
            Me.txt_MaxPopulation.Text = .txtMaxPopulation
            ' One stored Boolean drives both radio buttons, and the second one gets its negation,
            ' so exactly one of the pair starts checked.
            Me.rad_YesRestrictEgress.Checked = .ModelFireAffected
            Me.rad_NoAssumeFullEgress.Checked = Not .ModelFireAffected
            Me.txt_PersonRadius.Text = .PersonPoolRadius
            Me.txt_RandomMovement.Text = .RndMovement
            Me.txt_UpdateWaypoint.Text = .UpdateWaypoint
            Me.chk_WeightWidth.Checked = .WeightDistance
            Me.chk_StopAnalysisWhenOutside.Checked = .StopAnalysisWhenAllOutside
            Me.chkAllocateNewExit.Checked = .ChkAllocateNewExit
            Me.Chk_IgnoreOverlapToOtherExits.Checked = .IgnoreOverlap
            Me.chk_Hydraulic.Checked = .HydraulicMode
            Me.chkReuseWaypoints.Checked = .ReuseWaypoints
            Me.chk_modifyMovingSlow.Checked = .IncreaseSizeWhenMoving
            Me.chk_ReuseWaypointsFromPreviousRuns.Checked = .ReuseWaypointsFromOldRuns
        End With

        With Options.Smoke
            Me.txt_Temp.Text = .T_amb
            Me.txt_ConvectivePortion.Text = .ConvPortion
            Me.txt_CombustionEff.Text = .CombustionEfficeny
            Me.txt_FlashoverComplete.Text = .FlashoverCompletePerCent
            Me.txt_FuelBedTime.Text = .t_FuelBedCtl
            Me.txt_MassParticulateFuel.Text = .Ys_mass_Fuel
            Me.txt_MassParticulateVent.Text = .Ys_mass_Vent
            Me.txt_COFuel.Text = .Ys_CO_Fuel
            Me.txt_COVent.Text = .Ys_CO_Vent

            Me.chk_Radiation.Checked = .RadLoss
            Me.chk_ShowNPPFlows.Checked = .ShowNPP
            Me.chk_Diffusion.Checked = .HorizontalDiffusion
            Me.chk_HorizontalEntrainment.Checked = .HorizontalEntrainment
            Me.chk_ModelFlashover.Checked = .ModelFlashover
        End With
        With Options.Tenability
            Me.txt_K_Incap.Text = .K_Incap
            Me.txt_FED_Lethal.Text = .FED_Lethal
            Me.txt_MaxSmkTemp.Text = .MaxSmkTemp
            Me.txt_MinVisibility.Text = .MinimumVisibityInjury
            Me.txt_MaxRaditionFlux.Text = .MaxRadiationFlux
            Me.txt_TenMinor.Text = .EquivalentFatality_Minor
            Me.txt_TenMajor.Text = .EquivalentFatality_Major
            Me.txt_TenFatal.Text = .EquivalentFatality_Fatal
            Me.txt_Continue.Text = .ProbContinue
            Me.txt_TurnBack.Text = .ProbTurnBack
            Me.txt_PercentSmkLayerFull.Text = .PercentSmokeFullBeforeEgress
        End With
        With Options.General
            ' The colour is stored as an integer ARGB value and rebuilt with Color.FromArgb. The
            ' label's background is the only place the colour is shown.
            Me.lab_Colour.BackColor = Color.FromArgb(.BackColor)
            Me.txt_TextSize.Text = .TextSize
            Me.txt_OutputInterval.Text = .OutputTimeInterval
            ' The list is emptied first so that it holds each output parameter once, in the same
            ' order as OutputParameters.
            Me.cklLst_Outputs.Items.Clear()
            For Each Param As TTAMdataCls_00.cls_Options.cls_General.OutputParameter In .OutputParameters
                ' CheckedListBox.Items.Add(item, isChecked) adds the parameter's value with its
                ' check box set from On_.
                Me.cklLst_Outputs.Items.Add(Param.Value, Param.On_)
            Next
            Me.chk_ShowTime.Checked = .ShowAnalysisTime
            Me.chk_RenderBox.Checked = .RenderBox
            Me.txt_QueuingSpeed.Text = .QueingSpeed
            Me.chk_SaveResults.Checked = .SaveResults
            Me.chk_ExitData.Checked = .RenderExitData
            Me.chk_DrawFileName.Checked = .DrawFileName
            Me.chk_SnapToGrid.Checked = .SnapToGrid
            Me.chk_HideZones.Checked = .HideZones
            ' Inserting at index 0 puts the stored path ahead of any items already in the combo
            ' box, and selecting index 0 then shows it. The Excel location below works the same
            ' way.
            Me.cmb_FileLocation.Items.Insert(0, .ManualPath)
            Me.cmb_FileLocation.SelectedIndex = 0
            Me.cmb_ExcelLocation.Items.Insert(0, .ExcelPath)
            Me.cmb_ExcelLocation.SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Nothing is written back to Options here, so edits made in the controls are dropped when the
    ''' form closes.
    ''' </summary>
    Private Sub cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs when the time step or the output interval changes. Edits to the egress update
    ''' interval box do not trigger it.
    ''' </summary>
    Private Sub txt_TimeStep_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_TimeStep.TextChanged, txt_OutputInterval.TextChanged
        ' If the time step is not numeric, both derived fields keep their old text.
        If Not IsNumeric(Me.txt_TimeStep.Text) Then Exit Sub
        ' The multiplication converts the text to numbers and CSng turns the product into a
        ' Single. For example, a time step of 0.2 and an interval of 5 give an output time step of
        ' 1.
        If IsNumeric(Me.txt_OutputInterval.Text) Then Me.txtOutputTimeStep.Text = CSng(Me.txt_OutputInterval.Text * Me.txt_TimeStep.Text)
        ' For example, a time step of 0.5 and an egress update interval of 4 give an egress time
        ' step of 2.
        If IsNumeric(Me.txt_EgressUpdateInt.Text) Then Me.txt_EgressTimeStep.Text = CSng(Me.txt_EgressUpdateInt.Text * Me.txt_TimeStep.Text)
    End Sub

    Private Sub cmd_PhasedEgress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PhasedEgress.Click
        ' The phased egress dialog receives this form's Options object and runs modally, so
        ' control returns here only after it closes.
        Dim frm As New frm_DetecionPhasedEgress(Me.Options)
        frm.ShowDialog()
    End Sub

    Private Sub cmd_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Graph.Click, cmd_WalkingSpeed.Click
        ' Both buttons create a new egress rates form on each click, passing this form, and store
        ' it in EgressRatesForm before showing it modally.
        EgressRatesForm = New frm_EgressRates(Me)
        EgressRatesForm.ShowDialog()
    End Sub

End Class
