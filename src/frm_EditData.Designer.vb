Partial Class frm_EditData
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_EditData))
        Me.tabInputData = New System.Windows.Forms.TabControl()
        Me.tabFloor = New System.Windows.Forms.TabPage()
        Me.chk_detector = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.rad_FeederFalse = New System.Windows.Forms.RadioButton()
        Me.rad_FeederTrue = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.rad_VisibleFalse = New System.Windows.Forms.RadioButton()
        Me.rad_VisibleTrue = New System.Windows.Forms.RadioButton()
        Me.panSmk = New System.Windows.Forms.Panel()
        Me.cmd_AddVent = New System.Windows.Forms.Button()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.lst_ZoneHRR = New System.Windows.Forms.ListBox()
        Me.cmd_AddFire = New System.Windows.Forms.Button()
        Me.cmd_DeleteFire = New System.Windows.Forms.Button()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.lst_ZoneVentilation = New System.Windows.Forms.ListBox()
        Me.cmd_DeleteVent = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.panEgress = New System.Windows.Forms.Panel()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.cmb_AllocateExits_Floor = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.panTTAMonly = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Rad_FireAffected_False = New System.Windows.Forms.RadioButton()
        Me.Rad_FireAffected_True = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_WalkingSpeed = New System.Windows.Forms.ComboBox()
        Me.txt_ZonePopulation = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.txt_ZoneDensity = New System.Windows.Forms.TextBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_PreMovementTime = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.cmdDelete1 = New System.Windows.Forms.Button()
        Me.cmdAdd1 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lst_ZoneExits = New System.Windows.Forms.ListBox()
        Me.cmd_deleteBlockage = New System.Windows.Forms.Button()
        Me.cmd_AddBlockage = New System.Windows.Forms.Button()
        Me.lst_ZoneBlockages = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.txt_ZoneArea = New System.Windows.Forms.TextBox()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.txt_ZoneHeight = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_ZoneName = New System.Windows.Forms.TextBox()
        Me.txt_ZoneZ = New System.Windows.Forms.TextBox()
        Me.txt_ZoneY = New System.Windows.Forms.TextBox()
        Me.txt_ZoneX = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabArea = New System.Windows.Forms.TabPage()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.txt_Origin = New System.Windows.Forms.TextBox()
        Me.panPicBoxContainer = New System.Windows.Forms.Panel()
        Me.cmd_ReScale = New System.Windows.Forms.Button()
        Me.NudgeUpDown = New System.Windows.Forms.NumericUpDown()
        Me.cmd_Right = New System.Windows.Forms.Button()
        Me.cmd_Left = New System.Windows.Forms.Button()
        Me.cmd_Down = New System.Windows.Forms.Button()
        Me.cmd_Up = New System.Windows.Forms.Button()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.numOffsetY = New System.Windows.Forms.NumericUpDown()
        Me.numOffsetX = New System.Windows.Forms.NumericUpDown()
        Me.ZoomBar = New System.Windows.Forms.TrackBar()
        Me.cmd_Reverse = New System.Windows.Forms.Button()
        Me.num_WallNumber = New System.Windows.Forms.NumericUpDown()
        Me.cmd_DeleteWall = New System.Windows.Forms.Button()
        Me.cmd_addWall = New System.Windows.Forms.Button()
        Me.rad_wall = New System.Windows.Forms.RadioButton()
        Me.rad_Floor = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.cmdSetScale = New System.Windows.Forms.Button()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.txt_AreaName = New System.Windows.Forms.TextBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmd_add = New System.Windows.Forms.Button()
        Me.labScale = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.dataPoints = New System.Windows.Forms.DataGridView()
        Me.cmb_FileLocation = New System.Windows.Forms.ComboBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.tabStair = New System.Windows.Forms.TabPage()
        Me.grp_StairVents = New System.Windows.Forms.Panel()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.lst_StairVentilation = New System.Windows.Forms.ListBox()
        Me.cmd_DeleteStairVent = New System.Windows.Forms.Button()
        Me.cmd_AddStairVent = New System.Windows.Forms.Button()
        Me.pan_ExitsIntoStairs = New System.Windows.Forms.Panel()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.rad_StairTop = New System.Windows.Forms.RadioButton()
        Me.rad_StairRight = New System.Windows.Forms.RadioButton()
        Me.rad_StairBottom = New System.Windows.Forms.RadioButton()
        Me.rad_StairLeft = New System.Windows.Forms.RadioButton()
        Me.radUp = New System.Windows.Forms.RadioButton()
        Me.radDown = New System.Windows.Forms.RadioButton()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.txt_FloorsServed = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.txt_StairWidth = New System.Windows.Forms.TextBox()
        Me.txt_StairLength = New System.Windows.Forms.TextBox()
        Me.cmdDelete2 = New System.Windows.Forms.Button()
        Me.cmdAdd2 = New System.Windows.Forms.Button()
        Me.lst_StairExits = New System.Windows.Forms.ListBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_StairHeight = New System.Windows.Forms.TextBox()
        Me.txtTreadWidth = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_StairDensity = New System.Windows.Forms.TextBox()
        Me.txt_StairPopulation = New System.Windows.Forms.TextBox()
        Me.txt_StairName = New System.Windows.Forms.TextBox()
        Me.txt_StairZ = New System.Windows.Forms.TextBox()
        Me.txt_StairY = New System.Windows.Forms.TextBox()
        Me.txt_StairX = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.tabRamp = New System.Windows.Forms.TabPage()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.txt_Loops = New System.Windows.Forms.TextBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.txt_RampSpeed = New System.Windows.Forms.TextBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.txt_RampSpinVert = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.txt_RampName = New System.Windows.Forms.TextBox()
        Me.cmb_RampExitTo = New System.Windows.Forms.ComboBox()
        Me.cmb_RampExit = New System.Windows.Forms.ComboBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.txt_RampSpinHor = New System.Windows.Forms.TextBox()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.txt_RampWidth = New System.Windows.Forms.TextBox()
        Me.txt_RampLength = New System.Windows.Forms.TextBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.txt_RampHeight = New System.Windows.Forms.TextBox()
        Me.txt_RampTreadWidth = New System.Windows.Forms.TextBox()
        Me.txt_RampZ = New System.Windows.Forms.TextBox()
        Me.txt_RampY = New System.Windows.Forms.TextBox()
        Me.txt_RampX = New System.Windows.Forms.TextBox()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.tabLift = New System.Windows.Forms.TabPage()
        Me.grp_LiftVents = New System.Windows.Forms.Panel()
        Me.lst_LiftVentilation = New System.Windows.Forms.ListBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.cmd_AddLiftVent = New System.Windows.Forms.Button()
        Me.cmd_DeleteLiftVent = New System.Windows.Forms.Button()
        Me.pan_LiftExitFrom = New System.Windows.Forms.Panel()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.rad_LiftTop = New System.Windows.Forms.RadioButton()
        Me.rad_LiftRight = New System.Windows.Forms.RadioButton()
        Me.rad_LiftBottom = New System.Windows.Forms.RadioButton()
        Me.rad_LiftLeft = New System.Windows.Forms.RadioButton()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.txt_LiftTimeDoorsOpen = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.txt_LiftMaxWaitingTime = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.txt_LiftTimeToMaxSpeed = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txt_LiftSpeed = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.txt_LiftWidth = New System.Windows.Forms.TextBox()
        Me.txt_LiftLength = New System.Windows.Forms.TextBox()
        Me.cmdDelete3 = New System.Windows.Forms.Button()
        Me.cmdAdd3 = New System.Windows.Forms.Button()
        Me.lst_LiftExits = New System.Windows.Forms.ListBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.txt_LiftHeight = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.txt_LiftName = New System.Windows.Forms.TextBox()
        Me.txt_LiftZ = New System.Windows.Forms.TextBox()
        Me.txt_LiftY = New System.Windows.Forms.TextBox()
        Me.txt_LiftX = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.tabExit = New System.Windows.Forms.TabPage()
        Me.chk_AlwaysTake = New System.Windows.Forms.CheckBox()
        Me.cmb_AllocateExits_Exit = New System.Windows.Forms.ComboBox()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.txt_ExitDuration = New System.Windows.Forms.TextBox()
        Me.txt_ExitOff = New System.Windows.Forms.TextBox()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.txt_ExitStart = New System.Windows.Forms.TextBox()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.txt_AllocationType = New System.Windows.Forms.TextBox()
        Me.grp_ExitVents = New System.Windows.Forms.Panel()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txt_VentProb = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radCorridor = New System.Windows.Forms.RadioButton()
        Me.radStair = New System.Windows.Forms.RadioButton()
        Me.RadDoor = New System.Windows.Forms.RadioButton()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_ExitWidth = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_ExitName = New System.Windows.Forms.TextBox()
        Me.tabHRR = New System.Windows.Forms.TabPage()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.txt_DiscountExitDist = New System.Windows.Forms.TextBox()
        Me.rad_DataFile = New System.Windows.Forms.RadioButton()
        Me.rad_User = New System.Windows.Forms.RadioButton()
        Me.grp_Data = New System.Windows.Forms.GroupBox()
        Me.cmb_FilePath = New System.Windows.Forms.ComboBox()
        Me.grp_User = New System.Windows.Forms.GroupBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.cmb_HRR_ActivationType = New System.Windows.Forms.ComboBox()
        Me.lab_HRR_Value = New System.Windows.Forms.Label()
        Me.txt_HRR_Value = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txt_FuelLoad = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Chk_UseArea = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txt_Calorific = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_Seconds = New System.Windows.Forms.TextBox()
        Me.chk_Sprinklers = New System.Windows.Forms.CheckBox()
        Me.txt_HHRPerArea = New System.Windows.Forms.TextBox()
        Me.chk_Manual = New System.Windows.Forms.CheckBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_AreaOfFire = New System.Windows.Forms.TextBox()
        Me.chk_FireGrowth = New System.Windows.Forms.CheckBox()
        Me.cmb_FireGrowth = New System.Windows.Forms.ComboBox()
        Me.grp_Spks = New System.Windows.Forms.GroupBox()
        Me.chkDropLayer = New System.Windows.Forms.CheckBox()
        Me.chk_LimitHRR = New System.Windows.Forms.CheckBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_MaxSmokeTemp = New System.Windows.Forms.TextBox()
        Me.chk_LimitTemp = New System.Windows.Forms.CheckBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_Horizontal = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_RTI = New System.Windows.Forms.TextBox()
        Me.txt_ActivationTemp = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Vertical = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_HRRName = New System.Windows.Forms.TextBox()
        Me.tabVent = New System.Windows.Forms.TabPage()
        Me.panWindowOnly = New System.Windows.Forms.Panel()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.txt_balHeight = New System.Windows.Forms.TextBox()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.txt_balDepth = New System.Windows.Forms.TextBox()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.chk_PlumeAdherred = New System.Windows.Forms.CheckBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.cmbPlumeType = New System.Windows.Forms.ComboBox()
        Me.txt_ChannellingWidth = New System.Windows.Forms.TextBox()
        Me.Chk_Mechanical = New System.Windows.Forms.CheckBox()
        Me.grp_Mechanical = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_ExtractPoints = New System.Windows.Forms.TextBox()
        Me.lab_MechUnits = New System.Windows.Forms.Label()
        Me.txt_MechValues = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cmb_Mech_ActivationType = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txt_Height = New System.Windows.Forms.TextBox()
        Me.txt_Extract = New System.Windows.Forms.TextBox()
        Me.chk_Natural = New System.Windows.Forms.CheckBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txt_VentName = New System.Windows.Forms.TextBox()
        Me.grp_Natural = New System.Windows.Forms.GroupBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.lab_Units = New System.Windows.Forms.Label()
        Me.txt_NaturalValue = New System.Windows.Forms.TextBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.cmb_Nat_ActivationType = New System.Windows.Forms.ComboBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.txt_VentSoffit = New System.Windows.Forms.TextBox()
        Me.Rad_Roof = New System.Windows.Forms.RadioButton()
        Me.rad_Window = New System.Windows.Forms.RadioButton()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.txt_VentHeight = New System.Windows.Forms.TextBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.txt_InletArea = New System.Windows.Forms.TextBox()
        Me.txt_VentArea = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.txt_VentCoefficient = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.DialogOpen = New System.Windows.Forms.OpenFileDialog()
        Me.tabInputData.SuspendLayout()
        Me.tabFloor.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.panSmk.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panEgress.SuspendLayout()
        Me.panTTAMonly.SuspendLayout()
        Me.tabArea.SuspendLayout()
        CType(Me.NudgeUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOffsetY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numOffsetX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoomBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_WallNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabStair.SuspendLayout()
        Me.grp_StairVents.SuspendLayout()
        Me.pan_ExitsIntoStairs.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRamp.SuspendLayout()
        Me.tabLift.SuspendLayout()
        Me.grp_LiftVents.SuspendLayout()
        Me.pan_LiftExitFrom.SuspendLayout()
        Me.tabExit.SuspendLayout()
        Me.grp_ExitVents.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.tabHRR.SuspendLayout()
        Me.grp_Data.SuspendLayout()
        Me.grp_User.SuspendLayout()
        Me.grp_Spks.SuspendLayout()
        Me.tabVent.SuspendLayout()
        Me.panWindowOnly.SuspendLayout()
        Me.grp_Mechanical.SuspendLayout()
        Me.grp_Natural.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabInputData
        '
        Me.tabInputData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabInputData.Controls.Add(Me.tabFloor)
        Me.tabInputData.Controls.Add(Me.tabArea)
        Me.tabInputData.Controls.Add(Me.tabStair)
        Me.tabInputData.Controls.Add(Me.tabRamp)
        Me.tabInputData.Controls.Add(Me.tabLift)
        Me.tabInputData.Controls.Add(Me.tabExit)
        Me.tabInputData.Controls.Add(Me.tabHRR)
        Me.tabInputData.Controls.Add(Me.tabVent)
        Me.tabInputData.Location = New System.Drawing.Point(12, 24)
        Me.tabInputData.Name = "tabInputData"
        Me.tabInputData.SelectedIndex = 0
        Me.tabInputData.Size = New System.Drawing.Size(597, 651)
        Me.tabInputData.TabIndex = 1
        '
        'tabFloor
        '
        Me.tabFloor.Controls.Add(Me.chk_detector)
        Me.tabFloor.Controls.Add(Me.Panel3)
        Me.tabFloor.Controls.Add(Me.Panel2)
        Me.tabFloor.Controls.Add(Me.panSmk)
        Me.tabFloor.Controls.Add(Me.PictureBox1)
        Me.tabFloor.Controls.Add(Me.panEgress)
        Me.tabFloor.Controls.Add(Me.cmd_deleteBlockage)
        Me.tabFloor.Controls.Add(Me.cmd_AddBlockage)
        Me.tabFloor.Controls.Add(Me.lst_ZoneBlockages)
        Me.tabFloor.Controls.Add(Me.Label2)
        Me.tabFloor.Controls.Add(Me.Label116)
        Me.tabFloor.Controls.Add(Me.Label115)
        Me.tabFloor.Controls.Add(Me.txt_ZoneArea)
        Me.tabFloor.Controls.Add(Me.Label196)
        Me.tabFloor.Controls.Add(Me.Label197)
        Me.tabFloor.Controls.Add(Me.txt_ZoneHeight)
        Me.tabFloor.Controls.Add(Me.Label18)
        Me.tabFloor.Controls.Add(Me.Label8)
        Me.tabFloor.Controls.Add(Me.txt_ZoneName)
        Me.tabFloor.Controls.Add(Me.txt_ZoneZ)
        Me.tabFloor.Controls.Add(Me.txt_ZoneY)
        Me.tabFloor.Controls.Add(Me.txt_ZoneX)
        Me.tabFloor.Controls.Add(Me.Label7)
        Me.tabFloor.Controls.Add(Me.Label6)
        Me.tabFloor.Controls.Add(Me.Label5)
        Me.tabFloor.Controls.Add(Me.Label1)
        Me.tabFloor.Location = New System.Drawing.Point(4, 22)
        Me.tabFloor.Name = "tabFloor"
        Me.tabFloor.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFloor.Size = New System.Drawing.Size(589, 625)
        Me.tabFloor.TabIndex = 1
        Me.tabFloor.Text = "Floor"
        Me.tabFloor.UseVisualStyleBackColor = True
        '
        'chk_detector
        '
        Me.chk_detector.AutoSize = True
        Me.chk_detector.Location = New System.Drawing.Point(376, 586)
        Me.chk_detector.Name = "chk_detector"
        Me.chk_detector.Size = New System.Drawing.Size(106, 17)
        Me.chk_detector.TabIndex = 146
        Me.chk_detector.Text = "Detector Present"
        Me.chk_detector.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label165)
        Me.Panel3.Controls.Add(Me.rad_FeederFalse)
        Me.Panel3.Controls.Add(Me.rad_FeederTrue)
        Me.Panel3.Location = New System.Drawing.Point(28, 563)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(236, 33)
        Me.Panel3.TabIndex = 145
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Location = New System.Drawing.Point(5, 14)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(98, 13)
        Me.Label165.TabIndex = 11
        Me.Label165.Text = "Feeder Zone Only?"
        '
        'rad_FeederFalse
        '
        Me.rad_FeederFalse.AutoSize = True
        Me.rad_FeederFalse.Checked = True
        Me.rad_FeederFalse.Location = New System.Drawing.Point(105, 10)
        Me.rad_FeederFalse.Name = "rad_FeederFalse"
        Me.rad_FeederFalse.Size = New System.Drawing.Size(50, 17)
        Me.rad_FeederFalse.TabIndex = 12
        Me.rad_FeederFalse.TabStop = True
        Me.rad_FeederFalse.Text = "False"
        Me.rad_FeederFalse.UseVisualStyleBackColor = True
        '
        'rad_FeederTrue
        '
        Me.rad_FeederTrue.AutoSize = True
        Me.rad_FeederTrue.Location = New System.Drawing.Point(161, 10)
        Me.rad_FeederTrue.Name = "rad_FeederTrue"
        Me.rad_FeederTrue.Size = New System.Drawing.Size(47, 17)
        Me.rad_FeederTrue.TabIndex = 13
        Me.rad_FeederTrue.TabStop = True
        Me.rad_FeederTrue.Text = "True"
        Me.rad_FeederTrue.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label72)
        Me.Panel2.Controls.Add(Me.rad_VisibleFalse)
        Me.Panel2.Controls.Add(Me.rad_VisibleTrue)
        Me.Panel2.Location = New System.Drawing.Point(28, 532)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(236, 25)
        Me.Panel2.TabIndex = 144
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(53, 8)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(43, 13)
        Me.Label72.TabIndex = 8
        Me.Label72.Text = "Visible?"
        '
        'rad_VisibleFalse
        '
        Me.rad_VisibleFalse.AutoSize = True
        Me.rad_VisibleFalse.Location = New System.Drawing.Point(105, 4)
        Me.rad_VisibleFalse.Name = "rad_VisibleFalse"
        Me.rad_VisibleFalse.Size = New System.Drawing.Size(50, 17)
        Me.rad_VisibleFalse.TabIndex = 9
        Me.rad_VisibleFalse.Text = "False"
        Me.rad_VisibleFalse.UseVisualStyleBackColor = True
        '
        'rad_VisibleTrue
        '
        Me.rad_VisibleTrue.AutoSize = True
        Me.rad_VisibleTrue.Checked = True
        Me.rad_VisibleTrue.Location = New System.Drawing.Point(161, 4)
        Me.rad_VisibleTrue.Name = "rad_VisibleTrue"
        Me.rad_VisibleTrue.Size = New System.Drawing.Size(47, 17)
        Me.rad_VisibleTrue.TabIndex = 10
        Me.rad_VisibleTrue.TabStop = True
        Me.rad_VisibleTrue.Text = "True"
        Me.rad_VisibleTrue.UseVisualStyleBackColor = True
        '
        'panSmk
        '
        Me.panSmk.Controls.Add(Me.cmd_AddVent)
        Me.panSmk.Controls.Add(Me.Label98)
        Me.panSmk.Controls.Add(Me.lst_ZoneHRR)
        Me.panSmk.Controls.Add(Me.cmd_AddFire)
        Me.panSmk.Controls.Add(Me.cmd_DeleteFire)
        Me.panSmk.Controls.Add(Me.Label101)
        Me.panSmk.Controls.Add(Me.lst_ZoneVentilation)
        Me.panSmk.Controls.Add(Me.cmd_DeleteVent)
        Me.panSmk.Location = New System.Drawing.Point(293, 418)
        Me.panSmk.Name = "panSmk"
        Me.panSmk.Size = New System.Drawing.Size(278, 169)
        Me.panSmk.TabIndex = 143
        '
        'cmd_AddVent
        '
        Me.cmd_AddVent.Location = New System.Drawing.Point(123, 140)
        Me.cmd_AddVent.Name = "cmd_AddVent"
        Me.cmd_AddVent.Size = New System.Drawing.Size(43, 24)
        Me.cmd_AddVent.TabIndex = 4
        Me.cmd_AddVent.Text = "Add"
        Me.cmd_AddVent.UseVisualStyleBackColor = True
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(43, 16)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(31, 13)
        Me.Label98.TabIndex = 122
        Me.Label98.Text = "HRR"
        '
        'lst_ZoneHRR
        '
        Me.lst_ZoneHRR.FormattingEnabled = True
        Me.lst_ZoneHRR.Location = New System.Drawing.Point(83, 16)
        Me.lst_ZoneHRR.Name = "lst_ZoneHRR"
        Me.lst_ZoneHRR.Size = New System.Drawing.Size(141, 17)
        Me.lst_ZoneHRR.TabIndex = 0
        '
        'cmd_AddFire
        '
        Me.cmd_AddFire.Location = New System.Drawing.Point(122, 39)
        Me.cmd_AddFire.Name = "cmd_AddFire"
        Me.cmd_AddFire.Size = New System.Drawing.Size(43, 24)
        Me.cmd_AddFire.TabIndex = 1
        Me.cmd_AddFire.Text = "Add"
        Me.cmd_AddFire.UseVisualStyleBackColor = True
        '
        'cmd_DeleteFire
        '
        Me.cmd_DeleteFire.Location = New System.Drawing.Point(171, 39)
        Me.cmd_DeleteFire.Name = "cmd_DeleteFire"
        Me.cmd_DeleteFire.Size = New System.Drawing.Size(53, 24)
        Me.cmd_DeleteFire.TabIndex = 2
        Me.cmd_DeleteFire.Text = "Delete"
        Me.cmd_DeleteFire.UseVisualStyleBackColor = True
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(22, 78)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(56, 13)
        Me.Label101.TabIndex = 128
        Me.Label101.Text = "Ventilation"
        '
        'lst_ZoneVentilation
        '
        Me.lst_ZoneVentilation.FormattingEnabled = True
        Me.lst_ZoneVentilation.Location = New System.Drawing.Point(83, 78)
        Me.lst_ZoneVentilation.Name = "lst_ZoneVentilation"
        Me.lst_ZoneVentilation.Size = New System.Drawing.Size(141, 56)
        Me.lst_ZoneVentilation.TabIndex = 3
        '
        'cmd_DeleteVent
        '
        Me.cmd_DeleteVent.Location = New System.Drawing.Point(171, 140)
        Me.cmd_DeleteVent.Name = "cmd_DeleteVent"
        Me.cmd_DeleteVent.Size = New System.Drawing.Size(53, 24)
        Me.cmd_DeleteVent.TabIndex = 5
        Me.cmd_DeleteVent.Text = "Delete"
        Me.cmd_DeleteVent.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(327, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(233, 402)
        Me.PictureBox1.TabIndex = 104
        Me.PictureBox1.TabStop = False
        '
        'panEgress
        '
        Me.panEgress.Controls.Add(Me.Label162)
        Me.panEgress.Controls.Add(Me.cmb_AllocateExits_Floor)
        Me.panEgress.Controls.Add(Me.Label99)
        Me.panEgress.Controls.Add(Me.panTTAMonly)
        Me.panEgress.Controls.Add(Me.Label10)
        Me.panEgress.Controls.Add(Me.cmb_WalkingSpeed)
        Me.panEgress.Controls.Add(Me.txt_ZonePopulation)
        Me.panEgress.Controls.Add(Me.Label85)
        Me.panEgress.Controls.Add(Me.txt_ZoneDensity)
        Me.panEgress.Controls.Add(Me.Label121)
        Me.panEgress.Controls.Add(Me.Label11)
        Me.panEgress.Controls.Add(Me.cmb_PreMovementTime)
        Me.panEgress.Controls.Add(Me.Label13)
        Me.panEgress.Controls.Add(Me.Label12)
        Me.panEgress.Controls.Add(Me.Label95)
        Me.panEgress.Controls.Add(Me.Label96)
        Me.panEgress.Controls.Add(Me.cmdDelete1)
        Me.panEgress.Controls.Add(Me.cmdAdd1)
        Me.panEgress.Controls.Add(Me.Label9)
        Me.panEgress.Controls.Add(Me.lst_ZoneExits)
        Me.panEgress.Location = New System.Drawing.Point(10, 248)
        Me.panEgress.Name = "panEgress"
        Me.panEgress.Size = New System.Drawing.Size(278, 278)
        Me.panEgress.TabIndex = 142
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Location = New System.Drawing.Point(15, 223)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(70, 13)
        Me.Label162.TabIndex = 147
        Me.Label162.Text = "Allocate Exits"
        '
        'cmb_AllocateExits_Floor
        '
        Me.cmb_AllocateExits_Floor.FormattingEnabled = True
        Me.cmb_AllocateExits_Floor.Location = New System.Drawing.Point(104, 223)
        Me.cmb_AllocateExits_Floor.Name = "cmb_AllocateExits_Floor"
        Me.cmb_AllocateExits_Floor.Size = New System.Drawing.Size(104, 21)
        Me.cmb_AllocateExits_Floor.TabIndex = 143
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(214, 226)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(44, 13)
        Me.Label99.TabIndex = 145
        Me.Label99.Text = "# or ref."
        '
        'panTTAMonly
        '
        Me.panTTAMonly.Controls.Add(Me.Label14)
        Me.panTTAMonly.Controls.Add(Me.Rad_FireAffected_False)
        Me.panTTAMonly.Controls.Add(Me.Rad_FireAffected_True)
        Me.panTTAMonly.Location = New System.Drawing.Point(18, 246)
        Me.panTTAMonly.Name = "panTTAMonly"
        Me.panTTAMonly.Size = New System.Drawing.Size(236, 24)
        Me.panTTAMonly.TabIndex = 142
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Fire affected?"
        '
        'Rad_FireAffected_False
        '
        Me.Rad_FireAffected_False.AutoSize = True
        Me.Rad_FireAffected_False.Checked = True
        Me.Rad_FireAffected_False.Location = New System.Drawing.Point(105, 3)
        Me.Rad_FireAffected_False.Name = "Rad_FireAffected_False"
        Me.Rad_FireAffected_False.Size = New System.Drawing.Size(50, 17)
        Me.Rad_FireAffected_False.TabIndex = 9
        Me.Rad_FireAffected_False.TabStop = True
        Me.Rad_FireAffected_False.Text = "False"
        Me.Rad_FireAffected_False.UseVisualStyleBackColor = True
        '
        'Rad_FireAffected_True
        '
        Me.Rad_FireAffected_True.AutoSize = True
        Me.Rad_FireAffected_True.Location = New System.Drawing.Point(161, 2)
        Me.Rad_FireAffected_True.Name = "Rad_FireAffected_True"
        Me.Rad_FireAffected_True.Size = New System.Drawing.Size(47, 17)
        Me.Rad_FireAffected_True.TabIndex = 10
        Me.Rad_FireAffected_True.TabStop = True
        Me.Rad_FireAffected_True.Text = "True"
        Me.Rad_FireAffected_True.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 115)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 99
        Me.Label10.Text = "Population"
        '
        'cmb_WalkingSpeed
        '
        Me.cmb_WalkingSpeed.FormattingEnabled = True
        Me.cmb_WalkingSpeed.Location = New System.Drawing.Point(104, 196)
        Me.cmb_WalkingSpeed.Name = "cmb_WalkingSpeed"
        Me.cmb_WalkingSpeed.Size = New System.Drawing.Size(104, 21)
        Me.cmb_WalkingSpeed.TabIndex = 6
        '
        'txt_ZonePopulation
        '
        Me.txt_ZonePopulation.Location = New System.Drawing.Point(104, 115)
        Me.txt_ZonePopulation.Name = "txt_ZonePopulation"
        Me.txt_ZonePopulation.Size = New System.Drawing.Size(43, 20)
        Me.txt_ZonePopulation.TabIndex = 3
        Me.txt_ZonePopulation.Text = "0"
        Me.txt_ZonePopulation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(214, 199)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(44, 13)
        Me.Label85.TabIndex = 141
        Me.Label85.Text = "# or ref."
        '
        'txt_ZoneDensity
        '
        Me.txt_ZoneDensity.Location = New System.Drawing.Point(104, 141)
        Me.txt_ZoneDensity.Name = "txt_ZoneDensity"
        Me.txt_ZoneDensity.Size = New System.Drawing.Size(43, 20)
        Me.txt_ZoneDensity.TabIndex = 4
        Me.txt_ZoneDensity.Text = "0"
        Me.txt_ZoneDensity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(15, 194)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(78, 13)
        Me.Label121.TabIndex = 140
        Me.Label121.Text = "Walking speed"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 141)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 13)
        Me.Label11.TabIndex = 100
        Me.Label11.Text = "Density"
        '
        'cmb_PreMovementTime
        '
        Me.cmb_PreMovementTime.FormattingEnabled = True
        Me.cmb_PreMovementTime.Location = New System.Drawing.Point(104, 169)
        Me.cmb_PreMovementTime.Name = "cmb_PreMovementTime"
        Me.cmb_PreMovementTime.Size = New System.Drawing.Size(104, 21)
        Me.cmb_PreMovementTime.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(150, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(13, 13)
        Me.Label13.TabIndex = 101
        Me.Label13.Text = "p"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(150, 148)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 13)
        Me.Label12.TabIndex = 102
        Me.Label12.Text = "p/m2"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(15, 167)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(75, 26)
        Me.Label95.TabIndex = 113
        Me.Label95.Text = "Pre-movement" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "time"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(214, 172)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(44, 13)
        Me.Label96.TabIndex = 114
        Me.Label96.Text = "# or ref."
        '
        'cmdDelete1
        '
        Me.cmdDelete1.Location = New System.Drawing.Point(222, 78)
        Me.cmdDelete1.Name = "cmdDelete1"
        Me.cmdDelete1.Size = New System.Drawing.Size(53, 24)
        Me.cmdDelete1.TabIndex = 2
        Me.cmdDelete1.Text = "Delete"
        Me.cmdDelete1.UseVisualStyleBackColor = True
        '
        'cmdAdd1
        '
        Me.cmdAdd1.Location = New System.Drawing.Point(173, 78)
        Me.cmdAdd1.Name = "cmdAdd1"
        Me.cmdAdd1.Size = New System.Drawing.Size(43, 24)
        Me.cmdAdd1.TabIndex = 1
        Me.cmdAdd1.Text = "Add"
        Me.cmdAdd1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 111
        Me.Label9.Text = "Exits"
        '
        'lst_ZoneExits
        '
        Me.lst_ZoneExits.FormattingEnabled = True
        Me.lst_ZoneExits.Location = New System.Drawing.Point(59, 3)
        Me.lst_ZoneExits.Name = "lst_ZoneExits"
        Me.lst_ZoneExits.Size = New System.Drawing.Size(216, 69)
        Me.lst_ZoneExits.TabIndex = 0
        '
        'cmd_deleteBlockage
        '
        Me.cmd_deleteBlockage.Location = New System.Drawing.Point(177, 218)
        Me.cmd_deleteBlockage.Name = "cmd_deleteBlockage"
        Me.cmd_deleteBlockage.Size = New System.Drawing.Size(53, 24)
        Me.cmd_deleteBlockage.TabIndex = 8
        Me.cmd_deleteBlockage.Text = "Delete"
        Me.cmd_deleteBlockage.UseVisualStyleBackColor = True
        '
        'cmd_AddBlockage
        '
        Me.cmd_AddBlockage.Location = New System.Drawing.Point(128, 218)
        Me.cmd_AddBlockage.Name = "cmd_AddBlockage"
        Me.cmd_AddBlockage.Size = New System.Drawing.Size(43, 24)
        Me.cmd_AddBlockage.TabIndex = 7
        Me.cmd_AddBlockage.Text = "Add"
        Me.cmd_AddBlockage.UseVisualStyleBackColor = True
        '
        'lst_ZoneBlockages
        '
        Me.lst_ZoneBlockages.FormattingEnabled = True
        Me.lst_ZoneBlockages.Location = New System.Drawing.Point(69, 156)
        Me.lst_ZoneBlockages.Name = "lst_ZoneBlockages"
        Me.lst_ZoneBlockages.Size = New System.Drawing.Size(161, 56)
        Me.lst_ZoneBlockages.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 138
        Me.Label2.Text = "Blockages"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(194, 42)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(27, 13)
        Me.Label116.TabIndex = 134
        Me.Label116.Text = "Ref."
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(6, 42)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(29, 13)
        Me.Label115.TabIndex = 133
        Me.Label115.Text = "Area"
        '
        'txt_ZoneArea
        '
        Me.txt_ZoneArea.Location = New System.Drawing.Point(96, 39)
        Me.txt_ZoneArea.Name = "txt_ZoneArea"
        Me.txt_ZoneArea.Size = New System.Drawing.Size(92, 20)
        Me.txt_ZoneArea.TabIndex = 1
        Me.txt_ZoneArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.Location = New System.Drawing.Point(142, 72)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(15, 13)
        Me.Label196.TabIndex = 131
        Me.Label196.Text = "m"
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.Location = New System.Drawing.Point(6, 70)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(38, 13)
        Me.Label197.TabIndex = 130
        Me.Label197.Text = "Height"
        '
        'txt_ZoneHeight
        '
        Me.txt_ZoneHeight.Location = New System.Drawing.Point(96, 65)
        Me.txt_ZoneHeight.Name = "txt_ZoneHeight"
        Me.txt_ZoneHeight.Size = New System.Drawing.Size(43, 20)
        Me.txt_ZoneHeight.TabIndex = 2
        Me.txt_ZoneHeight.Text = "0"
        Me.txt_ZoneHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(194, 125)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 13)
        Me.Label18.TabIndex = 103
        Me.Label18.Text = "m"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 98
        Me.Label8.Text = "Name"
        '
        'txt_ZoneName
        '
        Me.txt_ZoneName.Location = New System.Drawing.Point(96, 13)
        Me.txt_ZoneName.Name = "txt_ZoneName"
        Me.txt_ZoneName.Size = New System.Drawing.Size(92, 20)
        Me.txt_ZoneName.TabIndex = 0
        Me.txt_ZoneName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_ZoneZ
        '
        Me.txt_ZoneZ.ForeColor = System.Drawing.Color.Blue
        Me.txt_ZoneZ.Location = New System.Drawing.Point(145, 118)
        Me.txt_ZoneZ.Name = "txt_ZoneZ"
        Me.txt_ZoneZ.Size = New System.Drawing.Size(43, 20)
        Me.txt_ZoneZ.TabIndex = 5
        Me.txt_ZoneZ.Text = "0"
        Me.txt_ZoneZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_ZoneY
        '
        Me.txt_ZoneY.ForeColor = System.Drawing.Color.Blue
        Me.txt_ZoneY.Location = New System.Drawing.Point(96, 118)
        Me.txt_ZoneY.Name = "txt_ZoneY"
        Me.txt_ZoneY.Size = New System.Drawing.Size(43, 20)
        Me.txt_ZoneY.TabIndex = 4
        Me.txt_ZoneY.Text = "0"
        Me.txt_ZoneY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_ZoneX
        '
        Me.txt_ZoneX.ForeColor = System.Drawing.Color.Blue
        Me.txt_ZoneX.Location = New System.Drawing.Point(47, 118)
        Me.txt_ZoneX.Name = "txt_ZoneX"
        Me.txt_ZoneX.Size = New System.Drawing.Size(43, 20)
        Me.txt_ZoneX.TabIndex = 3
        Me.txt_ZoneX.Text = "0"
        Me.txt_ZoneX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(160, 102)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 13)
        Me.Label7.TabIndex = 91
        Me.Label7.Text = "Z"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(111, 102)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 13)
        Me.Label6.TabIndex = 90
        Me.Label6.Text = "Y"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(63, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 89
        Me.Label5.Text = "X"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Origin"
        '
        'tabArea
        '
        Me.tabArea.Controls.Add(Me.Label168)
        Me.tabArea.Controls.Add(Me.txt_Origin)
        Me.tabArea.Controls.Add(Me.panPicBoxContainer)
        Me.tabArea.Controls.Add(Me.cmd_ReScale)
        Me.tabArea.Controls.Add(Me.NudgeUpDown)
        Me.tabArea.Controls.Add(Me.cmd_Right)
        Me.tabArea.Controls.Add(Me.cmd_Left)
        Me.tabArea.Controls.Add(Me.cmd_Down)
        Me.tabArea.Controls.Add(Me.cmd_Up)
        Me.tabArea.Controls.Add(Me.Label166)
        Me.tabArea.Controls.Add(Me.Label167)
        Me.tabArea.Controls.Add(Me.numOffsetY)
        Me.tabArea.Controls.Add(Me.numOffsetX)
        Me.tabArea.Controls.Add(Me.ZoomBar)
        Me.tabArea.Controls.Add(Me.cmd_Reverse)
        Me.tabArea.Controls.Add(Me.num_WallNumber)
        Me.tabArea.Controls.Add(Me.cmd_DeleteWall)
        Me.tabArea.Controls.Add(Me.cmd_addWall)
        Me.tabArea.Controls.Add(Me.rad_wall)
        Me.tabArea.Controls.Add(Me.rad_Floor)
        Me.tabArea.Controls.Add(Me.Label16)
        Me.tabArea.Controls.Add(Me.Label4)
        Me.tabArea.Controls.Add(Me.Label3)
        Me.tabArea.Controls.Add(Me.txtY)
        Me.tabArea.Controls.Add(Me.txtX)
        Me.tabArea.Controls.Add(Me.cmdSetScale)
        Me.tabArea.Controls.Add(Me.Label123)
        Me.tabArea.Controls.Add(Me.txt_AreaName)
        Me.tabArea.Controls.Add(Me.cmdDelete)
        Me.tabArea.Controls.Add(Me.cmd_add)
        Me.tabArea.Controls.Add(Me.labScale)
        Me.tabArea.Controls.Add(Me.Label118)
        Me.tabArea.Controls.Add(Me.dataPoints)
        Me.tabArea.Controls.Add(Me.cmb_FileLocation)
        Me.tabArea.Controls.Add(Me.Label117)
        Me.tabArea.Location = New System.Drawing.Point(4, 22)
        Me.tabArea.Name = "tabArea"
        Me.tabArea.Padding = New System.Windows.Forms.Padding(3)
        Me.tabArea.Size = New System.Drawing.Size(589, 625)
        Me.tabArea.TabIndex = 8
        Me.tabArea.Text = "Area"
        Me.tabArea.UseVisualStyleBackColor = True
        '
        'Label168
        '
        Me.Label168.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(433, 315)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(34, 13)
        Me.Label168.TabIndex = 112
        Me.Label168.Text = "Origin"
        '
        'txt_Origin
        '
        Me.txt_Origin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Origin.Location = New System.Drawing.Point(475, 312)
        Me.txt_Origin.Name = "txt_Origin"
        Me.txt_Origin.Size = New System.Drawing.Size(86, 20)
        Me.txt_Origin.TabIndex = 113
        Me.txt_Origin.Text = "0"
        Me.txt_Origin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'panPicBoxContainer
        '
        Me.panPicBoxContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panPicBoxContainer.Location = New System.Drawing.Point(3, 4)
        Me.panPicBoxContainer.Name = "panPicBoxContainer"
        Me.panPicBoxContainer.Size = New System.Drawing.Size(579, 328)
        Me.panPicBoxContainer.TabIndex = 114
        '
        'cmd_ReScale
        '
        Me.cmd_ReScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_ReScale.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_ReScale.Location = New System.Drawing.Point(515, 604)
        Me.cmd_ReScale.Name = "cmd_ReScale"
        Me.cmd_ReScale.Size = New System.Drawing.Size(45, 18)
        Me.cmd_ReScale.TabIndex = 111
        Me.cmd_ReScale.Text = "Rescale"
        Me.cmd_ReScale.UseVisualStyleBackColor = True
        '
        'NudgeUpDown
        '
        Me.NudgeUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NudgeUpDown.DecimalPlaces = 2
        Me.NudgeUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NudgeUpDown.Location = New System.Drawing.Point(470, 582)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        End Sub
#End Region
    End Class
