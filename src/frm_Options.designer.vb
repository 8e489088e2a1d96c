Partial Class frm_Options
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Options))
        Me.tab_Options = New System.Windows.Forms.TabControl
        Me.tab_Analysis = New System.Windows.Forms.TabPage
        Me.grp_EgressTimes = New System.Windows.Forms.Panel
        Me.txt_EgressUpdateInt = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_EgressTimeStep = New System.Windows.Forms.TextBox
        Me.grp_Sampling = New System.Windows.Forms.GroupBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.txt_Iteration = New System.Windows.Forms.TextBox
        Me.chk_Comparative = New System.Windows.Forms.CheckBox
        Me.cmb_Units = New System.Windows.Forms.ComboBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.txt_Iterations = New System.Windows.Forms.TextBox
        Me.rad_Latin = New System.Windows.Forms.RadioButton
        Me.rad_Monte = New System.Windows.Forms.RadioButton
        Me.Label49 = New System.Windows.Forms.Label
        Me.txt_RndSeed = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_TimeStep = New System.Windows.Forms.TextBox
        Me.txt_AnalysisTime = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tab_Egress = New System.Windows.Forms.TabPage
        Me.cmd_WalkingSpeed = New System.Windows.Forms.Button
        Me.Label80 = New System.Windows.Forms.Label
        Me.Chk_IgnoreOverlapToOtherExits = New System.Windows.Forms.CheckBox
        Me.chk_modifyMovingSlow = New System.Windows.Forms.CheckBox
        Me.cmd_PhasedEgress = New System.Windows.Forms.Button
        Me.chk_ReuseWaypointsFromPreviousRuns = New System.Windows.Forms.CheckBox
        Me.txt_UpdateWaypoint = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.chk_Hydraulic = New System.Windows.Forms.CheckBox
        Me.chkAllocateNewExit = New System.Windows.Forms.CheckBox
        Me.chkReuseWaypoints = New System.Windows.Forms.CheckBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.txt_PercentSmkLayerFull = New System.Windows.Forms.TextBox
        Me.cmd_DistWalkingSpeedPremovementTime = New System.Windows.Forms.Button
        Me.chk_WeightWidth = New System.Windows.Forms.CheckBox
        Me.chk_StopAnalysisWhenOutside = New System.Windows.Forms.CheckBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.txt_RandomMovement = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.txt_PersonRadius = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.cmd_Graph = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.txt_StairUpFactor = New System.Windows.Forms.TextBox
        Me.txt_MaxDensity = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txt_DF_Cru = New System.Windows.Forms.TextBox
        Me.txt_DF_Opt = New System.Windows.Forms.TextBox
        Me.txt_DF_Mod = New System.Windows.Forms.TextBox
        Me.txt_CF_Cru = New System.Windows.Forms.TextBox
        Me.txt_CF_Opt = New System.Windows.Forms.TextBox
        Me.txt_CF_Mod = New System.Windows.Forms.TextBox
        Me.txt_SF_Cru = New System.Windows.Forms.TextBox
        Me.txt_SF_Opt = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txt_SF_Mod = New System.Windows.Forms.TextBox
        Me.txt_DD_Cru = New System.Windows.Forms.TextBox
        Me.txt_DD_Opt = New System.Windows.Forms.TextBox
        Me.txt_DD_Mod = New System.Windows.Forms.TextBox
        Me.txt_CD_Cru = New System.Windows.Forms.TextBox
        Me.txt_CD_Opt = New System.Windows.Forms.TextBox
        Me.txt_CD_Mod = New System.Windows.Forms.TextBox
        Me.txt_SD_Cru = New System.Windows.Forms.TextBox
        Me.txt_SD_Opt = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txt_SD_Mod = New System.Windows.Forms.TextBox
        Me.tab_FireandSmoke = New System.Windows.Forms.TabPage
        Me.chk_ShowNPPFlows = New System.Windows.Forms.CheckBox
        Me.chk_HorizontalEntrainment = New System.Windows.Forms.CheckBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txt_Temp = New System.Windows.Forms.TextBox
        Me.chk_ModelFlashover = New System.Windows.Forms.CheckBox
        Me.chk_Radiation = New System.Windows.Forms.CheckBox
        Me.chk_Diffusion = New System.Windows.Forms.CheckBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txt_COVent = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txt_COFuel = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txt_MassParticulateVent = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.txt_MassParticulateFuel = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txt_FuelBedTime = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txt_FlashoverComplete = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txt_CombustionEff = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txt_ConvectivePortion = New System.Windows.Forms.TextBox
        Me.tab_Tenability = New System.Windows.Forms.TabPage
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.txt_MaxRaditionFlux = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.txt_MinVisibility = New System.Windows.Forms.TextBox
        Me.cmd_PersonHeightDist = New System.Windows.Forms.Button
        Me.cmd_Dist = New System.Windows.Forms.Button
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.txt_MaxSmkTemp = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.txt_FED_Lethal = New System.Windows.Forms.TextBox
        Me.grp_NormalEgress = New System.Windows.Forms.GroupBox
        Me.rad_NoAssumeFullEgress = New System.Windows.Forms.RadioButton
        Me.rad_YesRestrictEgress = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.txt_Continue = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.txt_TurnBack = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.txt_TenFatal = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.txt_TenMajor = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txt_TenMinor = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.txt_K_Incap = New System.Windows.Forms.TextBox
        Me.tab_General = New System.Windows.Forms.TabPage
        Me.chk_HideZones = New System.Windows.Forms.CheckBox
        Me.chk_DrawFileName = New System.Windows.Forms.CheckBox
        Me.chk_SnapToGrid = New System.Windows.Forms.CheckBox
        Me.chk_ExitData = New System.Windows.Forms.CheckBox
        Me.chk_SaveResults = New System.Windows.Forms.CheckBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.txt_QueuingSpeed = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txt_MaxPopulation = New System.Windows.Forms.TextBox
        Me.chk_RenderBox = New System.Windows.Forms.CheckBox
        Me.chk_ShowTime = New System.Windows.Forms.CheckBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.txtOutputTimeStep = New System.Windows.Forms.TextBox
        Me.txt_OutputInterval = New System.Windows.Forms.TextBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.cklLst_Outputs = New System.Windows.Forms.CheckedListBox
        Me.lab_Colour = New System.Windows.Forms.Label
        Me.cmd_Colour = New System.Windows.Forms.Button
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.txt_TextSize = New System.Windows.Forms.TextBox
        Me.cmb_ExcelLocation = New System.Windows.Forms.ComboBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.cmb_FileLocation = New System.Windows.Forms.ComboBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.cmd_Restore = New System.Windows.Forms.Button
        Me.cmd_OK = New System.Windows.Forms.Button
        Me.cmd_Cancel = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.tab_Options.SuspendLayout()
        Me.tab_Analysis.SuspendLayout()
        Me.grp_EgressTimes.SuspendLayout()
        Me.grp_Sampling.SuspendLayout()
        Me.tab_Egress.SuspendLayout()
        Me.tab_FireandSmoke.SuspendLayout()
        Me.tab_Tenability.SuspendLayout()
        Me.grp_NormalEgress.SuspendLayout()
        Me.tab_General.SuspendLayout()
        Me.SuspendLayout()
        '
        'tab_Options
        '
        Me.tab_Options.Controls.Add(Me.tab_Analysis)
        Me.tab_Options.Controls.Add(Me.tab_Egress)
        Me.tab_Options.Controls.Add(Me.tab_FireandSmoke)
        Me.tab_Options.Controls.Add(Me.tab_Tenability)
        Me.tab_Options.Controls.Add(Me.tab_General)
        Me.tab_Options.Location = New System.Drawing.Point(12, 13)
        Me.tab_Options.Name = "tab_Options"
        Me.tab_Options.SelectedIndex = 0
        Me.tab_Options.Size = New System.Drawing.Size(417, 619)
        Me.tab_Options.TabIndex = 1
        '
        'tab_Analysis
        '
        Me.tab_Analysis.Controls.Add(Me.grp_EgressTimes)
        Me.tab_Analysis.Controls.Add(Me.grp_Sampling)
        Me.tab_Analysis.Controls.Add(Me.Label49)
        Me.tab_Analysis.Controls.Add(Me.txt_RndSeed)
        Me.tab_Analysis.Controls.Add(Me.Label11)
        Me.tab_Analysis.Controls.Add(Me.Label10)
        Me.tab_Analysis.Controls.Add(Me.Label6)
        Me.tab_Analysis.Controls.Add(Me.Label5)
        Me.tab_Analysis.Controls.Add(Me.txt_TimeStep)
        Me.tab_Analysis.Controls.Add(Me.txt_AnalysisTime)
        Me.tab_Analysis.Controls.Add(Me.Label3)
        Me.tab_Analysis.Controls.Add(Me.Label2)
        Me.tab_Analysis.Controls.Add(Me.Label1)
        Me.tab_Analysis.Location = New System.Drawing.Point(4, 22)
        Me.tab_Analysis.Name = "tab_Analysis"
        Me.tab_Analysis.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Analysis.Size = New System.Drawing.Size(409, 593)
        Me.tab_Analysis.TabIndex = 0
        Me.tab_Analysis.Text = "Analysis Parameters"
        Me.tab_Analysis.UseVisualStyleBackColor = True
        '
        'grp_EgressTimes
        '
        Me.grp_EgressTimes.Controls.Add(Me.txt_EgressUpdateInt)
        Me.grp_EgressTimes.Controls.Add(Me.Label56)
        Me.grp_EgressTimes.Controls.Add(Me.Label13)
        Me.grp_EgressTimes.Controls.Add(Me.txt_EgressTimeStep)
        Me.grp_EgressTimes.Location = New System.Drawing.Point(32, 92)
        Me.grp_EgressTimes.Name = "grp_EgressTimes"
        Me.grp_EgressTimes.Size = New System.Drawing.Size(262, 71)
        Me.grp_EgressTimes.TabIndex = 2
        '
        'txt_EgressUpdateInt
        '
        Me.txt_EgressUpdateInt.Location = New System.Drawing.Point(139, 12)
        Me.txt_EgressUpdateInt.Name = "txt_EgressUpdateInt"
        Me.txt_EgressUpdateInt.Size = New System.Drawing.Size(90, 20)
        Me.txt_EgressUpdateInt.TabIndex = 0
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(7, 6)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(126, 31)
        Me.Label56.TabIndex = 28
        Me.Label56.Text = "Update egress every... (Integer Value)"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(7, 38)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(123, 31)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Egress time step (sec)"
        '
        'txt_EgressTimeStep
        '
        Me.txt_EgressTimeStep.Enabled = False
        Me.txt_EgressTimeStep.Location = New System.Drawing.Point(139, 38)
        Me.txt_EgressTimeStep.Name = "txt_EgressTimeStep"
        Me.txt_EgressTimeStep.Size = New System.Drawing.Size(90, 20)
        Me.txt_EgressTimeStep.TabIndex = 1
        '
        'grp_Sampling
        '
        Me.grp_Sampling.Controls.Add(Me.Label66)
        Me.grp_Sampling.Controls.Add(Me.txt_Iteration)
        Me.grp_Sampling.Controls.Add(Me.chk_Comparative)
        Me.grp_Sampling.Controls.Add(Me.cmb_Units)
        Me.grp_Sampling.Controls.Add(Me.Label65)
        Me.grp_Sampling.Controls.Add(Me.Label40)
        Me.grp_Sampling.Controls.Add(Me.txt_Iterations)
        Me.grp_Sampling.Controls.Add(Me.rad_Latin)
        Me.grp_Sampling.Controls.Add(Me.rad_Monte)
        Me.grp_Sampling.Location = New System.Drawing.Point(42, 237)
        Me.grp_Sampling.Name = "grp_Sampling"
        Me.grp_Sampling.Size = New System.Drawing.Size(219, 200)
        Me.grp_Sampling.TabIndex = 32
        Me.grp_Sampling.TabStop = False
        Me.grp_Sampling.Text = "Sampling"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(13, 48)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(73, 29)
        Me.Label66.TabIndex = 33
        Me.Label66.Text = "Iteration to run"
        '
        'txt_Iteration
        '
        Me.txt_Iteration.Location = New System.Drawing.Point(103, 45)
        Me.txt_Iteration.Name = "txt_Iteration"
        Me.txt_Iteration.Size = New System.Drawing.Size(90, 20)
        Me.txt_Iteration.TabIndex = 1
        '
        'chk_Comparative
        '
        Me.chk_Comparative.AutoSize = True
        Me.chk_Comparative.Location = New System.Drawing.Point(13, 166)
        Me.chk_Comparative.Name = "chk_Comparative"
        Me.chk_Comparative.Size = New System.Drawing.Size(184, 17)
        Me.chk_Comparative.TabIndex = 31
        Me.chk_Comparative.Text = "Comparative only risk assessment"
        Me.chk_Comparative.UseVisualStyleBackColor = True
        '
        'cmb_Units
        '
        Me.cmb_Units.FormattingEnabled = True
        Me.cmb_Units.Items.AddRange(New Object() {"GBP", "USD", "AUD", "NZL", "YEN"})
        Me.cmb_Units.Location = New System.Drawing.Point(103, 123)
        Me.cmb_Units.Name = "cmb_Units"
        Me.cmb_Units.Size = New System.Drawing.Size(92, 21)
        Me.cmb_Units.TabIndex = 30
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(10, 126)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(87, 13)
        Me.Label65.TabIndex = 29
        Me.Label65.Text = "Units of currency"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(14, 19)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(76, 29)
        Me.Label40.TabIndex = 28
        Me.Label40.Text = "Iterations"
        '
        'txt_Iterations
        '
        Me.txt_Iterations.Location = New System.Drawing.Point(103, 19)
        Me.txt_Iterations.Name = "txt_Iterations"
        Me.txt_Iterations.Size = New System.Drawing.Size(90, 20)
        Me.txt_Iterations.TabIndex = 0
        '
        'rad_Latin
        '
        Me.rad_Latin.AutoSize = True
        Me.rad_Latin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rad_Latin.Location = New System.Drawing.Point(103, 96)
        Me.rad_Latin.Name = "rad_Latin"
        Me.rad_Latin.Size = New System.Drawing.Size(103, 17)
        Me.rad_Latin.TabIndex = 2
        Me.rad_Latin.Text = "Latin Hypercube"
        Me.rad_Latin.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.rad_Latin.UseVisualStyleBackColor = True
        '
        'rad_Monte
        '
        Me.rad_Monte.AutoSize = True
        Me.rad_Monte.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rad_Monte.Checked = True
        Me.rad_Monte.Location = New System.Drawing.Point(103, 73)
        Me.rad_Monte.Name = "rad_Monte"
        Me.rad_Monte.Size = New System.Drawing.Size(82, 17)
        Me.rad_Monte.TabIndex = 1
        Me.rad_Monte.TabStop = True
        Me.rad_Monte.Text = "Monte-Carlo"
        Me.rad_Monte.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(89, 168)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(76, 29)
        Me.Label49.TabIndex = 26
        Me.Label49.Text = "Random Seed"
        '
        'txt_RndSeed
        '
        Me.txt_RndSeed.Location = New System.Drawing.Point(171, 168)
        Me.txt_RndSeed.Name = "txt_RndSeed"
        Me.txt_RndSeed.Size = New System.Drawing.Size(90, 20)
        Me.txt_RndSeed.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(39, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(79, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Time step (sec)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(39, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Analysis time (sec)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(253, 113)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(0, 13)
        Me.Label6.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(190, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 4
        '
        'txt_TimeStep
        '
        Me.txt_TimeStep.Location = New System.Drawing.Point(171, 69)
        Me.txt_TimeStep.Name = "txt_TimeStep"
        Me.txt_TimeStep.Size = New System.Drawing.Size(90, 20)
        Me.txt_TimeStep.TabIndex = 1
        '
        'txt_AnalysisTime
        '
        Me.txt_AnalysisTime.Location = New System.Drawing.Point(171, 43)
        Me.txt_AnalysisTime.Name = "txt_AnalysisTime"
        Me.txt_AnalysisTime.Size = New System.Drawing.Size(90, 20)
        Me.txt_AnalysisTime.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 0
        '
        'tab_Egress
        '
        Me.tab_Egress.Controls.Add(Me.cmd_WalkingSpeed)
        Me.tab_Egress.Controls.Add(Me.Label80)
        Me.tab_Egress.Controls.Add(Me.Chk_IgnoreOverlapToOtherExits)
        Me.tab_Egress.Controls.Add(Me.chk_modifyMovingSlow)
        Me.tab_Egress.Controls.Add(Me.cmd_PhasedEgress)
        Me.tab_Egress.Controls.Add(Me.chk_ReuseWaypointsFromPreviousRuns)
        Me.tab_Egress.Controls.Add(Me.txt_UpdateWaypoint)
        Me.tab_Egress.Controls.Add(Me.Label42)
        Me.tab_Egress.Controls.Add(Me.chk_Hydraulic)
        Me.tab_Egress.Controls.Add(Me.chkAllocateNewExit)
        Me.tab_Egress.Controls.Add(Me.chkReuseWaypoints)
        Me.tab_Egress.Controls.Add(Me.Label69)
        Me.tab_Egress.Controls.Add(Me.Label68)
        Me.tab_Egress.Controls.Add(Me.txt_PercentSmkLayerFull)
        Me.tab_Egress.Controls.Add(Me.cmd_DistWalkingSpeedPremovementTime)
        Me.tab_Egress.Controls.Add(Me.chk_WeightWidth)
        Me.tab_Egress.Controls.Add(Me.chk_StopAnalysisWhenOutside)
        Me.tab_Egress.Controls.Add(Me.Label50)
        Me.tab_Egress.Controls.Add(Me.txt_RandomMovement)
        Me.tab_Egress.Controls.Add(Me.Label51)
        Me.tab_Egress.Controls.Add(Me.Label35)
        Me.tab_Egress.Controls.Add(Me.txt_PersonRadius)
        Me.tab_Egress.Controls.Add(Me.Label34)
        Me.tab_Egress.Controls.Add(Me.cmd_Graph)
        Me.tab_Egress.Controls.Add(Me.Label22)
        Me.tab_Egress.Controls.Add(Me.txt_StairUpFactor)
        Me.tab_Egress.Controls.Add(Me.txt_MaxDensity)
        Me.tab_Egress.Controls.Add(Me.Label41)
        Me.tab_Egress.Controls.Add(Me.Label20)
        Me.tab_Egress.Controls.Add(Me.Label19)
        Me.tab_Egress.Controls.Add(Me.txt_DF_Cru)
        Me.tab_Egress.Controls.Add(Me.txt_DF_Opt)
        Me.tab_Egress.Controls.Add(Me.txt_DF_Mod)
        Me.tab_Egress.Controls.Add(Me.txt_CF_Cru)
        Me.tab_Egress.Controls.Add(Me.txt_CF_Opt)
        Me.tab_Egress.Controls.Add(Me.txt_CF_Mod)
        Me.tab_Egress.Controls.Add(Me.txt_SF_Cru)
        Me.tab_Egress.Controls.Add(Me.txt_SF_Opt)
        Me.tab_Egress.Controls.Add(Me.Label16)
        Me.tab_Egress.Controls.Add(Me.Label17)
        Me.tab_Egress.Controls.Add(Me.Label18)
        Me.tab_Egress.Controls.Add(Me.txt_SF_Mod)
        Me.tab_Egress.Controls.Add(Me.txt_DD_Cru)
        Me.tab_Egress.Controls.Add(Me.txt_DD_Opt)
        Me.tab_Egress.Controls.Add(Me.txt_DD_Mod)
        Me.tab_Egress.Controls.Add(Me.txt_CD_Cru)
        Me.tab_Egress.Controls.Add(Me.txt_CD_Opt)
        Me.tab_Egress.Controls.Add(Me.txt_CD_Mod)
        Me.tab_Egress.Controls.Add(Me.txt_SD_Cru)
        Me.tab_Egress.Controls.Add(Me.txt_SD_Opt)
        Me.tab_Egress.Controls.Add(Me.Label15)
        Me.tab_Egress.Controls.Add(Me.Label14)
        Me.tab_Egress.Controls.Add(Me.Label12)
        Me.tab_Egress.Controls.Add(Me.Label9)
        Me.tab_Egress.Controls.Add(Me.Label8)
        Me.tab_Egress.Controls.Add(Me.Label7)
        Me.tab_Egress.Controls.Add(Me.txt_SD_Mod)
        Me.tab_Egress.Location = New System.Drawing.Point(4, 22)
        Me.tab_Egress.Name = "tab_Egress"
        Me.tab_Egress.Size = New System.Drawing.Size(409, 593)
        Me.tab_Egress.TabIndex = 2
        Me.tab_Egress.Text = "Exit flow rates (p/m/s)"
        Me.tab_Egress.UseVisualStyleBackColor = True
        '
        'cmd_WalkingSpeed
        '
        Me.cmd_WalkingSpeed.Location = New System.Drawing.Point(27, 268)
        Me.cmd_WalkingSpeed.Name = "cmd_WalkingSpeed"
        Me.cmd_WalkingSpeed.Size = New System.Drawing.Size(168, 21)
        Me.cmd_WalkingSpeed.TabIndex = 86
        Me.cmd_WalkingSpeed.Text = "Walking Speed >> "
        Me.cmd_WalkingSpeed.UseVisualStyleBackColor = True
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(339, 561)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(14, 13)
        Me.Label80.TabIndex = 85
        Me.Label80.Text = "#"
        '
        'Chk_IgnoreOverlapToOtherExits
        '
        Me.Chk_IgnoreOverlapToOtherExits.Location = New System.Drawing.Point(21, 295)
        Me.Chk_IgnoreOverlapToOtherExits.Name = "Chk_IgnoreOverlapToOtherExits"
        Me.Chk_IgnoreOverlapToOtherExits.Size = New System.Drawing.Size(288, 22)
        Me.Chk_IgnoreOverlapToOtherExits.TabIndex = 22
        Me.Chk_IgnoreOverlapToOtherExits.Text = "Ignore overlap for people going to other exit types"
        Me.Chk_IgnoreOverlapToOtherExits.UseVisualStyleBackColor = True
        '
        'chk_modifyMovingSlow
        '
        Me.chk_modifyMovingSlow.Location = New System.Drawing.Point(27, 526)
        Me.chk_modifyMovingSlow.Name = "chk_modifyMovingSlow"
        Me.chk_modifyMovingSlow.Size = New System.Drawing.Size(191, 35)
        Me.chk_modifyMovingSlow.TabIndex = 38
        Me.chk_modifyMovingSlow.Text = "Increase persons 'area' when moving"
        Me.chk_modifyMovingSlow.UseVisualStyleBackColor = True
        '
        'cmd_PhasedEgress
        '
        Me.cmd_PhasedEgress.Location = New System.Drawing.Point(27, 394)
        Me.cmd_PhasedEgress.Name = "cmd_PhasedEgress"
        Me.cmd_PhasedEgress.Size = New System.Drawing.Size(168, 39)
        Me.cmd_PhasedEgress.TabIndex = 29
        Me.cmd_PhasedEgress.Text = "Detection & Phased Egress Strategy"
        Me.cmd_PhasedEgress.UseVisualStyleBackColor = True
        '
        'chk_ReuseWaypointsFromPreviousRuns
        '
        Me.chk_ReuseWaypointsFromPreviousRuns.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chk_ReuseWaypointsFromPreviousRuns.Location = New System.Drawing.Point(207, 508)
        Me.chk_ReuseWaypointsFromPreviousRuns.Name = "chk_ReuseWaypointsFromPreviousRuns"
        Me.chk_ReuseWaypointsFromPreviousRuns.Size = New System.Drawing.Size(185, 44)
        Me.chk_ReuseWaypointsFromPreviousRuns.TabIndex = 37
        Me.chk_ReuseWaypointsFromPreviousRuns.Text = "Reuse Waypoints From Previous Runs (warning, may not provide repeatable cases)"
        Me.chk_ReuseWaypointsFromPreviousRuns.UseVisualStyleBackColor = True
        '
        'txt_UpdateWaypoint
        '
        Me.txt_UpdateWaypoint.Location = New System.Drawing.Point(288, 561)
        Me.txt_UpdateWaypoint.Name = "txt_UpdateWaypoint"
        Me.txt_UpdateWaypoint.Size = New System.Drawing.Size(43, 20)
        Me.txt_UpdateWaypoint.TabIndex = 38
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(24, 561)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(250, 31)
        Me.Label42.TabIndex = 39
        Me.Label42.Text = "Update egress waypoint time step (Integer Value)"
        '
        'chk_Hydraulic
        '
        Me.chk_Hydraulic.AutoSize = True
        Me.chk_Hydraulic.Location = New System.Drawing.Point(297, 135)
        Me.chk_Hydraulic.Name = "chk_Hydraulic"
        Me.chk_Hydraulic.Size = New System.Drawing.Size(100, 17)
        Me.chk_Hydraulic.TabIndex = 38
        Me.chk_Hydraulic.Text = "Hydraulic Mode"
        Me.chk_Hydraulic.UseVisualStyleBackColor = True
        Me.chk_Hydraulic.Visible = False
        '
        'chkAllocateNewExit
        '
        Me.chkAllocateNewExit.AutoSize = True
        Me.chkAllocateNewExit.Checked = True
        Me.chkAllocateNewExit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllocateNewExit.Location = New System.Drawing.Point(27, 485)
        Me.chkAllocateNewExit.Name = "chkAllocateNewExit"
        Me.chkAllocateNewExit.Size = New System.Drawing.Size(216, 17)
        Me.chkAllocateNewExit.TabIndex = 35
        Me.chkAllocateNewExit.Text = "Allocate a new exit, if current exit is busy"
        Me.chkAllocateNewExit.UseVisualStyleBackColor = True
        '
        'chkReuseWaypoints
        '
        Me.chkReuseWaypoints.AutoSize = True
        Me.chkReuseWaypoints.Checked = True
        Me.chkReuseWaypoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReuseWaypoints.Location = New System.Drawing.Point(27, 508)
        Me.chkReuseWaypoints.Name = "chkReuseWaypoints"
        Me.chkReuseWaypoints.Size = New System.Drawing.Size(177, 17)
        Me.chkReuseWaypoints.TabIndex = 36
        Me.chkReuseWaypoints.Text = "Reuse known waypoints (faster)"
        Me.chkReuseWaypoints.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(264, 402)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(25, 29)
        Me.Label69.TabIndex = 32
        Me.Label69.Text = "%"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(213, 372)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(155, 27)
        Me.Label68.TabIndex = 30
        Me.Label68.Text = "Percent smoke layer before all occupants in zone start egress."
        '
        'txt_PercentSmkLayerFull
        '
        Me.txt_PercentSmkLayerFull.Location = New System.Drawing.Point(215, 402)
        Me.txt_PercentSmkLayerFull.Name = "txt_PercentSmkLayerFull"
        Me.txt_PercentSmkLayerFull.Size = New System.Drawing.Size(43, 20)
        Me.txt_PercentSmkLayerFull.TabIndex = 31
        '
        'cmd_DistWalkingSpeedPremovementTime
        '
        Me.cmd_DistWalkingSpeedPremovementTime.Location = New System.Drawing.Point(27, 353)
        Me.cmd_DistWalkingSpeedPremovementTime.Name = "cmd_DistWalkingSpeedPremovementTime"
        Me.cmd_DistWalkingSpeedPremovementTime.Size = New System.Drawing.Size(168, 39)
        Me.cmd_DistWalkingSpeedPremovementTime.TabIndex = 28
        Me.cmd_DistWalkingSpeedPremovementTime.Text = "Distribution - walking speeds and premovement times"
        Me.cmd_DistWalkingSpeedPremovementTime.UseVisualStyleBackColor = True
        '
        'chk_WeightWidth
        '
        Me.chk_WeightWidth.AutoSize = True
        Me.chk_WeightWidth.Checked = True
        Me.chk_WeightWidth.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_WeightWidth.Location = New System.Drawing.Point(27, 462)
        Me.chk_WeightWidth.Name = "chk_WeightWidth"
        Me.chk_WeightWidth.Size = New System.Drawing.Size(320, 17)
        Me.chk_WeightWidth.TabIndex = 34
        Me.chk_WeightWidth.Text = "Weight the choice of exit based on relative width and distance"
        Me.chk_WeightWidth.UseVisualStyleBackColor = True
        '
        'chk_StopAnalysisWhenOutside
        '
        Me.chk_StopAnalysisWhenOutside.AutoSize = True
        Me.chk_StopAnalysisWhenOutside.Location = New System.Drawing.Point(27, 439)
        Me.chk_StopAnalysisWhenOutside.Name = "chk_StopAnalysisWhenOutside"
        Me.chk_StopAnalysisWhenOutside.Size = New System.Drawing.Size(247, 17)
        Me.chk_StopAnalysisWhenOutside.TabIndex = 33
        Me.chk_StopAnalysisWhenOutside.Text = "Stop analysis when everybody outside (or fatal)"
        Me.chk_StopAnalysisWhenOutside.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(381, 330)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(14, 13)
        Me.Label50.TabIndex = 27
        Me.Label50.Text = "#"
        '
        'txt_RandomMovement
        '
        Me.txt_RandomMovement.Location = New System.Drawing.Point(331, 327)
        Me.txt_RandomMovement.Name = "txt_RandomMovement"
        Me.txt_RandomMovement.Size = New System.Drawing.Size(44, 20)
        Me.txt_RandomMovement.TabIndex = 26
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(236, 320)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(95, 31)
        Me.Label51.TabIndex = 25
        Me.Label51.Text = "Random movement factor at low density"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(142, 330)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(15, 13)
        Me.Label35.TabIndex = 24
        Me.Label35.Text = "m"
        '
        'txt_PersonRadius
        '
        Me.txt_PersonRadius.Location = New System.Drawing.Point(92, 327)
        Me.txt_PersonRadius.Name = "txt_PersonRadius"
        Me.txt_PersonRadius.Size = New System.Drawing.Size(44, 20)
        Me.txt_PersonRadius.TabIndex = 23
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(18, 320)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 28)
        Me.Label34.TabIndex = 22
        Me.Label34.Text = "Person density radius"
        '
        'cmd_Graph
        '
        Me.cmd_Graph.Location = New System.Drawing.Point(267, 217)
        Me.cmd_Graph.Name = "cmd_Graph"
        Me.cmd_Graph.Size = New System.Drawing.Size(131, 21)
        Me.cmd_Graph.TabIndex = 21
        Me.cmd_Graph.Text = "Graph Flow Rate >>"
        Me.cmd_Graph.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(135, 245)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 13)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "Stair up factor"
        '
        'txt_StairUpFactor
        '
        Me.txt_StairUpFactor.Location = New System.Drawing.Point(214, 242)
        Me.txt_StairUpFactor.Name = "txt_StairUpFactor"
        Me.txt_StairUpFactor.Size = New System.Drawing.Size(44, 20)
        Me.txt_StairUpFactor.TabIndex = 19
        '
        'txt_MaxDensity
        '
        Me.txt_MaxDensity.Location = New System.Drawing.Point(216, 136)
        Me.txt_MaxDensity.Name = "txt_MaxDensity"
        Me.txt_MaxDensity.Size = New System.Drawing.Size(44, 20)
        Me.txt_MaxDensity.TabIndex = 9
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(89, 139)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(87, 13)
        Me.Label41.TabIndex = 45
        Me.Label41.Text = "Maximum density"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(305, 187)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(55, 26)
        Me.Label20.TabIndex = 42
        Me.Label20.Text = "Flow Rate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(p/m/s)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(305, 77)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 26)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Density" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(p/m2)"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_DF_Cru
        '
        Me.txt_DF_Cru.Location = New System.Drawing.Point(214, 217)
        Me.txt_DF_Cru.Name = "txt_DF_Cru"
        Me.txt_DF_Cru.Size = New System.Drawing.Size(44, 20)
        Me.txt_DF_Cru.TabIndex = 18
        '
        'txt_DF_Opt
        '
        Me.txt_DF_Opt.Location = New System.Drawing.Point(152, 217)
        Me.txt_DF_Opt.Name = "txt_DF_Opt"
        Me.txt_DF_Opt.Size = New System.Drawing.Size(44, 20)
        Me.txt_DF_Opt.TabIndex = 17
        '
        'txt_DF_Mod
        '
        Me.txt_DF_Mod.Location = New System.Drawing.Point(90, 217)
        Me.txt_DF_Mod.Name = "txt_DF_Mod"
        Me.txt_DF_Mod.Size = New System.Drawing.Size(44, 20)
        Me.txt_DF_Mod.TabIndex = 16
        '
        'txt_CF_Cru
        '
        Me.txt_CF_Cru.Location = New System.Drawing.Point(214, 191)
        Me.txt_CF_Cru.Name = "txt_CF_Cru"
        Me.txt_CF_Cru.Size = New System.Drawing.Size(44, 20)
        Me.txt_CF_Cru.TabIndex = 15
        '
        'txt_CF_Opt
        '
        Me.txt_CF_Opt.Location = New System.Drawing.Point(152, 191)
        Me.txt_CF_Opt.Name = "txt_CF_Opt"
        Me.txt_CF_Opt.Size = New System.Drawing.Size(44, 20)
        Me.txt_CF_Opt.TabIndex = 14
        '
        'txt_CF_Mod
        '
        Me.txt_CF_Mod.Location = New System.Drawing.Point(90, 191)
        Me.txt_CF_Mod.Name = "txt_CF_Mod"
        Me.txt_CF_Mod.Size = New System.Drawing.Size(44, 20)
        Me.txt_CF_Mod.TabIndex = 13
        '
        'txt_SF_Cru
        '
        Me.txt_SF_Cru.Location = New System.Drawing.Point(214, 162)
        Me.txt_SF_Cru.Name = "txt_SF_Cru"
        Me.txt_SF_Cru.Size = New System.Drawing.Size(44, 20)
        Me.txt_SF_Cru.TabIndex = 12
        '
        'txt_SF_Opt
        '
        Me.txt_SF_Opt.Location = New System.Drawing.Point(152, 162)
        Me.txt_SF_Opt.Name = "txt_SF_Opt"
        Me.txt_SF_Opt.Size = New System.Drawing.Size(44, 20)
        Me.txt_SF_Opt.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(24, 217)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 13)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Doorway"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(24, 191)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(43, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Corridor"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(24, 162)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(28, 13)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = "Stair"
        '
        'txt_SF_Mod
        '
        Me.txt_SF_Mod.Location = New System.Drawing.Point(90, 162)
        Me.txt_SF_Mod.Name = "txt_SF_Mod"
        Me.txt_SF_Mod.Size = New System.Drawing.Size(44, 20)
        Me.txt_SF_Mod.TabIndex = 10
        '
        'txt_DD_Cru
        '
        Me.txt_DD_Cru.Location = New System.Drawing.Point(216, 110)
        Me.txt_DD_Cru.Name = "txt_DD_Cru"
        Me.txt_DD_Cru.Size = New System.Drawing.Size(44, 20)
        Me.txt_DD_Cru.TabIndex = 8
        '
        'txt_DD_Opt
        '
        Me.txt_DD_Opt.Location = New System.Drawing.Point(154, 110)
        Me.txt_DD_Opt.Name = "txt_DD_Opt"
        Me.txt_DD_Opt.Size = New System.Drawing.Size(44, 20)
        Me.txt_DD_Opt.TabIndex = 7
        '
        'txt_DD_Mod
        '
        Me.txt_DD_Mod.Location = New System.Drawing.Point(92, 110)
        Me.txt_DD_Mod.Name = "txt_DD_Mod"
        Me.txt_DD_Mod.Size = New System.Drawing.Size(44, 20)
        Me.txt_DD_Mod.TabIndex = 6
        '
        'txt_CD_Cru
        '
        Me.txt_CD_Cru.Location = New System.Drawing.Point(216, 84)
        Me.txt_CD_Cru.Name = "txt_CD_Cru"
        Me.txt_CD_Cru.Size = New System.Drawing.Size(44, 20)
        Me.txt_CD_Cru.TabIndex = 5
        '
        'txt_CD_Opt
        '
        Me.txt_CD_Opt.Location = New System.Drawing.Point(154, 84)
        Me.txt_CD_Opt.Name = "txt_CD_Opt"
        Me.txt_CD_Opt.Size = New System.Drawing.Size(44, 20)
        Me.txt_CD_Opt.TabIndex = 4
        '
        'txt_CD_Mod
        '
        Me.txt_CD_Mod.Location = New System.Drawing.Point(92, 84)
        Me.txt_CD_Mod.Name = "txt_CD_Mod"
        Me.txt_CD_Mod.Size = New System.Drawing.Size(44, 20)
        Me.txt_CD_Mod.TabIndex = 3
        '
        'txt_SD_Cru
        '
        Me.txt_SD_Cru.Location = New System.Drawing.Point(216, 55)
        Me.txt_SD_Cru.Name = "txt_SD_Cru"
        Me.txt_SD_Cru.Size = New System.Drawing.Size(44, 20)
        Me.txt_SD_Cru.TabIndex = 2
        '
        'txt_SD_Opt
        '
        Me.txt_SD_Opt.Location = New System.Drawing.Point(154, 55)
        Me.txt_SD_Opt.Name = "txt_SD_Opt"
        Me.txt_SD_Opt.Size = New System.Drawing.Size(44, 20)
        Me.txt_SD_Opt.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(213, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(34, 13)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Crush"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(89, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Moderate"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(151, 29)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Optimum"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(24, 110)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Doorway"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 84)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Corridor"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Stair"
        '
        'txt_SD_Mod
        '
        Me.txt_SD_Mod.Location = New System.Drawing.Point(92, 55)
        Me.txt_SD_Mod.Name = "txt_SD_Mod"
        Me.txt_SD_Mod.Size = New System.Drawing.Size(44, 20)
        Me.txt_SD_Mod.TabIndex = 0
        '
        'tab_FireandSmoke
        '
        Me.tab_FireandSmoke.Controls.Add(Me.chk_ShowNPPFlows)
        Me.tab_FireandSmoke.Controls.Add(Me.chk_HorizontalEntrainment)
        Me.tab_FireandSmoke.Controls.Add(Me.Label33)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_Temp)
        Me.tab_FireandSmoke.Controls.Add(Me.chk_ModelFlashover)
        Me.tab_FireandSmoke.Controls.Add(Me.chk_Radiation)
        Me.tab_FireandSmoke.Controls.Add(Me.chk_Diffusion)
        Me.tab_FireandSmoke.Controls.Add(Me.Label25)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_COVent)
        Me.tab_FireandSmoke.Controls.Add(Me.Label26)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_COFuel)
        Me.tab_FireandSmoke.Controls.Add(Me.Label27)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_MassParticulateVent)
        Me.tab_FireandSmoke.Controls.Add(Me.Label28)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_MassParticulateFuel)
        Me.tab_FireandSmoke.Controls.Add(Me.Label29)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_FuelBedTime)
        Me.tab_FireandSmoke.Controls.Add(Me.Label30)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_FlashoverComplete)
        Me.tab_FireandSmoke.Controls.Add(Me.Label31)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_CombustionEff)
        Me.tab_FireandSmoke.Controls.Add(Me.Label32)
        Me.tab_FireandSmoke.Controls.Add(Me.txt_ConvectivePortion)
        Me.tab_FireandSmoke.Location = New System.Drawing.Point(4, 22)
        Me.tab_FireandSmoke.Name = "tab_FireandSmoke"
        Me.tab_FireandSmoke.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_FireandSmoke.Size = New System.Drawing.Size(409, 593)
        Me.tab_FireandSmoke.TabIndex = 3
        Me.tab_FireandSmoke.Text = "Fire & Smoke"
        Me.tab_FireandSmoke.UseVisualStyleBackColor = True
        '
        'chk_ShowNPPFlows
        '
        Me.chk_ShowNPPFlows.AutoSize = True
        Me.chk_ShowNPPFlows.Checked = True
        Me.chk_ShowNPPFlows.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ShowNPPFlows.Location = New System.Drawing.Point(43, 423)
        Me.chk_ShowNPPFlows.Name = "chk_ShowNPPFlows"
        Me.chk_ShowNPPFlows.Size = New System.Drawing.Size(212, 17)
        Me.chk_ShowNPPFlows.TabIndex = 50
        Me.chk_ShowNPPFlows.Text = "Show NPP flows through window vents"
        Me.chk_ShowNPPFlows.UseVisualStyleBackColor = True
        '
        'chk_HorizontalEntrainment
        '
        Me.chk_HorizontalEntrainment.AutoSize = True
        Me.chk_HorizontalEntrainment.Checked = True
        Me.chk_HorizontalEntrainment.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_HorizontalEntrainment.Location = New System.Drawing.Point(43, 306)
        Me.chk_HorizontalEntrainment.Name = "chk_HorizontalEntrainment"
        Me.chk_HorizontalEntrainment.Size = New System.Drawing.Size(297, 17)
        Me.chk_HorizontalEntrainment.TabIndex = 49
        Me.chk_HorizontalEntrainment.Text = "Include horizontal entrainment at window/ layer interfaces"
        Me.chk_HorizontalEntrainment.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(38, 375)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(120, 13)
        Me.Label33.TabIndex = 48
        Me.Label33.Text = "Ambient temperature (C)"
        '
        'txt_Temp
        '
        Me.txt_Temp.Location = New System.Drawing.Point(229, 375)
        Me.txt_Temp.Name = "txt_Temp"
        Me.txt_Temp.Size = New System.Drawing.Size(90, 20)
        Me.txt_Temp.TabIndex = 47
        '
        'chk_ModelFlashover
        '
        Me.chk_ModelFlashover.AutoSize = True
        Me.chk_ModelFlashover.Checked = True
        Me.chk_ModelFlashover.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ModelFlashover.Location = New System.Drawing.Point(43, 135)
        Me.chk_ModelFlashover.Name = "chk_ModelFlashover"
        Me.chk_ModelFlashover.Size = New System.Drawing.Size(198, 17)
        Me.chk_ModelFlashover.TabIndex = 45
        Me.chk_ModelFlashover.Text = "Model flashover HRR for every zone"
        Me.chk_ModelFlashover.UseVisualStyleBackColor = True
        '
        'chk_Radiation
        '
        Me.chk_Radiation.AutoSize = True
        Me.chk_Radiation.Checked = True
        Me.chk_Radiation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Radiation.Location = New System.Drawing.Point(43, 329)
        Me.chk_Radiation.Name = "chk_Radiation"
        Me.chk_Radiation.Size = New System.Drawing.Size(246, 17)
        Me.chk_Radiation.TabIndex = 44
        Me.chk_Radiation.Text = "Include thermal radiation loss from the hot layer"
        Me.chk_Radiation.UseVisualStyleBackColor = True
        '
        'chk_Diffusion
        '
        Me.chk_Diffusion.AutoSize = True
        Me.chk_Diffusion.Checked = True
        Me.chk_Diffusion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Diffusion.Location = New System.Drawing.Point(43, 283)
        Me.chk_Diffusion.Name = "chk_Diffusion"
        Me.chk_Diffusion.Size = New System.Drawing.Size(214, 17)
        Me.chk_Diffusion.TabIndex = 43
        Me.chk_Diffusion.Text = "Include horizontal diffusion into hot layer"
        Me.chk_Diffusion.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(40, 246)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(149, 13)
        Me.Label25.TabIndex = 42
        Me.Label25.Text = "CO yield, ventilation controlled"
        '
        'txt_COVent
        '
        Me.txt_COVent.Location = New System.Drawing.Point(231, 246)
        Me.txt_COVent.Name = "txt_COVent"
        Me.txt_COVent.Size = New System.Drawing.Size(90, 20)
        Me.txt_COVent.TabIndex = 41
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(40, 220)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(139, 13)
        Me.Label26.TabIndex = 40
        Me.Label26.Text = "CO yield, fuel bed controlled"
        '
        'txt_COFuel
        '
        Me.txt_COFuel.Location = New System.Drawing.Point(231, 220)
        Me.txt_COFuel.Name = "txt_COFuel"
        Me.txt_COFuel.Size = New System.Drawing.Size(90, 20)
        Me.txt_COFuel.TabIndex = 39
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(40, 194)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(187, 13)
        Me.Label27.TabIndex = 38
        Me.Label27.Text = "Mass particulate, ventilation controlled"
        '
        'txt_MassParticulateVent
        '
        Me.txt_MassParticulateVent.Location = New System.Drawing.Point(231, 194)
        Me.txt_MassParticulateVent.Name = "txt_MassParticulateVent"
        Me.txt_MassParticulateVent.Size = New System.Drawing.Size(90, 20)
        Me.txt_MassParticulateVent.TabIndex = 37
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(40, 168)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(177, 13)
        Me.Label28.TabIndex = 36
        Me.Label28.Text = "Mass particulate, fuel bed controlled"
        '
        'txt_MassParticulateFuel
        '
        Me.txt_MassParticulateFuel.Location = New System.Drawing.Point(231, 168)
        Me.txt_MassParticulateFuel.Name = "txt_MassParticulateFuel"
        Me.txt_MassParticulateFuel.Size = New System.Drawing.Size(90, 20)
        Me.txt_MassParticulateFuel.TabIndex = 35
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(40, 106)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(94, 26)
        Me.Label29.TabIndex = 34
        Me.Label29.Text = "Fuelbed controlled" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "burn time (sec)"
        '
        'txt_FuelBedTime
        '
        Me.txt_FuelBedTime.Location = New System.Drawing.Point(231, 106)
        Me.txt_FuelBedTime.Name = "txt_FuelBedTime"
        Me.txt_FuelBedTime.Size = New System.Drawing.Size(90, 20)
        Me.txt_FuelBedTime.TabIndex = 33
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(40, 80)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(99, 13)
        Me.Label30.TabIndex = 32
        Me.Label30.Text = "Flashover complete"
        '
        'txt_FlashoverComplete
        '
        Me.txt_FlashoverComplete.Location = New System.Drawing.Point(231, 80)
        Me.txt_FlashoverComplete.Name = "txt_FlashoverComplete"
        Me.txt_FlashoverComplete.Size = New System.Drawing.Size(90, 20)
        Me.txt_FlashoverComplete.TabIndex = 31
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(40, 54)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 13)
        Me.Label31.TabIndex = 30
        Me.Label31.Text = "Combustion efficiency"
        '
        'txt_CombustionEff
        '
        Me.txt_CombustionEff.Location = New System.Drawing.Point(231, 54)
        Me.txt_CombustionEff.Name = "txt_CombustionEff"
        Me.txt_CombustionEff.Size = New System.Drawing.Size(90, 20)
        Me.txt_CombustionEff.TabIndex = 29
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(40, 28)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(135, 13)
        Me.Label32.TabIndex = 28
        Me.Label32.Text = "Convective portion of HRR"
        '
        'txt_ConvectivePortion
        '
        Me.txt_ConvectivePortion.Location = New System.Drawing.Point(231, 28)
        Me.txt_ConvectivePortion.Name = "txt_ConvectivePortion"
        Me.txt_ConvectivePortion.Size = New System.Drawing.Size(90, 20)
        Me.txt_ConvectivePortion.TabIndex = 27
        '
        'tab_Tenability
        '
        Me.tab_Tenability.Controls.Add(Me.Label72)
        Me.tab_Tenability.Controls.Add(Me.Label73)
        Me.tab_Tenability.Controls.Add(Me.txt_MaxRaditionFlux)
        Me.tab_Tenability.Controls.Add(Me.Label70)
        Me.tab_Tenability.Controls.Add(Me.Label71)
        Me.tab_Tenability.Controls.Add(Me.txt_MinVisibility)
        Me.tab_Tenability.Controls.Add(Me.cmd_PersonHeightDist)
        Me.tab_Tenability.Controls.Add(Me.cmd_Dist)
        Me.tab_Tenability.Controls.Add(Me.Label61)
        Me.tab_Tenability.Controls.Add(Me.Label63)
        Me.tab_Tenability.Controls.Add(Me.txt_MaxSmkTemp)
        Me.tab_Tenability.Controls.Add(Me.Label62)
        Me.tab_Tenability.Controls.Add(Me.Label64)
        Me.tab_Tenability.Controls.Add(Me.txt_FED_Lethal)
        Me.tab_Tenability.Controls.Add(Me.grp_NormalEgress)
        Me.tab_Tenability.Controls.Add(Me.Label55)
        Me.tab_Tenability.Controls.Add(Me.txt_Continue)
        Me.tab_Tenability.Controls.Add(Me.Label54)
        Me.tab_Tenability.Controls.Add(Me.Label52)
        Me.tab_Tenability.Controls.Add(Me.txt_TurnBack)
        Me.tab_Tenability.Controls.Add(Me.Label53)
        Me.tab_Tenability.Controls.Add(Me.Label48)
        Me.tab_Tenability.Controls.Add(Me.txt_TenFatal)
        Me.tab_Tenability.Controls.Add(Me.Label45)
        Me.tab_Tenability.Controls.Add(Me.Label47)
        Me.tab_Tenability.Controls.Add(Me.Label43)
        Me.tab_Tenability.Controls.Add(Me.Label44)
        Me.tab_Tenability.Controls.Add(Me.txt_TenMajor)
        Me.tab_Tenability.Controls.Add(Me.Label46)
        Me.tab_Tenability.Controls.Add(Me.txt_TenMinor)
        Me.tab_Tenability.Controls.Add(Me.Label37)
        Me.tab_Tenability.Controls.Add(Me.Label39)
        Me.tab_Tenability.Controls.Add(Me.Label38)
        Me.tab_Tenability.Controls.Add(Me.Label36)
        Me.tab_Tenability.Controls.Add(Me.txt_K_Incap)
        Me.tab_Tenability.Location = New System.Drawing.Point(4, 22)
        Me.tab_Tenability.Name = "tab_Tenability"
        Me.tab_Tenability.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Tenability.Size = New System.Drawing.Size(409, 593)
        Me.tab_Tenability.TabIndex = 4
        Me.tab_Tenability.Text = "Tenability"
        Me.tab_Tenability.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(304, 188)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(43, 13)
        Me.Label72.TabIndex = 74
        Me.Label72.Text = "kW/m2"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(17, 188)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(113, 13)
        Me.Label73.TabIndex = 73
        Me.Label73.Text = "Maximum radiation flux"
        '
        'txt_MaxRaditionFlux
        '
        Me.txt_MaxRaditionFlux.Location = New System.Drawing.Point(208, 188)
        Me.txt_MaxRaditionFlux.Name = "txt_MaxRaditionFlux"
        Me.txt_MaxRaditionFlux.Size = New System.Drawing.Size(90, 20)
        Me.txt_MaxRaditionFlux.TabIndex = 72
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(304, 47)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(15, 13)
        Me.Label70.TabIndex = 71
        Me.Label70.Text = "m"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(17, 50)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(147, 13)
        Me.Label71.TabIndex = 70
        Me.Label71.Text = "Minimum visibility (minor injury)"
        '
        'txt_MinVisibility
        '
        Me.txt_MinVisibility.Location = New System.Drawing.Point(208, 47)
        Me.txt_MinVisibility.Name = "txt_MinVisibility"
        Me.txt_MinVisibility.Size = New System.Drawing.Size(90, 20)
        Me.txt_MinVisibility.TabIndex = 69
        '
        'cmd_PersonHeightDist
        '
        Me.cmd_PersonHeightDist.Location = New System.Drawing.Point(208, 21)
        Me.cmd_PersonHeightDist.Name = "cmd_PersonHeightDist"
        Me.cmd_PersonHeightDist.Size = New System.Drawing.Size(90, 20)
        Me.cmd_PersonHeightDist.TabIndex = 68
        Me.cmd_PersonHeightDist.Text = "Distribution"
        Me.cmd_PersonHeightDist.UseVisualStyleBackColor = True
        '
        'cmd_Dist
        '
        Me.cmd_Dist.Location = New System.Drawing.Point(208, 99)
        Me.cmd_Dist.Name = "cmd_Dist"
        Me.cmd_Dist.Size = New System.Drawing.Size(90, 20)
        Me.cmd_Dist.TabIndex = 67
        Me.cmd_Dist.Text = "Distribution"
        Me.cmd_Dist.UseVisualStyleBackColor = True
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(304, 162)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(14, 13)
        Me.Label61.TabIndex = 66
        Me.Label61.Text = "C"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(17, 162)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(144, 13)
        Me.Label63.TabIndex = 65
        Me.Label63.Text = "Maximum smoke temperature"
        '
        'txt_MaxSmkTemp
        '
        Me.txt_MaxSmkTemp.Location = New System.Drawing.Point(208, 162)
        Me.txt_MaxSmkTemp.Name = "txt_MaxSmkTemp"
        Me.txt_MaxSmkTemp.Size = New System.Drawing.Size(90, 20)
        Me.txt_MaxSmkTemp.TabIndex = 64
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(304, 125)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(14, 13)
        Me.Label62.TabIndex = 63
        Me.Label62.Text = "#"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(17, 125)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(180, 26)
        Me.Label64.TabIndex = 61
        Me.Label64.Text = "FED - Lethal (multiple of incapacitation dose)"
        '
        'txt_FED_Lethal
        '
        Me.txt_FED_Lethal.Location = New System.Drawing.Point(208, 125)
        Me.txt_FED_Lethal.Name = "txt_FED_Lethal"
        Me.txt_FED_Lethal.Size = New System.Drawing.Size(90, 20)
        Me.txt_FED_Lethal.TabIndex = 2
        '
        'grp_NormalEgress
        '
        Me.grp_NormalEgress.Controls.Add(Me.rad_NoAssumeFullEgress)
        Me.grp_NormalEgress.Controls.Add(Me.rad_YesRestrictEgress)
        Me.grp_NormalEgress.Controls.Add(Me.Label4)
        Me.grp_NormalEgress.Location = New System.Drawing.Point(15, 336)
        Me.grp_NormalEgress.Name = "grp_NormalEgress"
        Me.grp_NormalEgress.Size = New System.Drawing.Size(379, 122)
        Me.grp_NormalEgress.TabIndex = 9
        Me.grp_NormalEgress.TabStop = False
        Me.grp_NormalEgress.Text = "Model normal egress?"
        '
        'rad_NoAssumeFullEgress
        '
        Me.rad_NoAssumeFullEgress.AutoSize = True
        Me.rad_NoAssumeFullEgress.Checked = True
        Me.rad_NoAssumeFullEgress.Location = New System.Drawing.Point(183, 93)
        Me.rad_NoAssumeFullEgress.Name = "rad_NoAssumeFullEgress"
        Me.rad_NoAssumeFullEgress.Size = New System.Drawing.Size(39, 17)
        Me.rad_NoAssumeFullEgress.TabIndex = 1
        Me.rad_NoAssumeFullEgress.TabStop = True
        Me.rad_NoAssumeFullEgress.Text = "No"
        Me.rad_NoAssumeFullEgress.UseVisualStyleBackColor = True
        '
        'rad_YesRestrictEgress
        '
        Me.rad_YesRestrictEgress.AutoSize = True
        Me.rad_YesRestrictEgress.Location = New System.Drawing.Point(120, 93)
        Me.rad_YesRestrictEgress.Name = "rad_YesRestrictEgress"
        Me.rad_YesRestrictEgress.Size = New System.Drawing.Size(43, 17)
        Me.rad_YesRestrictEgress.TabIndex = 0
        Me.rad_YesRestrictEgress.Text = "Yes"
        Me.rad_YesRestrictEgress.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(367, 78)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(304, 518)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(14, 13)
        Me.Label55.TabIndex = 55
        Me.Label55.Text = "#"
        '
        'txt_Continue
        '
        Me.txt_Continue.Location = New System.Drawing.Point(208, 518)
        Me.txt_Continue.Name = "txt_Continue"
        Me.txt_Continue.Size = New System.Drawing.Size(90, 20)
        Me.txt_Continue.TabIndex = 8
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(17, 518)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(180, 45)
        Me.Label54.TabIndex = 53
        Me.Label54.Text = "Probability person will continue to move into a zone with hotter smoke layer than " & _
            "current zone"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(304, 473)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(14, 13)
        Me.Label52.TabIndex = 52
        Me.Label52.Text = "#"
        '
        'txt_TurnBack
        '
        Me.txt_TurnBack.Location = New System.Drawing.Point(208, 473)
        Me.txt_TurnBack.Name = "txt_TurnBack"
        Me.txt_TurnBack.Size = New System.Drawing.Size(90, 20)
        Me.txt_TurnBack.TabIndex = 7
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(17, 473)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(180, 45)
        Me.Label53.TabIndex = 51
        Me.Label53.Text = "Probability person will turn back when visibility is less than 3m (to reflective s" & _
            "ign)"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(304, 280)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(14, 13)
        Me.Label48.TabIndex = 49
        Me.Label48.Text = "#"
        '
        'txt_TenFatal
        '
        Me.txt_TenFatal.Location = New System.Drawing.Point(208, 280)
        Me.txt_TenFatal.Name = "txt_TenFatal"
        Me.txt_TenFatal.Size = New System.Drawing.Size(90, 20)
        Me.txt_TenFatal.TabIndex = 6
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(17, 280)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(180, 33)
        Me.Label45.TabIndex = 47
        Me.Label45.Text = "Equivalent Fatality Rate (Fatal injury, lethal dose exceeded)"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(17, 247)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(180, 33)
        Me.Label47.TabIndex = 46
        Me.Label47.Text = "Equivalent Fatality Rate (major injury, FED exceeded)"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(304, 247)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(14, 13)
        Me.Label43.TabIndex = 45
        Me.Label43.Text = "#"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(304, 221)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(14, 13)
        Me.Label44.TabIndex = 44
        Me.Label44.Text = "#"
        '
        'txt_TenMajor
        '
        Me.txt_TenMajor.Location = New System.Drawing.Point(208, 247)
        Me.txt_TenMajor.Name = "txt_TenMajor"
        Me.txt_TenMajor.Size = New System.Drawing.Size(90, 20)
        Me.txt_TenMajor.TabIndex = 5
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(17, 221)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(180, 13)
        Me.Label46.TabIndex = 41
        Me.Label46.Text = "Equivalent Fatality Rate (minor injury)"
        '
        'txt_TenMinor
        '
        Me.txt_TenMinor.Location = New System.Drawing.Point(208, 221)
        Me.txt_TenMinor.Name = "txt_TenMinor"
        Me.txt_TenMinor.Size = New System.Drawing.Size(90, 20)
        Me.txt_TenMinor.TabIndex = 4
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(304, 73)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 13)
        Me.Label37.TabIndex = 37
        Me.Label37.Text = "#"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(17, 99)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(104, 13)
        Me.Label39.TabIndex = 36
        Me.Label39.Text = "FED - Incapacitation"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(17, 21)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(72, 13)
        Me.Label38.TabIndex = 34
        Me.Label38.Text = "Person height"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(17, 73)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(112, 13)
        Me.Label36.TabIndex = 5
        Me.Label36.Text = "K (CO tenability factor)"
        '
        'txt_K_Incap
        '
        Me.txt_K_Incap.Location = New System.Drawing.Point(208, 73)
        Me.txt_K_Incap.Name = "txt_K_Incap"
        Me.txt_K_Incap.Size = New System.Drawing.Size(90, 20)
        Me.txt_K_Incap.TabIndex = 0
        '
        'tab_General
        '
        Me.tab_General.Controls.Add(Me.chk_HideZones)
        Me.tab_General.Controls.Add(Me.chk_DrawFileName)
        Me.tab_General.Controls.Add(Me.chk_SnapToGrid)
        Me.tab_General.Controls.Add(Me.chk_ExitData)
        Me.tab_General.Controls.Add(Me.chk_SaveResults)
        Me.tab_General.Controls.Add(Me.Label78)
        Me.tab_General.Controls.Add(Me.Label77)
        Me.tab_General.Controls.Add(Me.txt_QueuingSpeed)
        Me.tab_General.Controls.Add(Me.Label21)
        Me.tab_General.Controls.Add(Me.txt_MaxPopulation)
        Me.tab_General.Controls.Add(Me.chk_RenderBox)
        Me.tab_General.Controls.Add(Me.chk_ShowTime)
        Me.tab_General.Controls.Add(Me.Label75)
        Me.tab_General.Controls.Add(Me.txtOutputTimeStep)
        Me.tab_General.Controls.Add(Me.txt_OutputInterval)
        Me.tab_General.Controls.Add(Me.Label76)
        Me.tab_General.Controls.Add(Me.Label74)
        Me.tab_General.Controls.Add(Me.cklLst_Outputs)
        Me.tab_General.Controls.Add(Me.lab_Colour)
        Me.tab_General.Controls.Add(Me.cmd_Colour)
        Me.tab_General.Controls.Add(Me.Label60)
        Me.tab_General.Controls.Add(Me.Label59)
        Me.tab_General.Controls.Add(Me.txt_TextSize)
        Me.tab_General.Controls.Add(Me.cmb_ExcelLocation)
        Me.tab_General.Controls.Add(Me.Label57)
        Me.tab_General.Controls.Add(Me.cmb_FileLocation)
        Me.tab_General.Controls.Add(Me.Label58)
        Me.tab_General.Location = New System.Drawing.Point(4, 22)
        Me.tab_General.Name = "tab_General"
        Me.tab_General.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_General.Size = New System.Drawing.Size(409, 593)
        Me.tab_General.TabIndex = 5
        Me.tab_General.Text = "General"
        Me.tab_General.UseVisualStyleBackColor = True
        '
        'chk_HideZones
        '
        Me.chk_HideZones.AutoSize = True
        Me.chk_HideZones.Checked = True
        Me.chk_HideZones.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_HideZones.Location = New System.Drawing.Point(312, 476)
        Me.chk_HideZones.Name = "chk_HideZones"
        Me.chk_HideZones.Size = New System.Drawing.Size(81, 17)
        Me.chk_HideZones.TabIndex = 72
        Me.chk_HideZones.Text = "Hide Zones"
        Me.chk_HideZones.UseVisualStyleBackColor = True
        '
        'chk_DrawFileName
        '
        Me.chk_DrawFileName.AutoSize = True
        Me.chk_DrawFileName.Location = New System.Drawing.Point(157, 203)
        Me.chk_DrawFileName.Name = "chk_DrawFileName"
        Me.chk_DrawFileName.Size = New System.Drawing.Size(161, 17)
        Me.chk_DrawFileName.TabIndex = 71
        Me.chk_DrawFileName.Text = "Draw file name with graphics"
        Me.chk_DrawFileName.UseVisualStyleBackColor = True
        '
        'chk_SnapToGrid
        '
        Me.chk_SnapToGrid.AutoSize = True
        Me.chk_SnapToGrid.Checked = True
        Me.chk_SnapToGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SnapToGrid.Location = New System.Drawing.Point(225, 476)
        Me.chk_SnapToGrid.Name = "chk_SnapToGrid"
        Me.chk_SnapToGrid.Size = New System.Drawing.Size(85, 17)
        Me.chk_SnapToGrid.TabIndex = 70
        Me.chk_SnapToGrid.Text = "Snap to Grid"
        Me.chk_SnapToGrid.UseVisualStyleBackColor = True
        '
        'chk_ExitData
        '
        Me.chk_ExitData.AutoSize = True
        Me.chk_ExitData.Checked = True
        Me.chk_ExitData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ExitData.Location = New System.Drawing.Point(119, 476)
        Me.chk_ExitData.Name = "chk_ExitData"
        Me.chk_ExitData.Size = New System.Drawing.Size(104, 17)
        Me.chk_ExitData.TabIndex = 69
        Me.chk_ExitData.Text = "Render exit data"
        Me.chk_ExitData.UseVisualStyleBackColor = True
        '
        'chk_SaveResults
        '
        Me.chk_SaveResults.Checked = True
        Me.chk_SaveResults.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SaveResults.Location = New System.Drawing.Point(254, 287)
        Me.chk_SaveResults.Name = "chk_SaveResults"
        Me.chk_SaveResults.Size = New System.Drawing.Size(152, 89)
        Me.chk_SaveResults.TabIndex = 68
        Me.chk_SaveResults.Text = "Save all results data:  Warning - using this function will create very large files" & _
            ", but cases do not need to be ran again to view results."
        Me.chk_SaveResults.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(334, 550)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(29, 29)
        Me.Label78.TabIndex = 67
        Me.Label78.Text = "m/s"
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(25, 544)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(214, 29)
        Me.Label77.TabIndex = 66
        Me.Label77.Text = "Queuing Speed used to show low walking speed only"
        '
        'txt_QueuingSpeed
        '
        Me.txt_QueuingSpeed.Location = New System.Drawing.Point(241, 550)
        Me.txt_QueuingSpeed.Name = "txt_QueuingSpeed"
        Me.txt_QueuingSpeed.Size = New System.Drawing.Size(90, 20)
        Me.txt_QueuingSpeed.TabIndex = 65
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(25, 506)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(214, 29)
        Me.Label21.TabIndex = 64
        Me.Label21.Text = "Maximum Population before graphics uses blocks instead of people (P)"
        '
        'txt_MaxPopulation
        '
        Me.txt_MaxPopulation.Location = New System.Drawing.Point(241, 512)
        Me.txt_MaxPopulation.Name = "txt_MaxPopulation"
        Me.txt_MaxPopulation.Size = New System.Drawing.Size(90, 20)
        Me.txt_MaxPopulation.TabIndex = 63
        '
        'chk_RenderBox
        '
        Me.chk_RenderBox.AutoSize = True
        Me.chk_RenderBox.Checked = True
        Me.chk_RenderBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_RenderBox.Location = New System.Drawing.Point(28, 476)
        Me.chk_RenderBox.Name = "chk_RenderBox"
        Me.chk_RenderBox.Size = New System.Drawing.Size(95, 17)
        Me.chk_RenderBox.TabIndex = 52
        Me.chk_RenderBox.Text = "Render outline"
        Me.chk_RenderBox.UseVisualStyleBackColor = True
        '
        'chk_ShowTime
        '
        Me.chk_ShowTime.AutoSize = True
        Me.chk_ShowTime.Checked = True
        Me.chk_ShowTime.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ShowTime.Location = New System.Drawing.Point(28, 443)
        Me.chk_ShowTime.Name = "chk_ShowTime"
        Me.chk_ShowTime.Size = New System.Drawing.Size(237, 17)
        Me.chk_ShowTime.TabIndex = 51
        Me.chk_ShowTime.Text = "Show the time (sec) to calculate each output"
        Me.chk_ShowTime.UseVisualStyleBackColor = True
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(49, 414)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(99, 13)
        Me.Label75.TabIndex = 50
        Me.Label75.Text = "Outputs every (sec)"
        '
        'txtOutputTimeStep
        '
        Me.txtOutputTimeStep.Enabled = False
        Me.txtOutputTimeStep.Location = New System.Drawing.Point(157, 411)
        Me.txtOutputTimeStep.Name = "txtOutputTimeStep"
        Me.txtOutputTimeStep.Size = New System.Drawing.Size(90, 20)
        Me.txtOutputTimeStep.TabIndex = 49
        '
        'txt_OutputInterval
        '
        Me.txt_OutputInterval.Location = New System.Drawing.Point(157, 385)
        Me.txt_OutputInterval.Name = "txt_OutputInterval"
        Me.txt_OutputInterval.Size = New System.Drawing.Size(90, 20)
        Me.txt_OutputInterval.TabIndex = 47
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(25, 385)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(77, 13)
        Me.Label76.TabIndex = 48
        Me.Label76.Text = "Output Interval"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(14, 233)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(74, 13)
        Me.Label74.TabIndex = 46
        Me.Label74.Text = "Table Outputs"
        '
        'cklLst_Outputs
        '
        Me.cklLst_Outputs.FormattingEnabled = True
        Me.cklLst_Outputs.Location = New System.Drawing.Point(12, 252)
        Me.cklLst_Outputs.Name = "cklLst_Outputs"
        Me.cklLst_Outputs.Size = New System.Drawing.Size(235, 124)
        Me.cklLst_Outputs.TabIndex = 45
        '
        'lab_Colour
        '
        Me.lab_Colour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lab_Colour.Location = New System.Drawing.Point(107, 200)
        Me.lab_Colour.Name = "lab_Colour"
        Me.lab_Colour.Size = New System.Drawing.Size(41, 20)
        Me.lab_Colour.TabIndex = 38
        '
        'cmd_Colour
        '
        Me.cmd_Colour.Location = New System.Drawing.Point(12, 200)
        Me.cmd_Colour.Name = "cmd_Colour"
        Me.cmd_Colour.Size = New System.Drawing.Size(77, 20)
        Me.cmd_Colour.TabIndex = 37
        Me.cmd_Colour.Text = "Back Colour"
        Me.cmd_Colour.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(154, 164)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(22, 13)
        Me.Label60.TabIndex = 36
        Me.Label60.Text = "Pts"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(9, 157)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(92, 13)
        Me.Label59.TabIndex = 35
        Me.Label59.Text = "Text size in editor:"
        '
        'txt_TextSize
        '
        Me.txt_TextSize.Location = New System.Drawing.Point(107, 157)
        Me.txt_TextSize.Name = "txt_TextSize"
        Me.txt_TextSize.Size = New System.Drawing.Size(41, 20)
        Me.txt_TextSize.TabIndex = 34
        '
        'cmb_ExcelLocation
        '
        Me.cmb_ExcelLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExcelLocation.FormattingEnabled = True
        Me.cmb_ExcelLocation.Items.AddRange(New Object() {"(Browse)"})
        Me.cmb_ExcelLocation.Location = New System.Drawing.Point(12, 106)
        Me.cmb_ExcelLocation.Name = "cmb_ExcelLocation"
        Me.cmb_ExcelLocation.Size = New System.Drawing.Size(375, 21)
        Me.cmb_ExcelLocation.TabIndex = 33
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(9, 90)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(139, 13)
        Me.Label57.TabIndex = 32
        Me.Label57.Text = "Default Excel input location:"
        '
        'cmb_FileLocation
        '
        Me.cmb_FileLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FileLocation.FormattingEnabled = True
        Me.cmb_FileLocation.Items.AddRange(New Object() {"(Browse)"})
        Me.cmb_FileLocation.Location = New System.Drawing.Point(12, 44)
        Me.cmb_FileLocation.Name = "cmb_FileLocation"
        Me.cmb_FileLocation.Size = New System.Drawing.Size(375, 21)
        Me.cmb_FileLocation.TabIndex = 31
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(9, 28)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(109, 13)
        Me.Label58.TabIndex = 30
        Me.Label58.Text = "User manual location:"
        '
        'cmd_Restore
        '
        Me.cmd_Restore.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmd_Restore.Location = New System.Drawing.Point(24, 637)
        Me.cmd_Restore.Name = "cmd_Restore"
        Me.cmd_Restore.Size = New System.Drawing.Size(73, 24)
        Me.cmd_Restore.TabIndex = 3
        Me.cmd_Restore.Text = "Restore"
        Me.cmd_Restore.UseVisualStyleBackColor = True
        '
        'cmd_OK
        '
        Me.cmd_OK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmd_OK.Location = New System.Drawing.Point(274, 637)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(73, 24)
        Me.cmd_OK.TabIndex = 1
        Me.cmd_OK.Text = "OK"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmd_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Cancel.Location = New System.Drawing.Point(353, 637)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(73, 24)
        Me.cmd_Cancel.TabIndex = 2
        Me.cmd_Cancel.Text = "Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(12, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(370, 78)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = resources.GetString("Label23.Text")
        '
        'frm_Options
        '
        Me.AcceptButton = Me.cmd_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmd_Cancel
        Me.ClientSize = New System.Drawing.Size(443, 669)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_OK)
        Me.Controls.Add(Me.cmd_Restore)
        Me.Controls.Add(Me.tab_Options)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_Options"
        Me.Text = "Options"
        Me.tab_Options.ResumeLayout(False)
        Me.tab_Analysis.ResumeLayout(False)
        Me.tab_Analysis.PerformLayout()
        Me.grp_EgressTimes.ResumeLayout(False)
        Me.grp_EgressTimes.PerformLayout()
        Me.grp_Sampling.ResumeLayout(False)
        Me.grp_Sampling.PerformLayout()
        Me.tab_Egress.ResumeLayout(False)
        Me.tab_Egress.PerformLayout()
        Me.tab_FireandSmoke.ResumeLayout(False)
        Me.tab_FireandSmoke.PerformLayout()
        Me.tab_Tenability.ResumeLayout(False)
        Me.tab_Tenability.PerformLayout()
        Me.grp_NormalEgress.ResumeLayout(False)
        Me.grp_NormalEgress.PerformLayout()
        Me.tab_General.ResumeLayout(False)
        Me.tab_General.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
