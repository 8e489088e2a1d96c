' Handles the dialog's two closing buttons. Restore raises the form's Restore flag and closes. OK
' copies each control's value into the Analysis, Egress, Smoke, Tenability and General sections of
' the form's Options object, hands that object to the main form's DirectX renderer, and closes
' with an OK result. Text is assigned to the option properties by implicit conversion, so bad
' input raises an exception that one Catch turns into a message box, leaving the dialog open.
Partial Public Class frm_Options
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Closes without copying any control values, so the caller tells this path apart from OK by the
   ''' Restore flag.
   ''' </summary>
   Private Sub cmdRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Restore.Click
      Me.Restore = True
      Me.Close()
   End Sub


   ''' <summary>
   ''' Assignments run in order, so if a later field fails, the values already written stay in
   ''' Options even though the dialog stays open.
   ''' </summary>
   Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OK.Click
      Dim i As Integer

      Try
         With Options.Analysis
            ' Comparing the text with 0 converts it to a number first. Empty or non-numeric text
            ' throws a cast error, and 0 or a negative value throws a bare Exception; both go to
            ' the Catch.
            If Me.txt_TimeStep.Text <= 0 Then Throw New Exception()
            .TimeStepSmk = Me.txt_TimeStep.Text
            ' The egress update interval must be at least 1, so 0.5 is rejected and 1 is accepted.
            If Me.txt_EgressUpdateInt.Text < 1 Then Throw New Exception()
            .TimeStepEgressInteger = Me.txt_EgressUpdateInt.Text

            'analysis time
            .AnalysisTime = Me.txt_AnalysisTime.Text

            .Latin = Me.rad_Latin.Checked
            .Monte = Me.rad_Monte.Checked

            .Iterations = Me.txt_Iterations.Text
            .Iteration = Me.txt_Iteration.Text
            .Seed = Me.txt_RndSeed.Text
            .Units = Me.cmb_Units.Text
            .ComparativeOnly = Me.chk_Comparative.Checked
         End With

         With Options.Egress
            .StairDensity.Moderate = Me.txt_SD_Mod.Text
            .StairDensity.Optimum = Me.txt_SD_Opt.Text
            .StairDensity.Crush = Me.txt_SD_Cru.Text

            .CorridorDensity.Moderate = Me.txt_CD_Mod.Text
            .CorridorDensity.Optimum = Me.txt_CD_Opt.Text
            .CorridorDensity.Crush = Me.txt_CD_Cru.Text

            .DoorDensity.Moderate = Me.txt_DD_Mod.Text
            .DoorDensity.Optimum = Me.txt_DD_Opt.Text
            .DoorDensity.Crush = Me.txt_DD_Cru.Text

            .StairFlow.Moderate = Me.txt_SF_Mod.Text
            .StairFlow.Optimum = Me.txt_SF_Opt.Text
            .StairFlow.Crush = Me.txt_SF_Cru.Text

            .CorridorFlow.Moderate = Me.txt_CF_Mod.Text
            .CorridorFlow.Optimum = Me.txt_CF_Opt.Text
            .CorridorFlow.Crush = Me.txt_CF_Cru.Text

            .DoorFlow.Moderate = Me.txt_DF_Mod.Text
            .DoorFlow.Optimum = Me.txt_DF_Opt.Text
            .DoorFlow.Crush = Me.txt_DF_Cru.Text

            .MaxDensity = Me.txt_MaxDensity.Text
            .StairUpFactor = Me.txt_StairUpFactor.Text 'UpF / DwF 
            .txtMaxPopulation = Me.txt_MaxPopulation.Text
            ' The flag is set from this radio button alone; the opposite button is never read.
            If Me.rad_YesRestrictEgress.Checked = True Then
               .ModelFireAffected = True
            Else
               .ModelFireAffected = False
            End If

            'DIMENSIONS OF PERSON CIRCLE
            If Me.txt_PersonRadius.Text < 0.01 Then
               Me.txt_PersonRadius.Text = 0.01
            End If
            .PersonPoolRadius = Me.txt_PersonRadius.Text

            .RndMovement = Me.txt_RandomMovement.Text
            .UpdateWaypoint = Me.txt_UpdateWaypoint.Text
            .WeightDistance = Me.chk_WeightWidth.Checked
            .StopAnalysisWhenAllOutside = Me.chk_StopAnalysisWhenOutside.Checked
            .ChkAllocateNewExit = Me.chkAllocateNewExit.Checked
            .IgnoreOverlap = Me.Chk_IgnoreOverlapToOtherExits.Checked
            .HydraulicMode = Me.chk_Hydraulic.Checked
            .ReuseWaypoints = Me.chkReuseWaypoints.Checked
            .IncreaseSizeWhenMoving = Me.chk_modifyMovingSlow.Checked
            ' The stored waypoint list is replaced with an empty one only when reuse from old runs
            ' is being switched on now. If the option was already on, the existing list is kept.
            If .ReuseWaypointsFromOldRuns = False And Me.chk_ReuseWaypointsFromPreviousRuns.Checked Then
               OldWaypoints = New List(Of Exits.Waypoints)
            End If
            .ReuseWaypointsFromOldRuns = Me.chk_ReuseWaypointsFromPreviousRuns.Checked
         End With

         With Options.Smoke
            .T_amb = Me.txt_Temp.Text 'ambient temperature (K)
            .ConvPortion = Me.txt_ConvectivePortion.Text
            .CombustionEfficeny = Me.txt_CombustionEff.Text
            .FlashoverCompletePerCent = Me.txt_FlashoverComplete.Text
            .t_FuelBedCtl = Me.txt_FuelBedTime.Text
            .Ys_mass_Fuel = Me.txt_MassParticulateFuel.Text
            .Ys_mass_Vent = Me.txt_MassParticulateVent.Text
            .Ys_CO_Fuel = Me.txt_COFuel.Text
            .Ys_CO_Vent = Me.txt_COVent.Text

            .RadLoss = Me.chk_Radiation.Checked
            .ShowNPP = Me.chk_ShowNPPFlows.Checked
            .HorizontalDiffusion = Me.chk_Diffusion.Checked
            .HorizontalEntrainment = Me.chk_HorizontalEntrainment.Checked
            .ModelFlashover = Me.chk_ModelFlashover.Checked
         End With
         With Options.Tenability
            .K_Incap = Me.txt_K_Incap.Text
            .FED_Lethal = Me.txt_FED_Lethal.Text
            .MaxSmkTemp = Me.txt_MaxSmkTemp.Text
            .MinimumVisibityInjury = Me.txt_MinVisibility.Text
            .MaxRadiationFlux = Me.txt_MaxRaditionFlux.Text
            .EquivalentFatality_Minor = Me.txt_TenMinor.Text
            .EquivalentFatality_Major = Me.txt_TenMajor.Text
            .EquivalentFatality_Fatal = Me.txt_TenFatal.Text
            .ProbContinue = Me.txt_Continue.Text
            .ProbTurnBack = Me.txt_TurnBack.Text
            .PercentSmokeFullBeforeEgress = Me.txt_PercentSmkLayerFull.Text
         End With
         With Options.General
            .BackColor = Me.lab_Colour.BackColor.ToArgb
            ' IsNumeric lets bad text be skipped silently instead of reaching the Catch. The main
            ' form's input font is rebuilt only when the size actually changes.
            If IsNumeric(Me.txt_TextSize.Text) AndAlso .TextSize <> Me.txt_TextSize.Text Then
               .TextSize = Me.txt_TextSize.Text
               MainForm.txt_Input.Font = New Font(FontFamily.GenericSansSerif, .TextSize)
            End If
            .OutputTimeInterval = Me.txt_OutputInterval.Text
            ' The list is rebuilt from scratch, with one entry per checklist item in display
            ' order, each storing the item and whether it is ticked.
            .OutputParameters.Clear()
            For i = 0 To Me.cklLst_Outputs.Items.Count - 1
               .OutputParameters.Add(New TTAMdataCls_00.cls_Options.cls_General.OutputParameter(Me.cklLst_Outputs.Items(i), Me.cklLst_Outputs.GetItemChecked(i)))
            Next
            .ShowAnalysisTime = Me.chk_ShowTime.Checked
            .RenderBox = Me.chk_RenderBox.Checked
            .QueingSpeed = Me.txt_QueuingSpeed.Text
            .SaveResults = Me.chk_SaveResults.Checked
            .RenderExitData = Me.chk_ExitData.Checked
            .DrawFileName = Me.chk_DrawFileName.Checked
            .SnapToGrid = Me.chk_SnapToGrid.Checked
            .HideZones = Me.chk_HideZones.Checked
            ' If no item is selected, SelectedItem is Nothing and ToString throws, which the Catch
            ' reports.
            .ManualPath = Me.cmb_FileLocation.SelectedItem.ToString
            .ExcelPath = Me.cmb_ExcelLocation.SelectedItem.ToString

         End With
         'update options on directx baby
         My.Application.frmMain.DirectX_.Options = Me.Options
         ' OK is set only after every copy has succeeded, so any failure leaves the dialog open
         ' with no OK result.
         Me.DialogResult = System.Windows.Forms.DialogResult.OK
         Me.Close()

      Catch ex As Exception
         ' The validation throws carry only the default exception text, while conversion failures
         ' carry the runtime's message.
         MsgBox("An input error has been found, please correct: " & ex.Message, MsgBoxStyle.Critical)
      End Try
   End Sub

End Class
