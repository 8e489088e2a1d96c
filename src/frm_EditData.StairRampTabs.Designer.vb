Partial Public Class frm_EditData
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_EditData))
        Me.NudgeUpDown.Name = "NudgeUpDown"
        Me.NudgeUpDown.Size = New System.Drawing.Size(43, 20)
        Me.NudgeUpDown.TabIndex = 110
        Me.cmd_Right.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_Right.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Right.Location = New System.Drawing.Point(515, 579)
        Me.cmd_Right.Name = "cmd_Right"
        Me.cmd_Right.Size = New System.Drawing.Size(45, 23)
        Me.cmd_Right.TabIndex = 109
        Me.cmd_Right.Text = "Right"
        Me.cmd_Right.UseVisualStyleBackColor = True
        Me.cmd_Left.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_Left.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Left.Location = New System.Drawing.Point(422, 579)
        Me.cmd_Left.Name = "cmd_Left"
        Me.cmd_Left.Size = New System.Drawing.Size(45, 23)
        Me.cmd_Left.TabIndex = 108
        Me.cmd_Left.Text = "Left"
        Me.cmd_Left.UseVisualStyleBackColor = True
        Me.cmd_Down.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_Down.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Down.Location = New System.Drawing.Point(468, 604)
        Me.cmd_Down.Name = "cmd_Down"
        Me.cmd_Down.Size = New System.Drawing.Size(45, 18)
        Me.cmd_Down.TabIndex = 107
        Me.cmd_Down.Text = "Down"
        Me.cmd_Down.UseVisualStyleBackColor = True
        Me.cmd_Up.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_Up.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Up.Location = New System.Drawing.Point(468, 562)
        Me.cmd_Up.Name = "cmd_Up"
        Me.cmd_Up.Size = New System.Drawing.Size(45, 18)
        Me.cmd_Up.TabIndex = 106
        Me.cmd_Up.Text = "Up"
        Me.cmd_Up.UseVisualStyleBackColor = True
        Me.Label166.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label166.AutoSize = True
        Me.Label166.Location = New System.Drawing.Point(430, 546)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(67, 13)
        Me.Label166.TabIndex = 19
        Me.Label166.Text = "Offset Y (pix)"
        Me.Label167.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(430, 518)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(67, 13)
        Me.Label167.TabIndex = 18
        Me.Label167.Text = "Offset X (pix)"
        Me.numOffsetY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.numOffsetY.Location = New System.Drawing.Point(500, 544)
        Me.numOffsetY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numOffsetY.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numOffsetY.Name = "numOffsetY"
        Me.numOffsetY.Size = New System.Drawing.Size(70, 20)
        Me.numOffsetY.TabIndex = 21
        Me.numOffsetY.Value = New Decimal(New Integer() {300, 0, 0, 0})
        Me.numOffsetX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.numOffsetX.Location = New System.Drawing.Point(500, 516)
        Me.numOffsetX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numOffsetX.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numOffsetX.Name = "numOffsetX"
        Me.numOffsetX.Size = New System.Drawing.Size(70, 20)
        Me.numOffsetX.TabIndex = 20
        Me.numOffsetX.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ZoomBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZoomBar.Location = New System.Drawing.Point(6, 338)
        Me.ZoomBar.Maximum = 500
        Me.ZoomBar.Name = "ZoomBar"
        Me.ZoomBar.Size = New System.Drawing.Size(577, 45)
        Me.ZoomBar.TabIndex = 0
        Me.ZoomBar.Value = 100
        Me.cmd_Reverse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_Reverse.Location = New System.Drawing.Point(342, 482)
        Me.cmd_Reverse.Name = "cmd_Reverse"
        Me.cmd_Reverse.Size = New System.Drawing.Size(240, 27)
        Me.cmd_Reverse.TabIndex = 15
        Me.cmd_Reverse.Text = "Reverse"
        Me.cmd_Reverse.UseVisualStyleBackColor = True
        Me.num_WallNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.num_WallNumber.Enabled = False
        Me.num_WallNumber.Location = New System.Drawing.Point(25, 539)
        Me.num_WallNumber.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_WallNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_WallNumber.Name = "num_WallNumber"
        Me.num_WallNumber.Size = New System.Drawing.Size(61, 20)
        Me.num_WallNumber.TabIndex = 9
        Me.num_WallNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.cmd_DeleteWall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_DeleteWall.Enabled = False
        Me.cmd_DeleteWall.Location = New System.Drawing.Point(25, 504)
        Me.cmd_DeleteWall.Name = "cmd_DeleteWall"
        Me.cmd_DeleteWall.Size = New System.Drawing.Size(46, 27)
        Me.cmd_DeleteWall.TabIndex = 8
        Me.cmd_DeleteWall.Text = "Delete"
        Me.cmd_DeleteWall.UseVisualStyleBackColor = True
        Me.cmd_addWall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_addWall.Enabled = False
        Me.cmd_addWall.Location = New System.Drawing.Point(25, 475)
        Me.cmd_addWall.Name = "cmd_addWall"
        Me.cmd_addWall.Size = New System.Drawing.Size(46, 27)
        Me.cmd_addWall.TabIndex = 7
        Me.cmd_addWall.Text = "Add"
        Me.cmd_addWall.UseVisualStyleBackColor = True
        Me.rad_wall.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rad_wall.AutoSize = True
        Me.rad_wall.Location = New System.Drawing.Point(25, 454)
        Me.rad_wall.Name = "rad_wall"
        Me.rad_wall.Size = New System.Drawing.Size(46, 17)
        Me.rad_wall.TabIndex = 6
        Me.rad_wall.Text = "Wall"
        Me.rad_wall.UseVisualStyleBackColor = True
        Me.rad_Floor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rad_Floor.AutoSize = True
        Me.rad_Floor.Location = New System.Drawing.Point(25, 432)
        Me.rad_Floor.Name = "rad_Floor"
        Me.rad_Floor.Size = New System.Drawing.Size(48, 17)
        Me.rad_Floor.TabIndex = 5
        Me.rad_Floor.Text = "Floor"
        Me.rad_Floor.UseVisualStyleBackColor = True
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(57, 571)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(279, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "All points MUST run clockwise from the orgin (bottom left)."
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(345, 544)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 105
        Me.Label4.Text = "y"
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(345, 518)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "x"
        Me.txtY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtY.Location = New System.Drawing.Point(363, 541)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(61, 20)
        Me.txtY.TabIndex = 17
        Me.txtY.Text = "0"
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtX.Location = New System.Drawing.Point(363, 515)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(61, 20)
        Me.txtX.TabIndex = 16
        Me.txtX.Text = "0"
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdSetScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSetScale.Location = New System.Drawing.Point(342, 577)
        Me.cmdSetScale.Name = "cmdSetScale"
        Me.cmdSetScale.Size = New System.Drawing.Size(69, 27)
        Me.cmdSetScale.TabIndex = 22
        Me.cmdSetScale.Text = "Set scale"
        Me.cmdSetScale.UseVisualStyleBackColor = True
        Me.Label123.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(23, 591)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(35, 13)
        Me.Label123.TabIndex = 11
        Me.Label123.Text = "Name"
        Me.txt_AreaName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txt_AreaName.Location = New System.Drawing.Point(92, 591)
        Me.txt_AreaName.Name = "txt_AreaName"
        Me.txt_AreaName.Size = New System.Drawing.Size(244, 20)
        Me.txt_AreaName.TabIndex = 12
        Me.txt_AreaName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(342, 449)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(240, 27)
        Me.cmdDelete.TabIndex = 14
        Me.cmdDelete.Text = "Delete coordinate"
        Me.cmdDelete.UseVisualStyleBackColor = True
        Me.cmd_add.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_add.Location = New System.Drawing.Point(342, 416)
        Me.cmd_add.Name = "cmd_add"
        Me.cmd_add.Size = New System.Drawing.Size(240, 27)
        Me.cmd_add.TabIndex = 13
        Me.cmd_add.Text = "Add coordinate"
        Me.cmd_add.UseVisualStyleBackColor = True
        Me.labScale.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.labScale.AutoSize = True
        Me.labScale.Location = New System.Drawing.Point(342, 608)
        Me.labScale.Name = "labScale"
        Me.labScale.Size = New System.Drawing.Size(34, 13)
        Me.labScale.TabIndex = 36
        Me.labScale.Text = "Scale"
        Me.Label118.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(23, 416)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(66, 13)
        Me.Label118.TabIndex = 3
        Me.Label118.Text = "Coordinates:"
        Me.dataPoints.AllowUserToDeleteRows = False
        Me.dataPoints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dataPoints.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataPoints.Location = New System.Drawing.Point(92, 416)
        Me.dataPoints.Name = "dataPoints"
        Me.dataPoints.Size = New System.Drawing.Size(244, 152)
        Me.dataPoints.TabIndex = 4
        Me.cmb_FileLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_FileLocation.FormattingEnabled = True
        Me.cmb_FileLocation.Items.AddRange(New Object() {"(Browse)"})
        Me.cmb_FileLocation.Location = New System.Drawing.Point(92, 389)
        Me.cmb_FileLocation.Name = "cmb_FileLocation"
        Me.cmb_FileLocation.Size = New System.Drawing.Size(491, 21)
        Me.cmb_FileLocation.TabIndex = 2
        Me.Label117.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(6, 389)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(83, 13)
        Me.Label117.TabIndex = 1
        Me.Label117.Text = "Picture location:"
        Me.tabStair.Controls.Add(Me.grp_StairVents)
        Me.tabStair.Controls.Add(Me.pan_ExitsIntoStairs)
        Me.tabStair.Controls.Add(Me.radUp)
        Me.tabStair.Controls.Add(Me.radDown)
        Me.tabStair.Controls.Add(Me.Label97)
        Me.tabStair.Controls.Add(Me.Label94)
        Me.tabStair.Controls.Add(Me.txt_FloorsServed)
        Me.tabStair.Controls.Add(Me.Label36)
        Me.tabStair.Controls.Add(Me.Label91)
        Me.tabStair.Controls.Add(Me.Label92)
        Me.tabStair.Controls.Add(Me.Label93)
        Me.tabStair.Controls.Add(Me.txt_StairWidth)
        Me.tabStair.Controls.Add(Me.txt_StairLength)
        Me.tabStair.Controls.Add(Me.cmdDelete2)
        Me.tabStair.Controls.Add(Me.cmdAdd2)
        Me.tabStair.Controls.Add(Me.lst_StairExits)
        Me.tabStair.Controls.Add(Me.Label15)
        Me.tabStair.Controls.Add(Me.Label19)
        Me.tabStair.Controls.Add(Me.Label21)
        Me.tabStair.Controls.Add(Me.Label22)
        Me.tabStair.Controls.Add(Me.Label23)
        Me.tabStair.Controls.Add(Me.txt_StairHeight)
        Me.tabStair.Controls.Add(Me.txtTreadWidth)
        Me.tabStair.Controls.Add(Me.PictureBox2)
        Me.tabStair.Controls.Add(Me.Label24)
        Me.tabStair.Controls.Add(Me.Label26)
        Me.tabStair.Controls.Add(Me.Label27)
        Me.tabStair.Controls.Add(Me.Label28)
        Me.tabStair.Controls.Add(Me.Label29)
        Me.tabStair.Controls.Add(Me.Label30)
        Me.tabStair.Controls.Add(Me.txt_StairDensity)
        Me.tabStair.Controls.Add(Me.txt_StairPopulation)
        Me.tabStair.Controls.Add(Me.txt_StairName)
        Me.tabStair.Controls.Add(Me.txt_StairZ)
        Me.tabStair.Controls.Add(Me.txt_StairY)
        Me.tabStair.Controls.Add(Me.txt_StairX)
        Me.tabStair.Controls.Add(Me.Label31)
        Me.tabStair.Controls.Add(Me.Label32)
        Me.tabStair.Controls.Add(Me.Label33)
        Me.tabStair.Controls.Add(Me.Label34)
        Me.tabStair.Location = New System.Drawing.Point(4, 22)
        Me.tabStair.Name = "tabStair"
        Me.tabStair.Size = New System.Drawing.Size(589, 625)
        Me.tabStair.TabIndex = 3
        Me.tabStair.Text = "Stair"
        Me.tabStair.UseVisualStyleBackColor = True
        Me.grp_StairVents.Controls.Add(Me.Label67)
        Me.grp_StairVents.Controls.Add(Me.lst_StairVentilation)
        Me.grp_StairVents.Controls.Add(Me.cmd_DeleteStairVent)
        Me.grp_StairVents.Controls.Add(Me.cmd_AddStairVent)
        Me.grp_StairVents.Location = New System.Drawing.Point(16, 461)
        Me.grp_StairVents.Name = "grp_StairVents"
        Me.grp_StairVents.Size = New System.Drawing.Size(200, 118)
        Me.grp_StairVents.TabIndex = 24
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(3, 13)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(56, 13)
        Me.Label67.TabIndex = 154
        Me.Label67.Text = "Ventilation"
        Me.lst_StairVentilation.FormattingEnabled = True
        Me.lst_StairVentilation.Location = New System.Drawing.Point(65, 13)
        Me.lst_StairVentilation.Name = "lst_StairVentilation"
        Me.lst_StairVentilation.Size = New System.Drawing.Size(118, 56)
        Me.lst_StairVentilation.TabIndex = 0
        Me.cmd_DeleteStairVent.Location = New System.Drawing.Point(130, 75)
        Me.cmd_DeleteStairVent.Name = "cmd_DeleteStairVent"
        Me.cmd_DeleteStairVent.Size = New System.Drawing.Size(53, 24)
        Me.cmd_DeleteStairVent.TabIndex = 2
        Me.cmd_DeleteStairVent.Text = "Delete"
        Me.cmd_DeleteStairVent.UseVisualStyleBackColor = True
        Me.cmd_AddStairVent.Location = New System.Drawing.Point(82, 75)
        Me.cmd_AddStairVent.Name = "cmd_AddStairVent"
        Me.cmd_AddStairVent.Size = New System.Drawing.Size(43, 24)
        Me.cmd_AddStairVent.TabIndex = 1
        Me.cmd_AddStairVent.Text = "Add"
        Me.cmd_AddStairVent.UseVisualStyleBackColor = True
        Me.pan_ExitsIntoStairs.Controls.Add(Me.Label119)
        Me.pan_ExitsIntoStairs.Controls.Add(Me.rad_StairTop)
        Me.pan_ExitsIntoStairs.Controls.Add(Me.rad_StairRight)
        Me.pan_ExitsIntoStairs.Controls.Add(Me.rad_StairBottom)
        Me.pan_ExitsIntoStairs.Controls.Add(Me.rad_StairLeft)
        Me.pan_ExitsIntoStairs.Location = New System.Drawing.Point(364, 469)
        Me.pan_ExitsIntoStairs.Name = "pan_ExitsIntoStairs"
        Me.pan_ExitsIntoStairs.Size = New System.Drawing.Size(200, 122)
        Me.pan_ExitsIntoStairs.TabIndex = 26
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(66, 47)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(64, 13)
        Me.Label119.TabIndex = 159
        Me.Label119.Text = "Enter from..."
        Me.rad_StairTop.AutoSize = True
        Me.rad_StairTop.Location = New System.Drawing.Point(75, 1)
        Me.rad_StairTop.Name = "rad_StairTop"
        Me.rad_StairTop.Size = New System.Drawing.Size(44, 17)
        Me.rad_StairTop.TabIndex = 1
        Me.rad_StairTop.Text = "Top"
        Me.rad_StairTop.UseVisualStyleBackColor = True
        Me.rad_StairRight.AutoSize = True
        Me.rad_StairRight.Location = New System.Drawing.Point(136, 45)
        Me.rad_StairRight.Name = "rad_StairRight"
        Me.rad_StairRight.Size = New System.Drawing.Size(50, 17)
        Me.rad_StairRight.TabIndex = 2
        Me.rad_StairRight.Text = "Right"
        Me.rad_StairRight.UseVisualStyleBackColor = True
        Me.rad_StairBottom.AutoSize = True
        Me.rad_StairBottom.Location = New System.Drawing.Point(75, 93)
        Me.rad_StairBottom.Name = "rad_StairBottom"
        Me.rad_StairBottom.Size = New System.Drawing.Size(58, 17)
        Me.rad_StairBottom.TabIndex = 3
        Me.rad_StairBottom.Text = "Bottom"
        Me.rad_StairBottom.UseVisualStyleBackColor = True
        Me.rad_StairLeft.AutoSize = True
        Me.rad_StairLeft.Checked = True
        Me.rad_StairLeft.Location = New System.Drawing.Point(17, 45)
        Me.rad_StairLeft.Name = "rad_StairLeft"
        Me.rad_StairLeft.Size = New System.Drawing.Size(43, 17)
        Me.rad_StairLeft.TabIndex = 0
        Me.rad_StairLeft.TabStop = True
        Me.rad_StairLeft.Text = "Left"
        Me.rad_StairLeft.UseVisualStyleBackColor = True
        Me.radUp.AutoSize = True
        Me.radUp.Location = New System.Drawing.Point(142, 175)
        Me.radUp.Name = "radUp"
        Me.radUp.Size = New System.Drawing.Size(39, 17)
        Me.radUp.TabIndex = 7
        Me.radUp.Text = "Up"
        Me.radUp.UseVisualStyleBackColor = True
        Me.radDown.AutoSize = True
        Me.radDown.Checked = True
        Me.radDown.Location = New System.Drawing.Point(83, 175)
        Me.radDown.Name = "radDown"
        Me.radDown.Size = New System.Drawing.Size(53, 17)
        Me.radDown.TabIndex = 6
        Me.radDown.TabStop = True
        Me.radDown.Text = "Down"
        Me.radDown.UseVisualStyleBackColor = True
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(14, 175)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(49, 13)
        Me.Label97.TabIndex = 5
        Me.Label97.Text = "Direction"
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(14, 143)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(87, 26)
        Me.Label94.TabIndex = 149
        Me.Label94.Text = "Number of floors " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "served"
        Me.txt_FloorsServed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_FloorsServed.Location = New System.Drawing.Point(103, 143)
        Me.txt_FloorsServed.Name = "txt_FloorsServed"
        Me.txt_FloorsServed.Size = New System.Drawing.Size(43, 20)
        Me.txt_FloorsServed.TabIndex = 4
        Me.txt_FloorsServed.Text = "1"
        Me.txt_FloorsServed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(14, 42)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 13)
        Me.Label36.TabIndex = 147
        Me.Label36.Text = "Width"
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(14, 16)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(40, 13)
        Me.Label91.TabIndex = 146
        Me.Label91.Text = "Length"
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(149, 46)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(15, 13)
        Me.Label92.TabIndex = 145
        Me.Label92.Text = "m"
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(149, 20)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(15, 13)
        Me.Label93.TabIndex = 144
        Me.Label93.Text = "m"
        Me.txt_StairWidth.Location = New System.Drawing.Point(103, 39)
        Me.txt_StairWidth.Name = "txt_StairWidth"
        Me.txt_StairWidth.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairWidth.TabIndex = 1
        Me.txt_StairWidth.Text = "0"
        Me.txt_StairWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StairLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_StairLength.Location = New System.Drawing.Point(103, 13)
        Me.txt_StairLength.Name = "txt_StairLength"
        Me.txt_StairLength.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairLength.TabIndex = 0
        Me.txt_StairLength.Text = "0"
        Me.txt_StairLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmdDelete2.Location = New System.Drawing.Point(163, 325)
        Me.cmdDelete2.Name = "cmdDelete2"
        Me.cmdDelete2.Size = New System.Drawing.Size(53, 24)
        Me.cmdDelete2.TabIndex = 13
        Me.cmdDelete2.Text = "Delete"
        Me.cmdDelete2.UseVisualStyleBackColor = True
        Me.cmdAdd2.Location = New System.Drawing.Point(114, 325)
        Me.cmdAdd2.Name = "cmdAdd2"
        Me.cmdAdd2.Size = New System.Drawing.Size(43, 24)
        Me.cmdAdd2.TabIndex = 12
        Me.cmdAdd2.Text = "Add"
        Me.cmdAdd2.UseVisualStyleBackColor = True
        Me.lst_StairExits.FormattingEnabled = True
        Me.lst_StairExits.Location = New System.Drawing.Point(54, 250)
        Me.lst_StairExits.Name = "lst_StairExits"
        Me.lst_StairExits.Size = New System.Drawing.Size(162, 69)
        Me.lst_StairExits.TabIndex = 11
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(14, 250)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 13)
        Me.Label15.TabIndex = 138
        Me.Label15.Text = "Exits"
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(14, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 13)
        Me.Label19.TabIndex = 137
        Me.Label19.Text = "Height"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(14, 104)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 13)
        Me.Label21.TabIndex = 136
        Me.Label21.Text = "Tread width"
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(149, 72)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(15, 13)
        Me.Label22.TabIndex = 135
        Me.Label22.Text = "m"
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(149, 111)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(15, 13)
        Me.Label23.TabIndex = 134
        Me.Label23.Text = "m"
        Me.txt_StairHeight.Location = New System.Drawing.Point(103, 65)
        Me.txt_StairHeight.Name = "txt_StairHeight"
        Me.txt_StairHeight.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairHeight.TabIndex = 2
        Me.txt_StairHeight.Text = "0"
        Me.txt_StairHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtTreadWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTreadWidth.Location = New System.Drawing.Point(103, 104)
        Me.txtTreadWidth.Name = "txtTreadWidth"
        Me.txtTreadWidth.Size = New System.Drawing.Size(43, 20)
        Me.txtTreadWidth.TabIndex = 3
        Me.txtTreadWidth.Text = "0"
        Me.txtTreadWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(346, 13)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(234, 450)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 131
        Me.PictureBox2.TabStop = False
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(201, 224)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(15, 13)
        Me.Label24.TabIndex = 130
        Me.Label24.Text = "m"
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(149, 398)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 13)
        Me.Label26.TabIndex = 129
        Me.Label26.Text = "p/m2"
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(149, 372)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(13, 13)
        Me.Label27.TabIndex = 128
        Me.Label27.Text = "p"
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(14, 391)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(42, 13)
        Me.Label28.TabIndex = 127
        Me.Label28.Text = "Density"
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 365)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 13)
        Me.Label29.TabIndex = 126
        Me.Label29.Text = "Population"
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(14, 426)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(35, 13)
        Me.Label30.TabIndex = 125
        Me.Label30.Text = "Name"
        Me.txt_StairDensity.Location = New System.Drawing.Point(103, 391)
        Me.txt_StairDensity.Name = "txt_StairDensity"
        Me.txt_StairDensity.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairDensity.TabIndex = 15
        Me.txt_StairDensity.Text = "0"
        Me.txt_StairDensity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StairPopulation.Location = New System.Drawing.Point(103, 365)
        Me.txt_StairPopulation.Name = "txt_StairPopulation"
        Me.txt_StairPopulation.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairPopulation.TabIndex = 14
        Me.txt_StairPopulation.Text = "0"
        Me.txt_StairPopulation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StairName.Location = New System.Drawing.Point(103, 426)
        Me.txt_StairName.Name = "txt_StairName"
        Me.txt_StairName.Size = New System.Drawing.Size(92, 20)
        Me.txt_StairName.TabIndex = 16
        Me.txt_StairName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StairZ.ForeColor = System.Drawing.Color.Blue
        Me.txt_StairZ.Location = New System.Drawing.Point(152, 217)
        Me.txt_StairZ.Name = "txt_StairZ"
        Me.txt_StairZ.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairZ.TabIndex = 10
        Me.txt_StairZ.Text = "0"
        Me.txt_StairZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StairY.ForeColor = System.Drawing.Color.Blue
        Me.txt_StairY.Location = New System.Drawing.Point(103, 217)
        Me.txt_StairY.Name = "txt_StairY"
        Me.txt_StairY.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairY.TabIndex = 9
        Me.txt_StairY.Text = "0"
        Me.txt_StairY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_StairX.ForeColor = System.Drawing.Color.Blue
        Me.txt_StairX.Location = New System.Drawing.Point(54, 217)
        Me.txt_StairX.Name = "txt_StairX"
        Me.txt_StairX.Size = New System.Drawing.Size(43, 20)
        Me.txt_StairX.TabIndex = 8
        Me.txt_StairX.Text = "0"
        Me.txt_StairX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(167, 201)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(14, 13)
        Me.Label31.TabIndex = 118
        Me.Label31.Text = "Z"
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(118, 201)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(14, 13)
        Me.Label32.TabIndex = 117
        Me.Label32.Text = "Y"
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(70, 201)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(14, 13)
        Me.Label33.TabIndex = 116
        Me.Label33.Text = "X"
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(14, 217)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(34, 13)
        Me.Label34.TabIndex = 115
        Me.Label34.Text = "Origin"
        Me.tabRamp.Controls.Add(Me.Label171)
        Me.tabRamp.Controls.Add(Me.Label172)
        Me.tabRamp.Controls.Add(Me.txt_Loops)
        Me.tabRamp.Controls.Add(Me.Label164)
        Me.tabRamp.Controls.Add(Me.Label161)
        Me.tabRamp.Controls.Add(Me.Label163)
        Me.tabRamp.Controls.Add(Me.txt_RampSpeed)
        Me.tabRamp.Controls.Add(Me.Label133)
        Me.tabRamp.Controls.Add(Me.Label134)
        Me.tabRamp.Controls.Add(Me.txt_RampSpinVert)
        Me.tabRamp.Controls.Add(Me.Label140)
        Me.tabRamp.Controls.Add(Me.txt_RampName)
        Me.tabRamp.Controls.Add(Me.cmb_RampExitTo)
        Me.tabRamp.Controls.Add(Me.cmb_RampExit)
        Me.tabRamp.Controls.Add(Me.Label139)
        Me.tabRamp.Controls.Add(Me.Label100)
        Me.tabRamp.Controls.Add(Me.Label122)
        Me.tabRamp.Controls.Add(Me.txt_RampSpinHor)
        Me.tabRamp.Controls.Add(Me.Label124)
        Me.tabRamp.Controls.Add(Me.Label125)
        Me.tabRamp.Controls.Add(Me.Label126)
        Me.tabRamp.Controls.Add(Me.Label127)
        Me.tabRamp.Controls.Add(Me.txt_RampWidth)
        Me.tabRamp.Controls.Add(Me.txt_RampLength)
        Me.tabRamp.Controls.Add(Me.Label128)
        Me.tabRamp.Controls.Add(Me.Label129)
        Me.tabRamp.Controls.Add(Me.Label130)
        Me.tabRamp.Controls.Add(Me.Label131)
        Me.tabRamp.Controls.Add(Me.Label132)
        Me.tabRamp.Controls.Add(Me.txt_RampHeight)
        Me.tabRamp.Controls.Add(Me.txt_RampTreadWidth)
        Me.tabRamp.Controls.Add(Me.txt_RampZ)
        Me.tabRamp.Controls.Add(Me.txt_RampY)
        Me.tabRamp.Controls.Add(Me.txt_RampX)
        Me.tabRamp.Controls.Add(Me.Label135)
        Me.tabRamp.Controls.Add(Me.Label136)
        Me.tabRamp.Controls.Add(Me.Label137)
        Me.tabRamp.Controls.Add(Me.Label138)
        Me.tabRamp.Location = New System.Drawing.Point(4, 22)
        Me.tabRamp.Name = "tabRamp"
        Me.tabRamp.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRamp.Size = New System.Drawing.Size(589, 625)
        Me.tabRamp.TabIndex = 9
        Me.tabRamp.Text = "Ramp/ Escalator"
        Me.tabRamp.UseVisualStyleBackColor = True
        Me.Label171.Location = New System.Drawing.Point(22, 278)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(82, 20)
        Me.Label171.TabIndex = 199
        Me.Label171.Text = "Loops"
        Me.Label172.AutoSize = True
        Me.Label172.Location = New System.Drawing.Point(169, 285)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(14, 13)
        Me.Label172.TabIndex = 198
        Me.Label172.Text = "#"
        Me.txt_Loops.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_Loops.Location = New System.Drawing.Point(123, 278)
        Me.txt_Loops.Name = "txt_Loops"
        Me.txt_Loops.Size = New System.Drawing.Size(43, 20)
        Me.txt_Loops.TabIndex = 197
        Me.txt_Loops.Text = "0"
        Me.txt_Loops.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label164.Location = New System.Drawing.Point(34, 373)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(181, 36)
        Me.Label164.TabIndex = 196
        Me.Label164.Text = "The speed of the escalator is set at one rate.  It is not adjusted."
        Me.Label161.AutoSize = True
        Me.Label161.Location = New System.Drawing.Point(34, 396)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(64, 13)
        Me.Label161.TabIndex = 195
        Me.Label161.Text = "Fixed speed"
        Me.Label163.AutoSize = True
        Me.Label163.Location = New System.Drawing.Point(169, 419)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(25, 13)
        Me.Label163.TabIndex = 194
        Me.Label163.Text = "m/s"
        Me.txt_RampSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_RampSpeed.Location = New System.Drawing.Point(123, 412)
        Me.txt_RampSpeed.Name = "txt_RampSpeed"
        Me.txt_RampSpeed.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampSpeed.TabIndex = 11
        Me.txt_RampSpeed.Text = "0"
        Me.txt_RampSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label133.Location = New System.Drawing.Point(22, 246)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(82, 32)
        Me.Label133.TabIndex = 192
        Me.Label133.Text = "Spin Vertical (0 to 90)"
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(169, 253)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(25, 13)
        Me.Label134.TabIndex = 191
        Me.Label134.Text = "deg"
        Me.txt_RampSpinVert.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_RampSpinVert.Location = New System.Drawing.Point(123, 246)
        Me.txt_RampSpinVert.Name = "txt_RampSpinVert"
        Me.txt_RampSpinVert.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampSpinVert.TabIndex = 8
        Me.txt_RampSpinVert.Text = "0"
        Me.txt_RampSpinVert.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(34, 451)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(35, 13)
        Me.Label140.TabIndex = 189
        Me.Label140.Text = "Name"
        Me.txt_RampName.Location = New System.Drawing.Point(123, 453)
        Me.txt_RampName.Name = "txt_RampName"
        Me.txt_RampName.Size = New System.Drawing.Size(92, 20)
        Me.txt_RampName.TabIndex = 12
        Me.txt_RampName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.cmb_RampExitTo.FormattingEnabled = True
        Me.cmb_RampExitTo.Location = New System.Drawing.Point(123, 331)
        Me.cmb_RampExitTo.Name = "cmb_RampExitTo"
        Me.cmb_RampExitTo.Size = New System.Drawing.Size(92, 21)
        Me.cmb_RampExitTo.TabIndex = 10
        Me.cmb_RampExit.FormattingEnabled = True
        Me.cmb_RampExit.Location = New System.Drawing.Point(123, 304)
        Me.cmb_RampExit.Name = "cmb_RampExit"
        Me.cmb_RampExit.Size = New System.Drawing.Size(92, 21)
        Me.cmb_RampExit.TabIndex = 9
        Me.Label139.AutoSize = True
        Me.Label139.Location = New System.Drawing.Point(34, 304)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(24, 13)
        Me.Label139.TabIndex = 184
        Me.Label139.Text = "Exit"
        Me.Label100.Location = New System.Drawing.Point(22, 211)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(82, 32)
        Me.Label100.TabIndex = 182
        Me.Label100.Text = "Spin Horizontal  (0 to 360)"
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(169, 218)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(25, 13)
        Me.Label122.TabIndex = 181
        Me.Label122.Text = "deg"
        Me.txt_RampSpinHor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_RampSpinHor.Location = New System.Drawing.Point(123, 211)
        Me.txt_RampSpinHor.Name = "txt_RampSpinHor"
        Me.txt_RampSpinHor.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampSpinHor.TabIndex = 7
        Me.txt_RampSpinHor.Text = "0"
        Me.txt_RampSpinHor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(34, 58)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(35, 13)
        Me.Label124.TabIndex = 179
        Me.Label124.Text = "Width"
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(34, 32)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(40, 13)
        Me.Label125.TabIndex = 178
        Me.Label125.Text = "Length"
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(169, 62)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(15, 13)
        Me.Label126.TabIndex = 177
        Me.Label126.Text = "m"
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(169, 36)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(15, 13)
        Me.Label127.TabIndex = 176
        Me.Label127.Text = "m"
        Me.txt_RampWidth.Location = New System.Drawing.Point(123, 55)
        Me.txt_RampWidth.Name = "txt_RampWidth"
        Me.txt_RampWidth.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampWidth.TabIndex = 1
        Me.txt_RampWidth.Text = "0"
        Me.txt_RampWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RampLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_RampLength.Location = New System.Drawing.Point(123, 29)
        Me.txt_RampLength.Name = "txt_RampLength"
        Me.txt_RampLength.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampLength.TabIndex = 0
        Me.txt_RampLength.Text = "0"
        Me.txt_RampLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(34, 328)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(36, 13)
        Me.Label128.TabIndex = 175
        Me.Label128.Text = "Exit to"
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(34, 84)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(38, 13)
        Me.Label129.TabIndex = 174
        Me.Label129.Text = "Height"
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(34, 120)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(63, 13)
        Me.Label130.TabIndex = 173
        Me.Label130.Text = "Tread width"
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(169, 88)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(15, 13)
        Me.Label131.TabIndex = 172
        Me.Label131.Text = "m"
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(169, 127)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(15, 13)
        Me.Label132.TabIndex = 171
        Me.Label132.Text = "m"
        Me.txt_RampHeight.Location = New System.Drawing.Point(123, 81)
        Me.txt_RampHeight.Name = "txt_RampHeight"
        Me.txt_RampHeight.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampHeight.TabIndex = 2
        Me.txt_RampHeight.Text = "0"
        Me.txt_RampHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RampTreadWidth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_RampTreadWidth.Location = New System.Drawing.Point(123, 120)
        Me.txt_RampTreadWidth.Name = "txt_RampTreadWidth"
        Me.txt_RampTreadWidth.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampTreadWidth.TabIndex = 3
        Me.txt_RampTreadWidth.Text = "0"
        Me.txt_RampTreadWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RampZ.ForeColor = System.Drawing.Color.Blue
        Me.txt_RampZ.Location = New System.Drawing.Point(172, 176)
        Me.txt_RampZ.Name = "txt_RampZ"
        Me.txt_RampZ.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampZ.TabIndex = 6
        Me.txt_RampZ.Text = "0"
        Me.txt_RampZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RampY.ForeColor = System.Drawing.Color.Blue
        Me.txt_RampY.Location = New System.Drawing.Point(123, 176)
        Me.txt_RampY.Name = "txt_RampY"
        Me.txt_RampY.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampY.TabIndex = 5
        Me.txt_RampY.Text = "0"
        Me.txt_RampY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_RampX.ForeColor = System.Drawing.Color.Blue
        Me.txt_RampX.Location = New System.Drawing.Point(74, 176)
        Me.txt_RampX.Name = "txt_RampX"
        Me.txt_RampX.Size = New System.Drawing.Size(43, 20)
        Me.txt_RampX.TabIndex = 4
        Me.txt_RampX.Text = "0"
        Me.txt_RampX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(187, 160)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(14, 13)
        Me.Label135.TabIndex = 168
        Me.Label135.Text = "Z"
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(138, 160)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(14, 13)
    End Sub


End Class
