<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_DetecionPhasedEgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.chk_UsePhasedEgress = New System.Windows.Forms.CheckBox
        Me.grp_PhaseEgress = New System.Windows.Forms.GroupBox
        Me.pan_EgressOption1 = New System.Windows.Forms.Panel
        Me.chk_AddPremoveTime = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_NumberZones_opt1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_EgressTimePeriod_opt1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rad_Option1 = New System.Windows.Forms.RadioButton
        Me.chk_Detection = New System.Windows.Forms.CheckBox
        Me.grp_Detection = New System.Windows.Forms.GroupBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.cmb_Detection_ActivationType = New System.Windows.Forms.ComboBox
        Me.lab_Detect_Value = New System.Windows.Forms.Label
        Me.txt_Detect_Value = New System.Windows.Forms.TextBox
        Me.chk_AddDetectionTime = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grp_PhaseEgress.SuspendLayout()
        Me.pan_EgressOption1.SuspendLayout()
        Me.grp_Detection.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(187, 355)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'chk_UsePhasedEgress
        '
        Me.chk_UsePhasedEgress.AutoSize = True
        Me.chk_UsePhasedEgress.Location = New System.Drawing.Point(27, 95)
        Me.chk_UsePhasedEgress.Name = "chk_UsePhasedEgress"
        Me.chk_UsePhasedEgress.Size = New System.Drawing.Size(119, 17)
        Me.chk_UsePhasedEgress.TabIndex = 1
        Me.chk_UsePhasedEgress.Text = "Use Phased Egress"
        Me.chk_UsePhasedEgress.UseVisualStyleBackColor = True
        '
        'grp_PhaseEgress
        '
        Me.grp_PhaseEgress.Controls.Add(Me.pan_EgressOption1)
        Me.grp_PhaseEgress.Controls.Add(Me.rad_Option1)
        Me.grp_PhaseEgress.Enabled = False
        Me.grp_PhaseEgress.Location = New System.Drawing.Point(27, 118)
        Me.grp_PhaseEgress.Name = "grp_PhaseEgress"
        Me.grp_PhaseEgress.Size = New System.Drawing.Size(291, 188)
        Me.grp_PhaseEgress.TabIndex = 2
        Me.grp_PhaseEgress.TabStop = False
        Me.grp_PhaseEgress.Text = "Phased Egress Options"
        '
        'pan_EgressOption1
        '
        Me.pan_EgressOption1.Controls.Add(Me.chk_AddPremoveTime)
        Me.pan_EgressOption1.Controls.Add(Me.Label6)
        Me.pan_EgressOption1.Controls.Add(Me.txt_NumberZones_opt1)
        Me.pan_EgressOption1.Controls.Add(Me.Label5)
        Me.pan_EgressOption1.Controls.Add(Me.txt_EgressTimePeriod_opt1)
        Me.pan_EgressOption1.Controls.Add(Me.Label4)
        Me.pan_EgressOption1.Controls.Add(Me.Label3)
        Me.pan_EgressOption1.Controls.Add(Me.Label2)
        Me.pan_EgressOption1.Controls.Add(Me.Label1)
        Me.pan_EgressOption1.Location = New System.Drawing.Point(16, 19)
        Me.pan_EgressOption1.Name = "pan_EgressOption1"
        Me.pan_EgressOption1.Size = New System.Drawing.Size(269, 159)
        Me.pan_EgressOption1.TabIndex = 2
        '
        'chk_AddPremoveTime
        '
        Me.chk_AddPremoveTime.AutoSize = True
        Me.chk_AddPremoveTime.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_AddPremoveTime.Location = New System.Drawing.Point(3, 127)
        Me.chk_AddPremoveTime.Name = "chk_AddPremoveTime"
        Me.chk_AddPremoveTime.Size = New System.Drawing.Size(255, 17)
        Me.chk_AddPremoveTime.TabIndex = 14
        Me.chk_AddPremoveTime.Text = "Add pre-movement time to evacuation sequence"
        Me.chk_AddPremoveTime.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(236, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 23)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "#"
        '
        'txt_NumberZones_opt1
        '
        Me.txt_NumberZones_opt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NumberZones_opt1.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.txt_NumberZones_opt1.Location = New System.Drawing.Point(178, 59)
        Me.txt_NumberZones_opt1.Name = "txt_NumberZones_opt1"
        Me.txt_NumberZones_opt1.Size = New System.Drawing.Size(52, 20)
        Me.txt_NumberZones_opt1.TabIndex = 7
        Me.txt_NumberZones_opt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(236, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 23)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "s"
        '
        'txt_EgressTimePeriod_opt1
        '
        Me.txt_EgressTimePeriod_opt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EgressTimePeriod_opt1.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.txt_EgressTimePeriod_opt1.Location = New System.Drawing.Point(178, 33)
        Me.txt_EgressTimePeriod_opt1.Name = "txt_EgressTimePeriod_opt1"
        Me.txt_EgressTimePeriod_opt1.Size = New System.Drawing.Size(52, 20)
        Me.txt_EgressTimePeriod_opt1.TabIndex = 6
        Me.txt_EgressTimePeriod_opt1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(199, 42)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "When all zones above fire floor have evacuated all floor at that level or below e" & _
            "vacuate simultaneously."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(171, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Number of zones per evacuation: "
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Zones above evacuate every: "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 34)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Evacuate Zone with a fire first, plus 1 zone above."
        '
        'rad_Option1
        '
        Me.rad_Option1.AutoSize = True
        Me.rad_Option1.Checked = True
        Me.rad_Option1.Location = New System.Drawing.Point(16, 30)
        Me.rad_Option1.Name = "rad_Option1"
        Me.rad_Option1.Size = New System.Drawing.Size(103, 17)
        Me.rad_Option1.TabIndex = 0
        Me.rad_Option1.TabStop = True
        Me.rad_Option1.Text = "Standard Egress"
        Me.rad_Option1.UseVisualStyleBackColor = True
        Me.rad_Option1.Visible = False
        '
        'chk_Detection
        '
        Me.chk_Detection.AutoSize = True
        Me.chk_Detection.Location = New System.Drawing.Point(12, 12)
        Me.chk_Detection.Name = "chk_Detection"
        Me.chk_Detection.Size = New System.Drawing.Size(257, 17)
        Me.chk_Detection.TabIndex = 3
        Me.chk_Detection.Text = "Building has a smoke detection and alarm system"
        Me.chk_Detection.UseVisualStyleBackColor = True
        '
        'grp_Detection
        '
        Me.grp_Detection.Controls.Add(Me.chk_AddDetectionTime)
        Me.grp_Detection.Controls.Add(Me.Label71)
        Me.grp_Detection.Controls.Add(Me.cmb_Detection_ActivationType)
        Me.grp_Detection.Controls.Add(Me.lab_Detect_Value)
        Me.grp_Detection.Controls.Add(Me.txt_Detect_Value)
        Me.grp_Detection.Controls.Add(Me.chk_UsePhasedEgress)
        Me.grp_Detection.Controls.Add(Me.grp_PhaseEgress)
        Me.grp_Detection.Enabled = False
        Me.grp_Detection.Location = New System.Drawing.Point(12, 35)
        Me.grp_Detection.Name = "grp_Detection"
        Me.grp_Detection.Size = New System.Drawing.Size(324, 314)
        Me.grp_Detection.TabIndex = 4
        Me.grp_Detection.TabStop = False
        Me.grp_Detection.Text = "Detection"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(24, 22)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(68, 13)
        Me.Label71.TabIndex = 17
        Me.Label71.Text = "Detect when"
        '
        'cmb_Detection_ActivationType
        '
        Me.cmb_Detection_ActivationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detection_ActivationType.FormattingEnabled = True
        Me.cmb_Detection_ActivationType.Items.AddRange(New Object() {"Time", "Temperature", "Visibility", "Sprinklers activate"})
        Me.cmb_Detection_ActivationType.Location = New System.Drawing.Point(105, 19)
        Me.cmb_Detection_ActivationType.Name = "cmb_Detection_ActivationType"
        Me.cmb_Detection_ActivationType.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Detection_ActivationType.TabIndex = 18
        '
        'lab_Detect_Value
        '
        Me.lab_Detect_Value.AutoSize = True
        Me.lab_Detect_Value.Location = New System.Drawing.Point(151, 53)
        Me.lab_Detect_Value.Name = "lab_Detect_Value"
        Me.lab_Detect_Value.Size = New System.Drawing.Size(24, 13)
        Me.lab_Detect_Value.TabIndex = 20
        Me.lab_Detect_Value.Text = "sec"
        '
        'txt_Detect_Value
        '
        Me.txt_Detect_Value.Location = New System.Drawing.Point(105, 46)
        Me.txt_Detect_Value.Name = "txt_Detect_Value"
        Me.txt_Detect_Value.Size = New System.Drawing.Size(43, 20)
        Me.txt_Detect_Value.TabIndex = 19
        Me.txt_Detect_Value.Text = "0"
        Me.txt_Detect_Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_AddDetectionTime
        '
        Me.chk_AddDetectionTime.AutoSize = True
        Me.chk_AddDetectionTime.Location = New System.Drawing.Point(27, 72)
        Me.chk_AddDetectionTime.Name = "chk_AddDetectionTime"
        Me.chk_AddDetectionTime.Size = New System.Drawing.Size(242, 17)
        Me.chk_AddDetectionTime.TabIndex = 21
        Me.chk_AddDetectionTime.Text = "Add detection time before pre-movement time."
        Me.chk_AddDetectionTime.UseVisualStyleBackColor = True
        '
        'frm_DetecionPhasedEgress
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(350, 395)
        Me.Controls.Add(Me.grp_Detection)
        Me.Controls.Add(Me.chk_Detection)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_DetecionPhasedEgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Detection & Phased Egress"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grp_PhaseEgress.ResumeLayout(False)
        Me.grp_PhaseEgress.PerformLayout()
        Me.pan_EgressOption1.ResumeLayout(False)
        Me.pan_EgressOption1.PerformLayout()
        Me.grp_Detection.ResumeLayout(False)
        Me.grp_Detection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents chk_UsePhasedEgress As System.Windows.Forms.CheckBox
    Friend WithEvents grp_PhaseEgress As System.Windows.Forms.GroupBox
    Friend WithEvents pan_EgressOption1 As System.Windows.Forms.Panel
    Friend WithEvents rad_Option1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_EgressTimePeriod_opt1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_NumberZones_opt1 As System.Windows.Forms.TextBox
    Friend WithEvents chk_AddPremoveTime As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Detection As System.Windows.Forms.CheckBox
    Friend WithEvents grp_Detection As System.Windows.Forms.GroupBox
    Friend WithEvents chk_AddDetectionTime As System.Windows.Forms.CheckBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents cmb_Detection_ActivationType As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Detect_Value As System.Windows.Forms.Label
    Friend WithEvents txt_Detect_Value As System.Windows.Forms.TextBox

End Class
