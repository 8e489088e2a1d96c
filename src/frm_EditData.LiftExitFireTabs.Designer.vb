Partial Class frm_EditData
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_EditData))
        '
        'Label136
        '
        Me.Label136.TabIndex = 167
        Me.Label136.Text = "Y"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(90, 160)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(14, 13)
        Me.Label137.TabIndex = 166
        Me.Label137.Text = "X"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(34, 176)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(34, 13)
        Me.Label138.TabIndex = 165
        Me.Label138.Text = "Origin"
        '
        'tabLift
        '
        Me.tabLift.Controls.Add(Me.grp_LiftVents)
        Me.tabLift.Controls.Add(Me.pan_LiftExitFrom)
        Me.tabLift.Controls.Add(Me.Label113)
        Me.tabLift.Controls.Add(Me.Label114)
        Me.tabLift.Controls.Add(Me.txt_LiftTimeDoorsOpen)
        Me.tabLift.Controls.Add(Me.Label86)
        Me.tabLift.Controls.Add(Me.Label111)
        Me.tabLift.Controls.Add(Me.txt_LiftMaxWaitingTime)
        Me.tabLift.Controls.Add(Me.Label83)
        Me.tabLift.Controls.Add(Me.Label84)
        Me.tabLift.Controls.Add(Me.txt_LiftTimeToMaxSpeed)
        Me.tabLift.Controls.Add(Me.Label79)
        Me.tabLift.Controls.Add(Me.Label81)
        Me.tabLift.Controls.Add(Me.txt_LiftSpeed)
        Me.tabLift.Controls.Add(Me.Label73)
        Me.tabLift.Controls.Add(Me.Label74)
        Me.tabLift.Controls.Add(Me.Label75)
        Me.tabLift.Controls.Add(Me.Label76)
        Me.tabLift.Controls.Add(Me.txt_LiftWidth)
        Me.tabLift.Controls.Add(Me.txt_LiftLength)
        Me.tabLift.Controls.Add(Me.cmdDelete3)
        Me.tabLift.Controls.Add(Me.cmdAdd3)
        Me.tabLift.Controls.Add(Me.lst_LiftExits)
        Me.tabLift.Controls.Add(Me.Label77)
        Me.tabLift.Controls.Add(Me.Label78)
        Me.tabLift.Controls.Add(Me.Label80)
        Me.tabLift.Controls.Add(Me.txt_LiftHeight)
        Me.tabLift.Controls.Add(Me.Label82)
        Me.tabLift.Controls.Add(Me.Label87)
        Me.tabLift.Controls.Add(Me.txt_LiftName)
        Me.tabLift.Controls.Add(Me.txt_LiftZ)
        Me.tabLift.Controls.Add(Me.txt_LiftY)
        Me.tabLift.Controls.Add(Me.txt_LiftX)
        Me.tabLift.Controls.Add(Me.Label88)
        Me.tabLift.Controls.Add(Me.Label89)
        Me.tabLift.Controls.Add(Me.Label90)
        Me.tabLift.Controls.Add(Me.Label107)
        Me.tabLift.Location = New System.Drawing.Point(4, 22)
        Me.tabLift.Name = "tabLift"
        Me.tabLift.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLift.Size = New System.Drawing.Size(589, 625)
        Me.tabLift.TabIndex = 7
        Me.tabLift.Text = "Lift"
        Me.tabLift.UseVisualStyleBackColor = True
        '
        'grp_LiftVents
        '
        Me.grp_LiftVents.Controls.Add(Me.lst_LiftVentilation)
        Me.grp_LiftVents.Controls.Add(Me.Label70)
        Me.grp_LiftVents.Controls.Add(Me.cmd_AddLiftVent)
        Me.grp_LiftVents.Controls.Add(Me.cmd_DeleteLiftVent)
        Me.grp_LiftVents.Location = New System.Drawing.Point(17, 363)
        Me.grp_LiftVents.Name = "grp_LiftVents"
        Me.grp_LiftVents.Size = New System.Drawing.Size(244, 100)
        Me.grp_LiftVents.TabIndex = 13
        '
        'lst_LiftVentilation
        '
        Me.lst_LiftVentilation.FormattingEnabled = True
        Me.lst_LiftVentilation.Location = New System.Drawing.Point(37, 3)
        Me.lst_LiftVentilation.Name = "lst_LiftVentilation"
        Me.lst_LiftVentilation.Size = New System.Drawing.Size(176, 56)
        Me.lst_LiftVentilation.TabIndex = 0
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(-3, 3)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(34, 13)
        Me.Label70.TabIndex = 195
        Me.Label70.Text = "Vents"
        '
        'cmd_AddLiftVent
        '
        Me.cmd_AddLiftVent.Location = New System.Drawing.Point(111, 65)
        Me.cmd_AddLiftVent.Name = "cmd_AddLiftVent"
        Me.cmd_AddLiftVent.Size = New System.Drawing.Size(43, 24)
        Me.cmd_AddLiftVent.TabIndex = 1
        Me.cmd_AddLiftVent.Text = "Add"
        Me.cmd_AddLiftVent.UseVisualStyleBackColor = True
        '
        'cmd_DeleteLiftVent
        '
        Me.cmd_DeleteLiftVent.Location = New System.Drawing.Point(160, 65)
        Me.cmd_DeleteLiftVent.Name = "cmd_DeleteLiftVent"
        Me.cmd_DeleteLiftVent.Size = New System.Drawing.Size(53, 24)
        Me.cmd_DeleteLiftVent.TabIndex = 2
        Me.cmd_DeleteLiftVent.Text = "Delete"
        Me.cmd_DeleteLiftVent.UseVisualStyleBackColor = True
        '
        'pan_LiftExitFrom
        '
        Me.pan_LiftExitFrom.Controls.Add(Me.Label120)
        Me.pan_LiftExitFrom.Controls.Add(Me.rad_LiftTop)
        Me.pan_LiftExitFrom.Controls.Add(Me.rad_LiftRight)
        Me.pan_LiftExitFrom.Controls.Add(Me.rad_LiftBottom)
        Me.pan_LiftExitFrom.Controls.Add(Me.rad_LiftLeft)
        Me.pan_LiftExitFrom.Location = New System.Drawing.Point(314, 352)
        Me.pan_LiftExitFrom.Name = "pan_LiftExitFrom"
        Me.pan_LiftExitFrom.Size = New System.Drawing.Size(200, 122)
        Me.pan_LiftExitFrom.TabIndex = 17
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(66, 47)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(64, 13)
        Me.Label120.TabIndex = 159
        Me.Label120.Text = "Enter from..."
        '
        'rad_LiftTop
        '
        Me.rad_LiftTop.AutoSize = True
        Me.rad_LiftTop.Location = New System.Drawing.Point(75, 1)
        Me.rad_LiftTop.Name = "rad_LiftTop"
        Me.rad_LiftTop.Size = New System.Drawing.Size(44, 17)
        Me.rad_LiftTop.TabIndex = 0
        Me.rad_LiftTop.Text = "Top"
        Me.rad_LiftTop.UseVisualStyleBackColor = True
        '
        'rad_LiftRight
        '
        Me.rad_LiftRight.AutoSize = True
        Me.rad_LiftRight.Location = New System.Drawing.Point(136, 45)
        Me.rad_LiftRight.Name = "rad_LiftRight"
        Me.rad_LiftRight.Size = New System.Drawing.Size(50, 17)
        Me.rad_LiftRight.TabIndex = 1
        Me.rad_LiftRight.Text = "Right"
        Me.rad_LiftRight.UseVisualStyleBackColor = True
        '
        'rad_LiftBottom
        '
        Me.rad_LiftBottom.AutoSize = True
        Me.rad_LiftBottom.Location = New System.Drawing.Point(75, 93)
        Me.rad_LiftBottom.Name = "rad_LiftBottom"
        Me.rad_LiftBottom.Size = New System.Drawing.Size(58, 17)
        Me.rad_LiftBottom.TabIndex = 2
        Me.rad_LiftBottom.Text = "Bottom"
        Me.rad_LiftBottom.UseVisualStyleBackColor = True
        '
        'rad_LiftLeft
        '
        Me.rad_LiftLeft.AutoSize = True
        Me.rad_LiftLeft.Checked = True
        Me.rad_LiftLeft.Location = New System.Drawing.Point(17, 45)
        Me.rad_LiftLeft.Name = "rad_LiftLeft"
        Me.rad_LiftLeft.Size = New System.Drawing.Size(43, 17)
        Me.rad_LiftLeft.TabIndex = 3
        Me.rad_LiftLeft.TabStop = True
        Me.rad_LiftLeft.Text = "Left"
        Me.rad_LiftLeft.UseVisualStyleBackColor = True
        '
        'Label113
        '
        Me.Label113.Location = New System.Drawing.Point(242, 508)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(204, 58)
        Me.Label113.TabIndex = 18
        Me.Label113.Text = "Time lift doors remain open. (set this value to '0' to automcatically calculate h" & _
            "ow long the doors will be open.  This will fill the lifts to their approximate c" & _
            "apacity.)"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(434, 576)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(12, 13)
        Me.Label114.TabIndex = 207
        Me.Label114.Text = "s"
        '
        'txt_LiftTimeDoorsOpen
        '
        Me.txt_LiftTimeDoorsOpen.Location = New System.Drawing.Point(388, 569)
        Me.txt_LiftTimeDoorsOpen.Name = "txt_LiftTimeDoorsOpen"
        Me.txt_LiftTimeDoorsOpen.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftTimeDoorsOpen.TabIndex = 19
        Me.txt_LiftTimeDoorsOpen.Text = "0"
        Me.txt_LiftTimeDoorsOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(28, 534)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(96, 58)
        Me.Label86.TabIndex = 205
        Me.Label86.Text = "Maximum waiting time for lift patrons before choosing a stair"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(181, 569)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(12, 13)
        Me.Label111.TabIndex = 204
        Me.Label111.Text = "s"
        '
        'txt_LiftMaxWaitingTime
        '
        Me.txt_LiftMaxWaitingTime.Location = New System.Drawing.Point(135, 562)
        Me.txt_LiftMaxWaitingTime.Name = "txt_LiftMaxWaitingTime"
        Me.txt_LiftMaxWaitingTime.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftMaxWaitingTime.TabIndex = 16
        Me.txt_LiftMaxWaitingTime.Text = "120"
        Me.txt_LiftMaxWaitingTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(28, 508)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(96, 13)
        Me.Label83.TabIndex = 201
        Me.Label83.Text = "Time to max speed"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(181, 512)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(12, 13)
        Me.Label84.TabIndex = 200
        Me.Label84.Text = "s"
        '
        'txt_LiftTimeToMaxSpeed
        '
        Me.txt_LiftTimeToMaxSpeed.Location = New System.Drawing.Point(135, 505)
        Me.txt_LiftTimeToMaxSpeed.Name = "txt_LiftTimeToMaxSpeed"
        Me.txt_LiftTimeToMaxSpeed.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftTimeToMaxSpeed.TabIndex = 15
        Me.txt_LiftTimeToMaxSpeed.Text = "5"
        Me.txt_LiftTimeToMaxSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(28, 482)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(55, 13)
        Me.Label79.TabIndex = 198
        Me.Label79.Text = "Lift Speed"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(181, 486)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(25, 13)
        Me.Label81.TabIndex = 197
        Me.Label81.Text = "m/s"
        '
        'txt_LiftSpeed
        '
        Me.txt_LiftSpeed.Location = New System.Drawing.Point(135, 479)
        Me.txt_LiftSpeed.Name = "txt_LiftSpeed"
        Me.txt_LiftSpeed.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftSpeed.TabIndex = 14
        Me.txt_LiftSpeed.Text = "3"
        Me.txt_LiftSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(28, 49)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(35, 13)
        Me.Label73.TabIndex = 189
        Me.Label73.Text = "Width"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(28, 23)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(40, 13)
        Me.Label74.TabIndex = 188
        Me.Label74.Text = "Length"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(163, 53)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(15, 13)
        Me.Label75.TabIndex = 187
        Me.Label75.Text = "m"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(163, 27)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(15, 13)
        Me.Label76.TabIndex = 186
        Me.Label76.Text = "m"
        '
        'txt_LiftWidth
        '
        Me.txt_LiftWidth.Location = New System.Drawing.Point(117, 46)
        Me.txt_LiftWidth.Name = "txt_LiftWidth"
        Me.txt_LiftWidth.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftWidth.TabIndex = 1
        Me.txt_LiftWidth.Text = "0"
        Me.txt_LiftWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_LiftLength
        '
        Me.txt_LiftLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_LiftLength.Location = New System.Drawing.Point(117, 20)
        Me.txt_LiftLength.Name = "txt_LiftLength"
        Me.txt_LiftLength.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftLength.TabIndex = 0
        Me.txt_LiftLength.Text = "0"
        Me.txt_LiftLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdDelete3
        '
        Me.cmdDelete3.Location = New System.Drawing.Point(177, 268)
        Me.cmdDelete3.Name = "cmdDelete3"
        Me.cmdDelete3.Size = New System.Drawing.Size(53, 24)
        Me.cmdDelete3.TabIndex = 11
        Me.cmdDelete3.Text = "Delete"
        Me.cmdDelete3.UseVisualStyleBackColor = True
        '
        'cmdAdd3
        '
        Me.cmdAdd3.Location = New System.Drawing.Point(128, 268)
        Me.cmdAdd3.Name = "cmdAdd3"
        Me.cmdAdd3.Size = New System.Drawing.Size(43, 24)
        Me.cmdAdd3.TabIndex = 10
        Me.cmdAdd3.Text = "Add"
        Me.cmdAdd3.UseVisualStyleBackColor = True
        '
        'lst_LiftExits
        '
        Me.lst_LiftExits.FormattingEnabled = True
        Me.lst_LiftExits.Location = New System.Drawing.Point(54, 193)
        Me.lst_LiftExits.Name = "lst_LiftExits"
        Me.lst_LiftExits.Size = New System.Drawing.Size(176, 69)
        Me.lst_LiftExits.TabIndex = 9
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(14, 193)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(29, 13)
        Me.Label77.TabIndex = 185
        Me.Label77.Text = "Exits"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(28, 75)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(38, 13)
        Me.Label78.TabIndex = 184
        Me.Label78.Text = "Height"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(163, 79)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(15, 13)
        Me.Label80.TabIndex = 182
        Me.Label80.Text = "m"
        '
        'txt_LiftHeight
        '
        Me.txt_LiftHeight.Location = New System.Drawing.Point(117, 72)
        Me.txt_LiftHeight.Name = "txt_LiftHeight"
        Me.txt_LiftHeight.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftHeight.TabIndex = 2
        Me.txt_LiftHeight.Text = "0"
        Me.txt_LiftHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(215, 159)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(15, 13)
        Me.Label82.TabIndex = 180
        Me.Label82.Text = "m"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(28, 328)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(35, 13)
        Me.Label87.TabIndex = 175
        Me.Label87.Text = "Name"
        '
        'txt_LiftName
        '
        Me.txt_LiftName.Location = New System.Drawing.Point(117, 328)
        Me.txt_LiftName.Name = "txt_LiftName"
        Me.txt_LiftName.Size = New System.Drawing.Size(92, 20)
        Me.txt_LiftName.TabIndex = 12
        Me.txt_LiftName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_LiftZ
        '
        Me.txt_LiftZ.ForeColor = System.Drawing.Color.Blue
        Me.txt_LiftZ.Location = New System.Drawing.Point(166, 152)
        Me.txt_LiftZ.Name = "txt_LiftZ"
        Me.txt_LiftZ.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftZ.TabIndex = 8
        Me.txt_LiftZ.Text = "0"
        Me.txt_LiftZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_LiftY
        '
        Me.txt_LiftY.ForeColor = System.Drawing.Color.Blue
        Me.txt_LiftY.Location = New System.Drawing.Point(117, 152)
        Me.txt_LiftY.Name = "txt_LiftY"
        Me.txt_LiftY.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftY.TabIndex = 7
        Me.txt_LiftY.Text = "0"
        Me.txt_LiftY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_LiftX
        '
        Me.txt_LiftX.ForeColor = System.Drawing.Color.Blue
        Me.txt_LiftX.Location = New System.Drawing.Point(68, 152)
        Me.txt_LiftX.Name = "txt_LiftX"
        Me.txt_LiftX.Size = New System.Drawing.Size(43, 20)
        Me.txt_LiftX.TabIndex = 6
        Me.txt_LiftX.Text = "0"
        Me.txt_LiftX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(181, 136)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(14, 13)
        Me.Label88.TabIndex = 174
        Me.Label88.Text = "Z"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(132, 136)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(14, 13)
        Me.Label89.TabIndex = 173
        Me.Label89.Text = "Y"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(84, 136)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(14, 13)
        Me.Label90.TabIndex = 172
        Me.Label90.Text = "X"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(28, 152)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(34, 13)
        Me.Label107.TabIndex = 171
        Me.Label107.Text = "Origin"
        '
        'tabExit
        '
        Me.tabExit.Controls.Add(Me.chk_AlwaysTake)
        Me.tabExit.Controls.Add(Me.cmb_AllocateExits_Exit)
        Me.tabExit.Controls.Add(Me.Label160)
        Me.tabExit.Controls.Add(Me.Label141)
        Me.tabExit.Controls.Add(Me.Label142)
        Me.tabExit.Controls.Add(Me.Label159)
        Me.tabExit.Controls.Add(Me.Label158)
        Me.tabExit.Controls.Add(Me.Label157)
        Me.tabExit.Controls.Add(Me.Label156)
        Me.tabExit.Controls.Add(Me.Label155)
        Me.tabExit.Controls.Add(Me.Label154)
        Me.tabExit.Controls.Add(Me.txt_ExitDuration)
        Me.tabExit.Controls.Add(Me.txt_ExitOff)
        Me.tabExit.Controls.Add(Me.Label152)
        Me.tabExit.Controls.Add(Me.Label153)
        Me.tabExit.Controls.Add(Me.txt_ExitStart)
        Me.tabExit.Controls.Add(Me.Label150)
        Me.tabExit.Controls.Add(Me.Label151)
        Me.tabExit.Controls.Add(Me.txt_AllocationType)
        Me.tabExit.Controls.Add(Me.grp_ExitVents)
        Me.tabExit.Controls.Add(Me.PictureBox6)
        Me.tabExit.Controls.Add(Me.Panel1)
        Me.tabExit.Controls.Add(Me.Label35)
        Me.tabExit.Controls.Add(Me.Label17)
        Me.tabExit.Controls.Add(Me.Label20)
        Me.tabExit.Controls.Add(Me.txt_ExitWidth)
        Me.tabExit.Controls.Add(Me.Label25)
        Me.tabExit.Controls.Add(Me.txt_ExitName)
        Me.tabExit.Location = New System.Drawing.Point(4, 22)
        Me.tabExit.Name = "tabExit"
        Me.tabExit.Padding = New System.Windows.Forms.Padding(3)
        Me.tabExit.Size = New System.Drawing.Size(589, 625)
        Me.tabExit.TabIndex = 4
        Me.tabExit.Text = "Exit"
        Me.tabExit.UseVisualStyleBackColor = True
        '
        'chk_AlwaysTake
        '
        Me.chk_AlwaysTake.AutoSize = True
        Me.chk_AlwaysTake.Location = New System.Drawing.Point(28, 555)
        Me.chk_AlwaysTake.Name = "chk_AlwaysTake"
        Me.chk_AlwaysTake.Size = New System.Drawing.Size(177, 17)
        Me.chk_AlwaysTake.TabIndex = 148
        Me.chk_AlwaysTake.Text = "Always take people close to exit"
        Me.chk_AlwaysTake.UseVisualStyleBackColor = True
        '
        'cmb_AllocateExits_Exit
        '
        Me.cmb_AllocateExits_Exit.FormattingEnabled = True
        Me.cmb_AllocateExits_Exit.Location = New System.Drawing.Point(30, 509)
        Me.cmb_AllocateExits_Exit.Name = "cmb_AllocateExits_Exit"
        Me.cmb_AllocateExits_Exit.Size = New System.Drawing.Size(104, 21)
        Me.cmb_AllocateExits_Exit.TabIndex = 146
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(140, 512)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(44, 13)
        Me.Label160.TabIndex = 147
        Me.Label160.Text = "# or ref."
        '
        'Label141
        '
        Me.Label141.Location = New System.Drawing.Point(25, 434)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(198, 72)
        Me.Label141.TabIndex = 143
        Me.Label141.Text = "Used to control which next exit is used by occupants going through this exit.  Ma" & _
            "y be a value or distribution.  If this is used it OVERIDES the 'Allocate Exit' F" & _
            "unction within the zone."
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.Location = New System.Drawing.Point(25, 413)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(159, 13)
        Me.Label142.TabIndex = 142
        Me.Label142.Text = "Occupants Next Exit Type:"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(388, 439)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(62, 13)
        Me.Label159.TabIndex = 24
        Me.Label159.Text = "Off duration"
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(388, 410)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(62, 13)
        Me.Label158.TabIndex = 21
        Me.Label158.Text = "On duration"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(388, 384)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(51, 13)
        Me.Label157.TabIndex = 18
        Me.Label157.Text = "Start time"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(494, 439)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(12, 13)
        Me.Label156.TabIndex = 26
        Me.Label156.Text = "s"
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(494, 413)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(12, 13)
        Me.Label155.TabIndex = 23
        Me.Label155.Text = "s"
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(494, 387)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(12, 13)
        Me.Label154.TabIndex = 20
        Me.Label154.Text = "s"
        '
        'txt_ExitDuration
        '
        Me.txt_ExitDuration.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_ExitDuration.Location = New System.Drawing.Point(445, 410)
        Me.txt_ExitDuration.Name = "txt_ExitDuration"
        Me.txt_ExitDuration.Size = New System.Drawing.Size(43, 20)
        Me.txt_ExitDuration.TabIndex = 22
        Me.txt_ExitDuration.Text = "0"
        Me.txt_ExitDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_ExitOff
        '
        Me.txt_ExitOff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_ExitOff.Location = New System.Drawing.Point(445, 436)
        Me.txt_ExitOff.Name = "txt_ExitOff"
        Me.txt_ExitOff.Size = New System.Drawing.Size(43, 20)
        Me.txt_ExitOff.TabIndex = 25
        Me.txt_ExitOff.Text = "0"
        Me.txt_ExitOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label152
        '
        Me.Label152.Location = New System.Drawing.Point(338, 361)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(198, 20)
        Me.Label152.TabIndex = 17
        Me.Label152.Text = "Use to switch exits on and off. "
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Location = New System.Drawing.Point(338, 340)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(80, 13)
        Me.Label153.TabIndex = 16
        Me.Label153.Text = "Exit on/off rate:"
        '
        'txt_ExitStart
        '
        Me.txt_ExitStart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_ExitStart.Location = New System.Drawing.Point(445, 384)
        Me.txt_ExitStart.Name = "txt_ExitStart"
        Me.txt_ExitStart.Size = New System.Drawing.Size(43, 20)
        Me.txt_ExitStart.TabIndex = 19
        Me.txt_ExitStart.Text = "0"
        Me.txt_ExitStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label150
        '
        Me.Label150.Location = New System.Drawing.Point(25, 352)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(198, 29)
        Me.Label150.TabIndex = 14
        Me.Label150.Text = "Used to determine occupant distribution to exits."
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label151.Location = New System.Drawing.Point(25, 331)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(64, 13)
        Me.Label151.TabIndex = 13
        Me.Label151.Text = "Exit Type:"
        '
        'txt_AllocationType
        '
        Me.txt_AllocationType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_AllocationType.Location = New System.Drawing.Point(28, 384)
        Me.txt_AllocationType.Name = "txt_AllocationType"
        Me.txt_AllocationType.Size = New System.Drawing.Size(43, 20)
        Me.txt_AllocationType.TabIndex = 15
        Me.txt_AllocationType.Text = "0"
        Me.txt_AllocationType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grp_ExitVents
        '
        Me.grp_ExitVents.Controls.Add(Me.Label68)
        Me.grp_ExitVents.Controls.Add(Me.txt_VentProb)
        Me.grp_ExitVents.Controls.Add(Me.Label69)
        Me.grp_ExitVents.Location = New System.Drawing.Point(30, 192)
        Me.grp_ExitVents.Name = "grp_ExitVents"
        Me.grp_ExitVents.Size = New System.Drawing.Size(201, 35)
        Me.grp_ExitVents.TabIndex = 7
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(3, 7)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(119, 13)
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "Probability used as vent"
        '
        'txt_VentProb
        '
        Me.txt_VentProb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_VentProb.Location = New System.Drawing.Point(128, 7)
        Me.txt_VentProb.Name = "txt_VentProb"
        Me.txt_VentProb.Size = New System.Drawing.Size(43, 20)
        Me.txt_VentProb.TabIndex = 0
        Me.txt_VentProb.Text = "0"
        Me.txt_VentProb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(174, 14)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(14, 13)
        Me.Label69.TabIndex = 2
        Me.Label69.Text = "#"
        '
        'PictureBox6
        '
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(341, 13)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(234, 306)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 141
        Me.PictureBox6.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radCorridor)
        Me.Panel1.Controls.Add(Me.radStair)
        Me.Panel1.Controls.Add(Me.RadDoor)
        Me.Panel1.Location = New System.Drawing.Point(114, 112)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(89, 77)
        Me.Panel1.TabIndex = 6
        '
        'radCorridor
        '
        Me.radCorridor.AutoSize = True
        Me.radCorridor.Location = New System.Drawing.Point(3, 49)
        Me.radCorridor.Name = "radCorridor"
        Me.radCorridor.Size = New System.Drawing.Size(61, 17)
        Me.radCorridor.TabIndex = 2
        Me.radCorridor.Text = "Corridor"
        Me.radCorridor.UseVisualStyleBackColor = True
        '
        'radStair
        '
        Me.radStair.AutoSize = True
        Me.radStair.Location = New System.Drawing.Point(3, 26)
        Me.radStair.Name = "radStair"
        Me.radStair.Size = New System.Drawing.Size(46, 17)
        Me.radStair.TabIndex = 1
        Me.radStair.Text = "Stair"
        Me.radStair.UseVisualStyleBackColor = True
        '
        'RadDoor
        '
        Me.RadDoor.AutoSize = True
        Me.RadDoor.Checked = True
        Me.RadDoor.Location = New System.Drawing.Point(3, 3)
        Me.RadDoor.Name = "RadDoor"
        Me.RadDoor.Size = New System.Drawing.Size(48, 17)
        Me.RadDoor.TabIndex = 0
        Me.RadDoor.TabStop = True
        Me.RadDoor.Text = "Door"
        Me.RadDoor.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(25, 112)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 13)
        Me.Label35.TabIndex = 5
        Me.Label35.Text = "Type"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(25, 71)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Width"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(160, 78)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(15, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "m"
        '
        'txt_ExitWidth
        '
        Me.txt_ExitWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_ExitWidth.Location = New System.Drawing.Point(114, 71)
        Me.txt_ExitWidth.Name = "txt_ExitWidth"
        Me.txt_ExitWidth.Size = New System.Drawing.Size(43, 20)
        Me.txt_ExitWidth.TabIndex = 1
        Me.txt_ExitWidth.Text = "0"
        Me.txt_ExitWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(25, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(35, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Name"
        '
        'txt_ExitName
        '
        Me.txt_ExitName.Location = New System.Drawing.Point(114, 45)
        Me.txt_ExitName.Name = "txt_ExitName"
        Me.txt_ExitName.Size = New System.Drawing.Size(99, 20)
        Me.txt_ExitName.TabIndex = 0
        Me.txt_ExitName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabHRR
        '
        Me.tabHRR.Controls.Add(Me.Label170)
        Me.tabHRR.Controls.Add(Me.Label169)
        Me.tabHRR.Controls.Add(Me.txt_DiscountExitDist)
        Me.tabHRR.Controls.Add(Me.rad_DataFile)
        Me.tabHRR.Controls.Add(Me.rad_User)
        Me.tabHRR.Controls.Add(Me.grp_Data)
        Me.tabHRR.Controls.Add(Me.grp_User)
        Me.tabHRR.Controls.Add(Me.Label47)
        Me.tabHRR.Controls.Add(Me.txt_HRRName)
        Me.tabHRR.Location = New System.Drawing.Point(4, 22)
        Me.tabHRR.Name = "tabHRR"
        Me.tabHRR.Size = New System.Drawing.Size(589, 625)
        Me.tabHRR.TabIndex = 5
        Me.tabHRR.Text = "Heat Release Rate"
        Me.tabHRR.UseVisualStyleBackColor = True
        '
        'Label170
        '
        Me.Label170.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(425, 139)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(149, 13)
        Me.Label170.TabIndex = 183
        Me.Label170.Text = "Discount exits near this HRR?"
        '
        'Label169
        '
        Me.Label169.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(474, 162)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(15, 13)
        Me.Label169.TabIndex = 182
        Me.Label169.Text = "m"
        '
        'txt_DiscountExitDist
        '
        Me.txt_DiscountExitDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_DiscountExitDist.Location = New System.Drawing.Point(425, 155)
        Me.txt_DiscountExitDist.Name = "txt_DiscountExitDist"
        Me.txt_DiscountExitDist.Size = New System.Drawing.Size(43, 20)
        Me.txt_DiscountExitDist.TabIndex = 180
        Me.txt_DiscountExitDist.Text = "0"
        Me.txt_DiscountExitDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rad_DataFile
        '
        Me.rad_DataFile.AutoSize = True
        Me.rad_DataFile.Location = New System.Drawing.Point(425, 51)
        Me.rad_DataFile.Name = "rad_DataFile"
        Me.rad_DataFile.Size = New System.Drawing.Size(67, 17)
        Me.rad_DataFile.TabIndex = 179
        Me.rad_DataFile.Text = "Data File"
        Me.rad_DataFile.UseVisualStyleBackColor = True
        '
        'rad_User
        '
        Me.rad_User.AutoSize = True
        Me.rad_User.Checked = True
        Me.rad_User.Location = New System.Drawing.Point(425, 28)
        Me.rad_User.Name = "rad_User"
        Me.rad_User.Size = New System.Drawing.Size(97, 17)
        Me.rad_User.TabIndex = 2
        Me.rad_User.TabStop = True
        Me.rad_User.Text = "User Controlled"
        Me.rad_User.UseVisualStyleBackColor = True
        '
        'grp_Data
        '
        Me.grp_Data.Controls.Add(Me.cmb_FilePath)
        Me.grp_Data.Location = New System.Drawing.Point(24, 540)
        Me.grp_Data.Name = "grp_Data"
        Me.grp_Data.Size = New System.Drawing.Size(547, 59)
        Me.grp_Data.TabIndex = 177
        Me.grp_Data.TabStop = False
        Me.grp_Data.Text = "Data File"
        '
        'cmb_FilePath
        '
        Me.cmb_FilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_FilePath.FormattingEnabled = True
        Me.cmb_FilePath.Items.AddRange(New Object() {"", "(Browse)"})
        Me.cmb_FilePath.Location = New System.Drawing.Point(6, 19)
        Me.cmb_FilePath.Name = "cmb_FilePath"
        Me.cmb_FilePath.Size = New System.Drawing.Size(525, 21)
        Me.cmb_FilePath.TabIndex = 2
        '
        'grp_User
        '
        Me.grp_User.Controls.Add(Me.Label71)
        Me.grp_User.Controls.Add(Me.cmb_HRR_ActivationType)
        Me.grp_User.Controls.Add(Me.lab_HRR_Value)
        Me.grp_User.Controls.Add(Me.txt_HRR_Value)
        Me.grp_User.Controls.Add(Me.Label52)
        Me.grp_User.Controls.Add(Me.Label51)
        Me.grp_User.Controls.Add(Me.txt_FuelLoad)
        Me.grp_User.Controls.Add(Me.Label53)
        Me.grp_User.Controls.Add(Me.Label49)
        Me.grp_User.Controls.Add(Me.Chk_UseArea)
        Me.grp_User.Controls.Add(Me.Label48)
        Me.grp_User.Controls.Add(Me.txt_Calorific)
        Me.grp_User.Controls.Add(Me.Label56)
        Me.grp_User.Controls.Add(Me.Label54)
        Me.grp_User.Controls.Add(Me.txt_Seconds)
        Me.grp_User.Controls.Add(Me.chk_Sprinklers)
        Me.grp_User.Controls.Add(Me.txt_HHRPerArea)
        Me.grp_User.Controls.Add(Me.chk_Manual)
        Me.grp_User.Controls.Add(Me.Label50)
        Me.grp_User.Controls.Add(Me.Label55)
        Me.grp_User.Controls.Add(Me.txt_AreaOfFire)
        Me.grp_User.Controls.Add(Me.chk_FireGrowth)
        Me.grp_User.Controls.Add(Me.cmb_FireGrowth)
        Me.grp_User.Controls.Add(Me.grp_Spks)
        Me.grp_User.Location = New System.Drawing.Point(23, 18)
        Me.grp_User.Name = "grp_User"
        Me.grp_User.Size = New System.Drawing.Size(396, 516)
        Me.grp_User.TabIndex = 0
        Me.grp_User.TabStop = False
        Me.grp_User.Text = "User controlled"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(117, 208)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(58, 13)
        Me.Label71.TabIndex = 13
        Me.Label71.Text = "Start when"
        '
        'cmb_HRR_ActivationType
        '
        Me.cmb_HRR_ActivationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_HRR_ActivationType.FormattingEnabled = True
        Me.cmb_HRR_ActivationType.Items.AddRange(New Object() {"Time", "Temperature", "Visibility"})
        Me.cmb_HRR_ActivationType.Location = New System.Drawing.Point(198, 205)
        Me.cmb_HRR_ActivationType.Name = "cmb_HRR_ActivationType"
        Me.cmb_HRR_ActivationType.Size = New System.Drawing.Size(106, 21)
        Me.cmb_HRR_ActivationType.TabIndex = 14
        '
        'lab_HRR_Value
        '
        Me.lab_HRR_Value.AutoSize = True
        Me.lab_HRR_Value.Location = New System.Drawing.Point(244, 239)
        Me.lab_HRR_Value.Name = "lab_HRR_Value"
        Me.lab_HRR_Value.Size = New System.Drawing.Size(24, 13)
        Me.lab_HRR_Value.TabIndex = 16
        Me.lab_HRR_Value.Text = "sec"
        '
        'txt_HRR_Value
        '
        Me.txt_HRR_Value.Location = New System.Drawing.Point(198, 232)
        Me.txt_HRR_Value.Name = "txt_HRR_Value"
        Me.txt_HRR_Value.Size = New System.Drawing.Size(43, 20)
        Me.txt_HRR_Value.TabIndex = 15
        Me.txt_HRR_Value.Text = "0"
        Me.txt_HRR_Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(35, 28)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(104, 13)
        Me.Label52.TabIndex = 164
        Me.Label52.Text = "Maximum area of fire"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(35, 77)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(93, 13)
        Me.Label51.TabIndex = 2
        Me.Label51.Text = "HRR per unit area"
        '
        'txt_FuelLoad
        '
        Me.txt_FuelLoad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_FuelLoad.Location = New System.Drawing.Point(197, 153)
        Me.txt_FuelLoad.Name = "txt_FuelLoad"
        Me.txt_FuelLoad.Size = New System.Drawing.Size(43, 20)
        Me.txt_FuelLoad.TabIndex = 8
        Me.txt_FuelLoad.Text = "0"
        Me.txt_FuelLoad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(243, 81)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(43, 13)
        Me.Label53.TabIndex = 3
        Me.Label53.Text = "kW/m2"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Enabled = False
        Me.Label49.Location = New System.Drawing.Point(243, 134)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(24, 13)
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "sec"
        '
        'Chk_UseArea
        '
        Me.Chk_UseArea.AutoSize = True
        Me.Chk_UseArea.Location = New System.Drawing.Point(38, 51)
        Me.Chk_UseArea.Name = "Chk_UseArea"
        Me.Chk_UseArea.Size = New System.Drawing.Size(203, 17)
        Me.Chk_UseArea.TabIndex = 1
        Me.Chk_UseArea.Text = "Use the zone area as total area of fire"
        Me.Chk_UseArea.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(243, 186)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(35, 13)
        Me.Label48.TabIndex = 12
        Me.Label48.Text = "kJ/kg"
        '
        'txt_Calorific
        '
        Me.txt_Calorific.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Calorific.Location = New System.Drawing.Point(197, 179)
        Me.txt_Calorific.Name = "txt_Calorific"
        Me.txt_Calorific.Size = New System.Drawing.Size(43, 20)
        Me.txt_Calorific.TabIndex = 11
        Me.txt_Calorific.Text = "1"
        Me.txt_Calorific.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(243, 160)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(38, 13)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "kg/m2"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(243, 32)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(21, 13)
        Me.Label54.TabIndex = 1
        Me.Label54.Text = "m2"
        '
        'txt_Seconds
        '
        Me.txt_Seconds.Enabled = False
        Me.txt_Seconds.Location = New System.Drawing.Point(197, 127)
        Me.txt_Seconds.Name = "txt_Seconds"
        Me.txt_Seconds.Size = New System.Drawing.Size(43, 20)
        Me.txt_Seconds.TabIndex = 3
        Me.txt_Seconds.Text = "0"
        Me.txt_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_Sprinklers
        '
        Me.chk_Sprinklers.AutoSize = True
        Me.chk_Sprinklers.Location = New System.Drawing.Point(38, 254)
        Me.chk_Sprinklers.Name = "chk_Sprinklers"
        Me.chk_Sprinklers.Size = New System.Drawing.Size(139, 17)
        Me.chk_Sprinklers.TabIndex = 17
        Me.chk_Sprinklers.Text = "Sprinkler controlled fire?"
        Me.chk_Sprinklers.UseVisualStyleBackColor = True
        '
        'txt_HHRPerArea
        '
        Me.txt_HHRPerArea.Location = New System.Drawing.Point(197, 74)
        Me.txt_HHRPerArea.Name = "txt_HHRPerArea"
        Me.txt_HHRPerArea.Size = New System.Drawing.Size(43, 20)
        Me.txt_HHRPerArea.TabIndex = 1
        Me.txt_HHRPerArea.Text = "0"
        Me.txt_HHRPerArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_Manual
        '
        Me.chk_Manual.AutoSize = True
        Me.chk_Manual.Location = New System.Drawing.Point(38, 127)
        Me.chk_Manual.Name = "chk_Manual"
        Me.chk_Manual.Size = New System.Drawing.Size(120, 17)
        Me.chk_Manual.TabIndex = 4
        Me.chk_Manual.Text = "Manually flashover?"
        Me.chk_Manual.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(35, 179)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(73, 13)
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "Calorific value"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(35, 153)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(86, 13)
        Me.Label55.TabIndex = 7
        Me.Label55.Text = "Fuel load density"
        '
        'txt_AreaOfFire
        '
        Me.txt_AreaOfFire.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_AreaOfFire.Location = New System.Drawing.Point(197, 25)
        Me.txt_AreaOfFire.Name = "txt_AreaOfFire"
        Me.txt_AreaOfFire.Size = New System.Drawing.Size(43, 20)
        Me.txt_AreaOfFire.TabIndex = 0
        Me.txt_AreaOfFire.Text = "0"
        Me.txt_AreaOfFire.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_FireGrowth
        '
        Me.chk_FireGrowth.AutoSize = True
        Me.chk_FireGrowth.Location = New System.Drawing.Point(38, 100)
        Me.chk_FireGrowth.Name = "chk_FireGrowth"
        Me.chk_FireGrowth.Size = New System.Drawing.Size(84, 17)
        Me.chk_FireGrowth.TabIndex = 2
        Me.chk_FireGrowth.Text = "Fire growth?"
        Me.chk_FireGrowth.UseVisualStyleBackColor = True
        '
        'cmb_FireGrowth
        '
        Me.cmb_FireGrowth.Enabled = False
        Me.cmb_FireGrowth.FormattingEnabled = True
        Me.cmb_FireGrowth.Items.AddRange(New Object() {"Slow", "Medium", "Fast", "Ultra Fast"})
        Me.cmb_FireGrowth.Location = New System.Drawing.Point(197, 100)
        Me.cmb_FireGrowth.Name = "cmb_FireGrowth"
        Me.cmb_FireGrowth.Size = New System.Drawing.Size(106, 21)
        Me.cmb_FireGrowth.TabIndex = 2
        '
        'grp_Spks
        '
        Me.grp_Spks.Controls.Add(Me.chkDropLayer)
        Me.grp_Spks.Controls.Add(Me.chk_LimitHRR)
        Me.grp_Spks.Controls.Add(Me.Label37)
        Me.grp_Spks.Controls.Add(Me.txt_MaxSmokeTemp)
        Me.grp_Spks.Controls.Add(Me.chk_LimitTemp)
        Me.grp_Spks.Controls.Add(Me.Label38)
        Me.grp_Spks.Controls.Add(Me.Label39)
        Me.grp_Spks.Controls.Add(Me.Label40)
        Me.grp_Spks.Controls.Add(Me.txt_Horizontal)
        Me.grp_Spks.Controls.Add(Me.Label41)
        Me.grp_Spks.Controls.Add(Me.Label42)
        Me.grp_Spks.Controls.Add(Me.Label43)
        Me.grp_Spks.Controls.Add(Me.Label44)
        Me.grp_Spks.Controls.Add(Me.txt_RTI)
        Me.grp_Spks.Controls.Add(Me.txt_ActivationTemp)
        Me.grp_Spks.Controls.Add(Me.Label45)
        Me.grp_Spks.Controls.Add(Me.Label46)
        Me.grp_Spks.Controls.Add(Me.txt_Vertical)
        Me.grp_Spks.Enabled = False
        Me.grp_Spks.Location = New System.Drawing.Point(38, 277)
        Me.grp_Spks.Name = "grp_Spks"
        Me.grp_Spks.Size = New System.Drawing.Size(307, 231)
        Me.grp_Spks.TabIndex = 18
        Me.grp_Spks.TabStop = False
        Me.grp_Spks.Text = "Sprinkler Controlled Fire"
        '
        'chkDropLayer
        '
        Me.chkDropLayer.AutoSize = True
        Me.chkDropLayer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDropLayer.Location = New System.Drawing.Point(124, 179)
        Me.chkDropLayer.Name = "chkDropLayer"
        Me.chkDropLayer.Size = New System.Drawing.Size(109, 17)
        Me.chkDropLayer.TabIndex = 16
        '
    End Sub
End Class
