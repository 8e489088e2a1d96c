Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Imports System.Collections.Generic
Imports AxOWC11

Partial Public Class frm_EditData
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        '
        'chkDropLayer
        '
        Me.chkDropLayer.Text = "Drop layer? (80%)"
        Me.chkDropLayer.UseVisualStyleBackColor = True
        '
        'chk_LimitHRR
        '
        Me.chk_LimitHRR.AutoSize = True
        Me.chk_LimitHRR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LimitHRR.Location = New System.Drawing.Point(104, 203)
        Me.chk_LimitHRR.Name = "chk_LimitHRR"
        Me.chk_LimitHRR.Size = New System.Drawing.Size(129, 17)
        Me.chk_LimitHRR.TabIndex = 17
        Me.chk_LimitHRR.Text = "Limit heat release rate"
        Me.chk_LimitHRR.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(234, 156)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 13)
        Me.Label37.TabIndex = 3
        Me.Label37.Text = "C"
        '
        'txt_MaxSmokeTemp
        '
        Me.txt_MaxSmokeTemp.Location = New System.Drawing.Point(190, 153)
        Me.txt_MaxSmokeTemp.Name = "txt_MaxSmokeTemp"
        Me.txt_MaxSmokeTemp.Size = New System.Drawing.Size(43, 20)
        Me.txt_MaxSmokeTemp.TabIndex = 15
        Me.txt_MaxSmokeTemp.Text = "100"
        Me.txt_MaxSmokeTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_LimitTemp
        '
        Me.chk_LimitTemp.AutoSize = True
        Me.chk_LimitTemp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LimitTemp.Location = New System.Drawing.Point(44, 155)
        Me.chk_LimitTemp.Name = "chk_LimitTemp"
        Me.chk_LimitTemp.Size = New System.Drawing.Size(140, 17)
        Me.chk_LimitTemp.TabIndex = 14
        Me.chk_LimitTemp.Text = "Limit smoke temperature"
        Me.chk_LimitTemp.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(8, 132)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(257, 13)
        Me.Label38.TabIndex = 13
        Me.Label38.Text = "On activation of the sprinkler system do the following:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(28, 107)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(76, 13)
        Me.Label39.TabIndex = 11
        Me.Label39.Text = "Horizontal dist."
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(236, 111)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(15, 13)
        Me.Label40.TabIndex = 176
        Me.Label40.Text = "m"
        '
        'txt_Horizontal
        '
        Me.txt_Horizontal.Location = New System.Drawing.Point(190, 104)
        Me.txt_Horizontal.Name = "txt_Horizontal"
        Me.txt_Horizontal.Size = New System.Drawing.Size(43, 20)
        Me.txt_Horizontal.TabIndex = 12
        Me.txt_Horizontal.Text = "0"
        Me.txt_Horizontal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(28, 55)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(25, 13)
        Me.Label41.TabIndex = 7
        Me.Label41.Text = "RTI"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(28, 29)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(83, 13)
        Me.Label42.TabIndex = 5
        Me.Label42.Text = "Activation temp."
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!)
        Me.Label43.Location = New System.Drawing.Point(236, 59)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(70, 12)
        Me.Label43.TabIndex = 172
        Me.Label43.Text = "m^(1/2).S^(1/2)"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(236, 33)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(14, 13)
        Me.Label44.TabIndex = 171
        Me.Label44.Text = "C"
        '
        'txt_RTI
        '
        Me.txt_RTI.Location = New System.Drawing.Point(190, 52)
        Me.txt_RTI.Name = "txt_RTI"
        Me.txt_RTI.Size = New System.Drawing.Size(43, 20)
        Me.txt_RTI.TabIndex = 8
        Me.txt_RTI.Text = "0"
        Me.txt_RTI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_ActivationTemp
        '
        Me.txt_ActivationTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_ActivationTemp.Location = New System.Drawing.Point(190, 26)
        Me.txt_ActivationTemp.Name = "txt_ActivationTemp"
        Me.txt_ActivationTemp.Size = New System.Drawing.Size(43, 20)
        Me.txt_ActivationTemp.TabIndex = 6
        Me.txt_ActivationTemp.Text = "0"
        Me.txt_ActivationTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(28, 81)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(64, 13)
        Me.Label45.TabIndex = 9
        Me.Label45.Text = "Vertical dist."
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(236, 85)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(15, 13)
        Me.Label46.TabIndex = 169
        Me.Label46.Text = "m"
        '
        'txt_Vertical
        '
        Me.txt_Vertical.Location = New System.Drawing.Point(190, 78)
        Me.txt_Vertical.Name = "txt_Vertical"
        Me.txt_Vertical.Size = New System.Drawing.Size(43, 20)
        Me.txt_Vertical.TabIndex = 10
        Me.txt_Vertical.Text = "0"
        Me.txt_Vertical.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label47
        '
        Me.Label47.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(422, 76)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(35, 13)
        Me.Label47.TabIndex = 175
        Me.Label47.Text = "Name"
        '
        'txt_HRRName
        '
        Me.txt_HRRName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_HRRName.Location = New System.Drawing.Point(425, 99)
        Me.txt_HRRName.Name = "txt_HRRName"
        Me.txt_HRRName.Size = New System.Drawing.Size(92, 20)
        Me.txt_HRRName.TabIndex = 4
        Me.txt_HRRName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabVent
        '
        Me.tabVent.Controls.Add(Me.panWindowOnly)
        Me.tabVent.Controls.Add(Me.Chk_Mechanical)
        Me.tabVent.Controls.Add(Me.grp_Mechanical)
        Me.tabVent.Controls.Add(Me.chk_Natural)
        Me.tabVent.Controls.Add(Me.Label64)
        Me.tabVent.Controls.Add(Me.txt_VentName)
        Me.tabVent.Controls.Add(Me.grp_Natural)
        Me.tabVent.Location = New System.Drawing.Point(4, 22)
        Me.tabVent.Name = "tabVent"
        Me.tabVent.Size = New System.Drawing.Size(589, 625)
        Me.tabVent.TabIndex = 6
        Me.tabVent.Text = "Ventilation"
        Me.tabVent.UseVisualStyleBackColor = True
        '
        'panWindowOnly
        '
        Me.panWindowOnly.Controls.Add(Me.Label148)
        Me.panWindowOnly.Controls.Add(Me.txt_balHeight)
        Me.panWindowOnly.Controls.Add(Me.Label149)
        Me.panWindowOnly.Controls.Add(Me.Label147)
        Me.panWindowOnly.Controls.Add(Me.txt_balDepth)
        Me.panWindowOnly.Controls.Add(Me.Label146)
        Me.panWindowOnly.Controls.Add(Me.Label143)
        Me.panWindowOnly.Controls.Add(Me.Label144)
        Me.panWindowOnly.Controls.Add(Me.chk_PlumeAdherred)
        Me.panWindowOnly.Controls.Add(Me.Label145)
        Me.panWindowOnly.Controls.Add(Me.cmbPlumeType)
        Me.panWindowOnly.Controls.Add(Me.txt_ChannellingWidth)
        Me.panWindowOnly.Location = New System.Drawing.Point(12, 190)
        Me.panWindowOnly.Name = "panWindowOnly"
        Me.panWindowOnly.Size = New System.Drawing.Size(360, 114)
        Me.panWindowOnly.TabIndex = 194
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(343, 57)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(15, 13)
        Me.Label148.TabIndex = 201
        Me.Label148.Text = "m"
        '
        'txt_balHeight
        '
        Me.txt_balHeight.Location = New System.Drawing.Point(308, 54)
        Me.txt_balHeight.Name = "txt_balHeight"
        Me.txt_balHeight.Size = New System.Drawing.Size(30, 20)
        Me.txt_balHeight.TabIndex = 200
        Me.txt_balHeight.Text = "0"
        Me.txt_balHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(249, 57)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(60, 13)
        Me.Label149.TabIndex = 199
        Me.Label149.Text = "Balc height"
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(226, 56)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(15, 13)
        Me.Label147.TabIndex = 198
        Me.Label147.Text = "m"
        '
        'txt_balDepth
        '
        Me.txt_balDepth.Location = New System.Drawing.Point(190, 54)
        Me.txt_balDepth.Name = "txt_balDepth"
        Me.txt_balDepth.Size = New System.Drawing.Size(30, 20)
        Me.txt_balDepth.TabIndex = 197
        Me.txt_balDepth.Text = "0"
        Me.txt_balDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(130, 56)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(58, 13)
        Me.Label146.TabIndex = 196
        Me.Label146.Text = "Balc depth"
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(6, 10)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(163, 13)
        Me.Label143.TabIndex = 189
        Me.Label143.Text = "Select relevant spill plume model:"
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(7, 56)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(60, 13)
        Me.Label144.TabIndex = 193
        Me.Label144.Text = "Chan width"
        '
        'chk_PlumeAdherred
        '
        Me.chk_PlumeAdherred.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_PlumeAdherred.Location = New System.Drawing.Point(10, 79)
        Me.chk_PlumeAdherred.Name = "chk_PlumeAdherred"
        Me.chk_PlumeAdherred.Size = New System.Drawing.Size(295, 32)
        Me.chk_PlumeAdherred.TabIndex = 188
        Me.chk_PlumeAdherred.Text = "Plume adhered to wall above (reduces mass entrainment)"
        Me.chk_PlumeAdherred.UseVisualStyleBackColor = True
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(109, 53)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(15, 13)
        Me.Label145.TabIndex = 192
        Me.Label145.Text = "m"
        '
        'cmbPlumeType
        '
        Me.cmbPlumeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlumeType.FormattingEnabled = True
        Me.cmbPlumeType.Items.AddRange(New Object() {"JFPE, J. Thornbury K. Maddox (Eq. 22) [default]", "PD 7974-2 Eq32 (no end effects)", "PD 7974-2 Eq34 (with end effects)", "TM19 Eq 5.12 (window)", "TM19 Eq 5.13 (balcony inc. channelling)", "TM19 Eq 5.14 (balcony no channelling)"})
        Me.cmbPlumeType.Location = New System.Drawing.Point(9, 26)
        Me.cmbPlumeType.Name = "cmbPlumeType"
        Me.cmbPlumeType.Size = New System.Drawing.Size(349, 21)
        Me.cmbPlumeType.TabIndex = 190
        '
        'txt_ChannellingWidth
        '
        Me.txt_ChannellingWidth.Location = New System.Drawing.Point(73, 54)
        Me.txt_ChannellingWidth.Name = "txt_ChannellingWidth"
        Me.txt_ChannellingWidth.Size = New System.Drawing.Size(30, 20)
        Me.txt_ChannellingWidth.TabIndex = 191
        Me.txt_ChannellingWidth.Text = "0"
        Me.txt_ChannellingWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Chk_Mechanical
        '
        Me.Chk_Mechanical.AutoSize = True
        Me.Chk_Mechanical.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chk_Mechanical.Location = New System.Drawing.Point(320, 398)
        Me.Chk_Mechanical.Name = "Chk_Mechanical"
        Me.Chk_Mechanical.Size = New System.Drawing.Size(15, 14)
        Me.Chk_Mechanical.TabIndex = 2
        Me.Chk_Mechanical.UseVisualStyleBackColor = True
        '
        'grp_Mechanical
        '
        Me.grp_Mechanical.Controls.Add(Me.Label57)
        Me.grp_Mechanical.Controls.Add(Me.Label58)
        Me.grp_Mechanical.Controls.Add(Me.Label59)
        Me.grp_Mechanical.Controls.Add(Me.txt_ExtractPoints)
        Me.grp_Mechanical.Controls.Add(Me.lab_MechUnits)
        Me.grp_Mechanical.Controls.Add(Me.txt_MechValues)
        Me.grp_Mechanical.Controls.Add(Me.Label60)
        Me.grp_Mechanical.Controls.Add(Me.cmb_Mech_ActivationType)
        Me.grp_Mechanical.Controls.Add(Me.Label61)
        Me.grp_Mechanical.Controls.Add(Me.Label62)
        Me.grp_Mechanical.Controls.Add(Me.Label63)
        Me.grp_Mechanical.Controls.Add(Me.txt_Height)
        Me.grp_Mechanical.Controls.Add(Me.txt_Extract)
        Me.grp_Mechanical.Location = New System.Drawing.Point(12, 387)
        Me.grp_Mechanical.Name = "grp_Mechanical"
        Me.grp_Mechanical.Size = New System.Drawing.Size(302, 176)
        Me.grp_Mechanical.TabIndex = 3
        Me.grp_Mechanical.TabStop = False
        Me.grp_Mechanical.Text = "Mechanical ventilation"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(236, 59)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(15, 13)
        Me.Label57.TabIndex = 194
        Me.Label57.Text = "m"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(28, 81)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(122, 13)
        Me.Label58.TabIndex = 193
        Me.Label58.Text = "Number of extract points"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(236, 85)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(14, 13)
        Me.Label59.TabIndex = 192
        Me.Label59.Text = "#"
        '
        'txt_ExtractPoints
        '
        Me.txt_ExtractPoints.Location = New System.Drawing.Point(190, 78)
        Me.txt_ExtractPoints.Name = "txt_ExtractPoints"
        Me.txt_ExtractPoints.Size = New System.Drawing.Size(43, 20)
        Me.txt_ExtractPoints.TabIndex = 2
        Me.txt_ExtractPoints.Text = "0"
        Me.txt_ExtractPoints.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_MechUnits
        '
        Me.lab_MechUnits.AutoSize = True
        Me.lab_MechUnits.Location = New System.Drawing.Point(235, 155)
        Me.lab_MechUnits.Name = "lab_MechUnits"
        Me.lab_MechUnits.Size = New System.Drawing.Size(15, 13)
        Me.lab_MechUnits.TabIndex = 190
        Me.lab_MechUnits.Text = "m"
        '
        'txt_MechValues
        '
        Me.txt_MechValues.Location = New System.Drawing.Point(190, 148)
        Me.txt_MechValues.Name = "txt_MechValues"
        Me.txt_MechValues.Size = New System.Drawing.Size(43, 20)
        Me.txt_MechValues.TabIndex = 4
        Me.txt_MechValues.Text = "0"
        Me.txt_MechValues.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(28, 124)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(75, 13)
        Me.Label60.TabIndex = 188
        Me.Label60.Text = "Activate when"
        '
        'cmb_Mech_ActivationType
        '
        Me.cmb_Mech_ActivationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mech_ActivationType.FormattingEnabled = True
        Me.cmb_Mech_ActivationType.Items.AddRange(New Object() {"Time", "Temperature", "Visibility", "Sprinklers"})
        Me.cmb_Mech_ActivationType.Location = New System.Drawing.Point(145, 121)
        Me.cmb_Mech_ActivationType.Name = "cmb_Mech_ActivationType"
        Me.cmb_Mech_ActivationType.Size = New System.Drawing.Size(106, 21)
        Me.cmb_Mech_ActivationType.TabIndex = 3
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(28, 55)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(97, 13)
        Me.Label61.TabIndex = 174
        Me.Label61.Text = "Soffit of top of vent"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(28, 29)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(98, 13)
        Me.Label62.TabIndex = 173
        Me.Label62.Text = "Volume extract rate"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(236, 33)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(31, 13)
        Me.Label63.TabIndex = 171
        Me.Label63.Text = "m3/s"
        '
        'txt_Height
        '
        Me.txt_Height.Location = New System.Drawing.Point(190, 52)
        Me.txt_Height.Name = "txt_Height"
        Me.txt_Height.Size = New System.Drawing.Size(43, 20)
        Me.txt_Height.TabIndex = 1
        Me.txt_Height.Text = "0"
        Me.txt_Height.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Extract
        '
        Me.txt_Extract.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Extract.Location = New System.Drawing.Point(190, 26)
        Me.txt_Extract.Name = "txt_Extract"
        Me.txt_Extract.Size = New System.Drawing.Size(43, 20)
        Me.txt_Extract.TabIndex = 0
        Me.txt_Extract.Text = "0"
        Me.txt_Extract.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_Natural
        '
        Me.chk_Natural.AutoSize = True
        Me.chk_Natural.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_Natural.Checked = True
        Me.chk_Natural.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Natural.Location = New System.Drawing.Point(391, 24)
        Me.chk_Natural.Name = "chk_Natural"
        Me.chk_Natural.Size = New System.Drawing.Size(15, 14)
        Me.chk_Natural.TabIndex = 0
        Me.chk_Natural.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(414, 565)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(35, 13)
        Me.Label64.TabIndex = 179
        Me.Label64.Text = "Name"
        '
        'txt_VentName
        '
        Me.txt_VentName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_VentName.Location = New System.Drawing.Point(455, 565)
        Me.txt_VentName.Name = "txt_VentName"
        Me.txt_VentName.Size = New System.Drawing.Size(112, 20)
        Me.txt_VentName.TabIndex = 4
        Me.txt_VentName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_Natural
        '
        Me.grp_Natural.Controls.Add(Me.Label65)
        Me.grp_Natural.Controls.Add(Me.lab_Units)
        Me.grp_Natural.Controls.Add(Me.txt_NaturalValue)
        Me.grp_Natural.Controls.Add(Me.Label112)
        Me.grp_Natural.Controls.Add(Me.cmb_Nat_ActivationType)
        Me.grp_Natural.Controls.Add(Me.Label66)
        Me.grp_Natural.Controls.Add(Me.Label102)
        Me.grp_Natural.Controls.Add(Me.txt_VentSoffit)
        Me.grp_Natural.Controls.Add(Me.Rad_Roof)
        Me.grp_Natural.Controls.Add(Me.rad_Window)
        Me.grp_Natural.Controls.Add(Me.Label103)
        Me.grp_Natural.Controls.Add(Me.Label104)
        Me.grp_Natural.Controls.Add(Me.txt_VentHeight)
        Me.grp_Natural.Controls.Add(Me.Label105)
        Me.grp_Natural.Controls.Add(Me.Label106)
        Me.grp_Natural.Controls.Add(Me.Label108)
        Me.grp_Natural.Controls.Add(Me.txt_InletArea)
        Me.grp_Natural.Controls.Add(Me.txt_VentArea)
        Me.grp_Natural.Controls.Add(Me.Label109)
        Me.grp_Natural.Controls.Add(Me.Label110)
        Me.grp_Natural.Controls.Add(Me.txt_VentCoefficient)
        Me.grp_Natural.Location = New System.Drawing.Point(12, 14)
        Me.grp_Natural.Name = "grp_Natural"
        Me.grp_Natural.Size = New System.Drawing.Size(373, 355)
        Me.grp_Natural.TabIndex = 0
        Me.grp_Natural.TabStop = False
        Me.grp_Natural.Text = "Natural ventilation"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Enabled = False
        Me.Label65.Location = New System.Drawing.Point(235, 75)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(15, 13)
        Me.Label65.TabIndex = 187
        Me.Label65.Text = "m"
        '
        'lab_Units
        '
        Me.lab_Units.AutoSize = True
        Me.lab_Units.Location = New System.Drawing.Point(235, 330)
        Me.lab_Units.Name = "lab_Units"
        Me.lab_Units.Size = New System.Drawing.Size(15, 13)
        Me.lab_Units.TabIndex = 186
        Me.lab_Units.Text = "m"
        '
        'txt_NaturalValue
        '
        Me.txt_NaturalValue.Location = New System.Drawing.Point(190, 323)
        Me.txt_NaturalValue.Name = "txt_NaturalValue"
        Me.txt_NaturalValue.Size = New System.Drawing.Size(43, 20)
        Me.txt_NaturalValue.TabIndex = 13
        Me.txt_NaturalValue.Text = "0"
        Me.txt_NaturalValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(28, 299)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(75, 13)
        Me.Label112.TabIndex = 184
        Me.Label112.Text = "Activate when"
        '
        'cmb_Nat_ActivationType
        '
        Me.cmb_Nat_ActivationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nat_ActivationType.FormattingEnabled = True
        Me.cmb_Nat_ActivationType.Items.AddRange(New Object() {"Time", "Temperature", "Visibility", "Sprinklers"})
        Me.cmb_Nat_ActivationType.Location = New System.Drawing.Point(145, 296)
        Me.cmb_Nat_ActivationType.Name = "cmb_Nat_ActivationType"
        Me.cmb_Nat_ActivationType.Size = New System.Drawing.Size(106, 21)
        Me.cmb_Nat_ActivationType.TabIndex = 12
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(74, 123)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(67, 13)
        Me.Label66.TabIndex = 182
        Me.Label66.Text = "Soffit of vent"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(235, 127)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(15, 13)
        Me.Label102.TabIndex = 181
        Me.Label102.Text = "m"
        '
        'txt_VentSoffit
        '
        Me.txt_VentSoffit.Location = New System.Drawing.Point(190, 120)
        Me.txt_VentSoffit.Name = "txt_VentSoffit"
        Me.txt_VentSoffit.Size = New System.Drawing.Size(43, 20)
        Me.txt_VentSoffit.TabIndex = 10
        Me.txt_VentSoffit.Text = "0"
        Me.txt_VentSoffit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Rad_Roof
        '
        Me.Rad_Roof.AutoSize = True
        Me.Rad_Roof.Location = New System.Drawing.Point(103, 19)
        Me.Rad_Roof.Name = "Rad_Roof"
        Me.Rad_Roof.Size = New System.Drawing.Size(48, 17)
        Me.Rad_Roof.TabIndex = 6
        Me.Rad_Roof.Text = "Roof"
        Me.Rad_Roof.UseVisualStyleBackColor = True
        '
        'rad_Window
        '
        Me.rad_Window.AutoSize = True
        Me.rad_Window.Checked = True
        Me.rad_Window.Location = New System.Drawing.Point(30, 19)
        Me.rad_Window.Name = "rad_Window"
        Me.rad_Window.Size = New System.Drawing.Size(64, 17)
        Me.rad_Window.TabIndex = 5
        Me.rad_Window.TabStop = True
        Me.rad_Window.Text = "Window"
        Me.rad_Window.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(74, 149)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(78, 13)
        Me.Label103.TabIndex = 177
        Me.Label103.Text = "Window height"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(235, 153)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(15, 13)
        Me.Label104.TabIndex = 176
        Me.Label104.Text = "m"
        '
        'txt_VentHeight
        '
        Me.txt_VentHeight.Location = New System.Drawing.Point(190, 146)
        Me.txt_VentHeight.Name = "txt_VentHeight"
        Me.txt_VentHeight.Size = New System.Drawing.Size(43, 20)
        Me.txt_VentHeight.TabIndex = 11
        Me.txt_VentHeight.Text = "0"
        Me.txt_VentHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Enabled = False
        Me.Label105.Location = New System.Drawing.Point(28, 71)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(51, 13)
        Me.Label105.TabIndex = 174
        Me.Label105.Text = "Inlet area"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(28, 45)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(80, 13)
        Me.Label106.TabIndex = 173
        Me.Label106.Text = "Ventilation area"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(236, 49)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(21, 13)
        Me.Label108.TabIndex = 171
        Me.Label108.Text = "m2"
        '
        'txt_InletArea
        '
        Me.txt_InletArea.Enabled = False
        Me.txt_InletArea.Location = New System.Drawing.Point(190, 68)
        Me.txt_InletArea.Name = "txt_InletArea"
        Me.txt_InletArea.Size = New System.Drawing.Size(43, 20)
        Me.txt_InletArea.TabIndex = 8
        Me.txt_InletArea.Text = "0"
        Me.txt_InletArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VentArea
        '
        Me.txt_VentArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_VentArea.Location = New System.Drawing.Point(190, 42)
        Me.txt_VentArea.Name = "txt_VentArea"
        Me.txt_VentArea.Size = New System.Drawing.Size(43, 20)
        Me.txt_VentArea.TabIndex = 7
        Me.txt_VentArea.Text = "0"
        Me.txt_VentArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(28, 97)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(81, 13)
        Me.Label109.TabIndex = 170
        Me.Label109.Text = "Vent coefficient"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(236, 101)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(14, 13)
        Me.Label110.TabIndex = 169
        Me.Label110.Text = "#"
        '
        'txt_VentCoefficient
        '
        Me.txt_VentCoefficient.Location = New System.Drawing.Point(190, 94)
        Me.txt_VentCoefficient.Name = "txt_VentCoefficient"
        Me.txt_VentCoefficient.Size = New System.Drawing.Size(43, 20)
        Me.txt_VentCoefficient.TabIndex = 9
        Me.txt_VentCoefficient.Text = "0"
        Me.txt_VentCoefficient.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(553, 680)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(56, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(491, 680)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(56, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'DialogOpen
        '
        Me.DialogOpen.FileName = "OpenFileDialog1"
        '
        'frm_EditData
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 716)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabInputData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frm_EditData"
        Me.Text = "Edit data"
        Me.tabInputData.ResumeLayout(False)
        Me.tabFloor.ResumeLayout(False)
        Me.tabFloor.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panSmk.ResumeLayout(False)
        Me.panSmk.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEgress.ResumeLayout(False)
        Me.panEgress.PerformLayout()
        Me.panTTAMonly.ResumeLayout(False)
        Me.panTTAMonly.PerformLayout()
        Me.tabArea.ResumeLayout(False)
        Me.tabArea.PerformLayout()
        CType(Me.NudgeUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOffsetY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numOffsetX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoomBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_WallNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabStair.ResumeLayout(False)
        Me.tabStair.PerformLayout()
        Me.grp_StairVents.ResumeLayout(False)
        Me.grp_StairVents.PerformLayout()
        Me.pan_ExitsIntoStairs.ResumeLayout(False)
        Me.pan_ExitsIntoStairs.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRamp.ResumeLayout(False)
        Me.tabRamp.PerformLayout()
        Me.tabLift.ResumeLayout(False)
        Me.tabLift.PerformLayout()
        Me.grp_LiftVents.ResumeLayout(False)
        Me.grp_LiftVents.PerformLayout()
        Me.pan_LiftExitFrom.ResumeLayout(False)
        Me.pan_LiftExitFrom.PerformLayout()
        Me.tabExit.ResumeLayout(False)
        Me.tabExit.PerformLayout()
        Me.grp_ExitVents.ResumeLayout(False)
        Me.grp_ExitVents.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabHRR.ResumeLayout(False)
        Me.tabHRR.PerformLayout()
        Me.grp_Data.ResumeLayout(False)
        Me.grp_User.ResumeLayout(False)
        Me.grp_User.PerformLayout()
        Me.grp_Spks.ResumeLayout(False)
        Me.grp_Spks.PerformLayout()
        Me.tabVent.ResumeLayout(False)
        Me.tabVent.PerformLayout()
        Me.panWindowOnly.ResumeLayout(False)
        Me.panWindowOnly.PerformLayout()
        Me.grp_Mechanical.ResumeLayout(False)
        Me.grp_Mechanical.PerformLayout()
        Me.grp_Natural.ResumeLayout(False)
        Me.grp_Natural.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
