<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Movie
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Movie))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.cmd_addCameraViewPoint = New System.Windows.Forms.Button
        Me.data_Camera = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_Rotate_X = New System.Windows.Forms.TextBox
        Me.txt_Rotate_Y = New System.Windows.Forms.TextBox
        Me.txt_Zoom = New System.Windows.Forms.TextBox
        Me.txt_UpDown = New System.Windows.Forms.TextBox
        Me.txt_LeftRight = New System.Windows.Forms.TextBox
        Me.txt_TimeSec = New System.Windows.Forms.TextBox
        Me.cmd_AddValues = New System.Windows.Forms.Button
        Me.cmd_Delete = New System.Windows.Forms.Button
        Me.grp_CameraPosition = New System.Windows.Forms.GroupBox
        Me.TimeTrackEditor = New System.Windows.Forms.TrackBar
        Me.grp_Preview = New System.Windows.Forms.GroupBox
        Me.TimeTrack = New System.Windows.Forms.TrackBar
        Me.rad_EditCamera = New System.Windows.Forms.RadioButton
        Me.rad_Preview = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chk_DontRun = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lbl_rendering = New System.Windows.Forms.Label
        Me.num_RenderFrames = New System.Windows.Forms.NumericUpDown
        CType(Me.data_Camera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_CameraPosition.SuspendLayout()
        CType(Me.TimeTrackEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Preview.SuspendLayout()
        CType(Me.TimeTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_RenderFrames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OK_Button.Location = New System.Drawing.Point(356, 544)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'cmd_addCameraViewPoint
        '
        Me.cmd_addCameraViewPoint.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmd_addCameraViewPoint.Location = New System.Drawing.Point(52, 379)
        Me.cmd_addCameraViewPoint.Name = "cmd_addCameraViewPoint"
        Me.cmd_addCameraViewPoint.Size = New System.Drawing.Size(143, 23)
        Me.cmd_addCameraViewPoint.TabIndex = 9
        Me.cmd_addCameraViewPoint.Text = "Add Camera View Point"
        '
        'data_Camera
        '
        Me.data_Camera.AllowUserToAddRows = False
        Me.data_Camera.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.data_Camera.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.data_Camera.DefaultCellStyle = DataGridViewCellStyle1
        Me.data_Camera.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.data_Camera.Location = New System.Drawing.Point(6, 19)
        Me.data_Camera.Name = "data_Camera"
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.data_Camera.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.data_Camera.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.data_Camera.Size = New System.Drawing.Size(399, 184)
        Me.data_Camera.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(75, 256)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Rotate X"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(75, 282)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Rotate Y"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(90, 308)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Zoom"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(286, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Up-Down"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(286, 282)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Left-Right"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(286, 308)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Time (sec)"
        '
        'txt_Rotate_X
        '
        Me.txt_Rotate_X.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Rotate_X.Location = New System.Drawing.Point(130, 253)
        Me.txt_Rotate_X.Name = "txt_Rotate_X"
        Me.txt_Rotate_X.Size = New System.Drawing.Size(65, 20)
        Me.txt_Rotate_X.TabIndex = 2
        Me.txt_Rotate_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Rotate_Y
        '
        Me.txt_Rotate_Y.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Rotate_Y.Location = New System.Drawing.Point(130, 279)
        Me.txt_Rotate_Y.Name = "txt_Rotate_Y"
        Me.txt_Rotate_Y.Size = New System.Drawing.Size(65, 20)
        Me.txt_Rotate_Y.TabIndex = 3
        Me.txt_Rotate_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Zoom
        '
        Me.txt_Zoom.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_Zoom.Location = New System.Drawing.Point(130, 305)
        Me.txt_Zoom.Name = "txt_Zoom"
        Me.txt_Zoom.Size = New System.Drawing.Size(65, 20)
        Me.txt_Zoom.TabIndex = 4
        Me.txt_Zoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_UpDown
        '
        Me.txt_UpDown.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_UpDown.Location = New System.Drawing.Point(217, 253)
        Me.txt_UpDown.Name = "txt_UpDown"
        Me.txt_UpDown.Size = New System.Drawing.Size(65, 20)
        Me.txt_UpDown.TabIndex = 5
        Me.txt_UpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_LeftRight
        '
        Me.txt_LeftRight.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_LeftRight.Location = New System.Drawing.Point(217, 279)
        Me.txt_LeftRight.Name = "txt_LeftRight"
        Me.txt_LeftRight.Size = New System.Drawing.Size(65, 20)
        Me.txt_LeftRight.TabIndex = 6
        Me.txt_LeftRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_TimeSec
        '
        Me.txt_TimeSec.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txt_TimeSec.Location = New System.Drawing.Point(217, 305)
        Me.txt_TimeSec.Name = "txt_TimeSec"
        Me.txt_TimeSec.Size = New System.Drawing.Size(65, 20)
        Me.txt_TimeSec.TabIndex = 7
        Me.txt_TimeSec.Text = "0"
        Me.txt_TimeSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmd_AddValues
        '
        Me.cmd_AddValues.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmd_AddValues.Location = New System.Drawing.Point(130, 209)
        Me.cmd_AddValues.Name = "cmd_AddValues"
        Me.cmd_AddValues.Size = New System.Drawing.Size(152, 38)
        Me.cmd_AddValues.TabIndex = 1
        Me.cmd_AddValues.Text = "Set values for current camera"
        '
        'cmd_Delete
        '
        Me.cmd_Delete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmd_Delete.Location = New System.Drawing.Point(217, 379)
        Me.cmd_Delete.Name = "cmd_Delete"
        Me.cmd_Delete.Size = New System.Drawing.Size(143, 23)
        Me.cmd_Delete.TabIndex = 10
        Me.cmd_Delete.Text = "Delete Camera View Point"
        '
        'grp_CameraPosition
        '
        Me.grp_CameraPosition.Controls.Add(Me.TimeTrackEditor)
        Me.grp_CameraPosition.Controls.Add(Me.data_Camera)
        Me.grp_CameraPosition.Controls.Add(Me.cmd_Delete)
        Me.grp_CameraPosition.Controls.Add(Me.cmd_addCameraViewPoint)
        Me.grp_CameraPosition.Controls.Add(Me.cmd_AddValues)
        Me.grp_CameraPosition.Controls.Add(Me.Label1)
        Me.grp_CameraPosition.Controls.Add(Me.txt_TimeSec)
        Me.grp_CameraPosition.Controls.Add(Me.Label2)
        Me.grp_CameraPosition.Controls.Add(Me.txt_LeftRight)
        Me.grp_CameraPosition.Controls.Add(Me.Label3)
        Me.grp_CameraPosition.Controls.Add(Me.txt_UpDown)
        Me.grp_CameraPosition.Controls.Add(Me.Label4)
        Me.grp_CameraPosition.Controls.Add(Me.txt_Zoom)
        Me.grp_CameraPosition.Controls.Add(Me.Label5)
        Me.grp_CameraPosition.Controls.Add(Me.txt_Rotate_Y)
        Me.grp_CameraPosition.Controls.Add(Me.Label6)
        Me.grp_CameraPosition.Controls.Add(Me.txt_Rotate_X)
        Me.grp_CameraPosition.Location = New System.Drawing.Point(12, 31)
        Me.grp_CameraPosition.Name = "grp_CameraPosition"
        Me.grp_CameraPosition.Size = New System.Drawing.Size(411, 408)
        Me.grp_CameraPosition.TabIndex = 1
        Me.grp_CameraPosition.TabStop = False
        Me.grp_CameraPosition.Text = "Camera Position"
        '
        'TimeTrackEditor
        '
        Me.TimeTrackEditor.Location = New System.Drawing.Point(6, 331)
        Me.TimeTrackEditor.Name = "TimeTrackEditor"
        Me.TimeTrackEditor.Size = New System.Drawing.Size(399, 45)
        Me.TimeTrackEditor.TabIndex = 8
        '
        'grp_Preview
        '
        Me.grp_Preview.Controls.Add(Me.TimeTrack)
        Me.grp_Preview.Enabled = False
        Me.grp_Preview.Location = New System.Drawing.Point(12, 468)
        Me.grp_Preview.Name = "grp_Preview"
        Me.grp_Preview.Size = New System.Drawing.Size(411, 65)
        Me.grp_Preview.TabIndex = 3
        Me.grp_Preview.TabStop = False
        Me.grp_Preview.Text = "Preview movie"
        '
        'TimeTrack
        '
        Me.TimeTrack.Location = New System.Drawing.Point(6, 14)
        Me.TimeTrack.Name = "TimeTrack"
        Me.TimeTrack.Size = New System.Drawing.Size(399, 45)
        Me.TimeTrack.TabIndex = 0
        '
        'rad_EditCamera
        '
        Me.rad_EditCamera.AutoSize = True
        Me.rad_EditCamera.Checked = True
        Me.rad_EditCamera.Location = New System.Drawing.Point(18, 12)
        Me.rad_EditCamera.Name = "rad_EditCamera"
        Me.rad_EditCamera.Size = New System.Drawing.Size(125, 17)
        Me.rad_EditCamera.TabIndex = 0
        Me.rad_EditCamera.TabStop = True
        Me.rad_EditCamera.Text = "Edit camera positions"
        Me.rad_EditCamera.UseVisualStyleBackColor = True
        '
        'rad_Preview
        '
        Me.rad_Preview.AutoSize = True
        Me.rad_Preview.Location = New System.Drawing.Point(18, 445)
        Me.rad_Preview.Name = "rad_Preview"
        Me.rad_Preview.Size = New System.Drawing.Size(94, 17)
        Me.rad_Preview.TabIndex = 2
        Me.rad_Preview.Text = "Preview movie"
        Me.rad_Preview.UseVisualStyleBackColor = True
        '
        'chk_DontRun
        '
        Me.chk_DontRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chk_DontRun.AutoSize = True
        Me.chk_DontRun.Location = New System.Drawing.Point(118, 446)
        Me.chk_DontRun.Name = "chk_DontRun"
        Me.chk_DontRun.Size = New System.Drawing.Size(147, 17)
        Me.chk_DontRun.TabIndex = 5
        Me.chk_DontRun.Text = "Don't run case to preview"
        Me.chk_DontRun.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 549)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Render every"
        '
        'lbl_rendering
        '
        Me.lbl_rendering.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_rendering.AutoSize = True
        Me.lbl_rendering.Location = New System.Drawing.Point(140, 549)
        Me.lbl_rendering.Name = "lbl_rendering"
        Me.lbl_rendering.Size = New System.Drawing.Size(54, 13)
        Me.lbl_rendering.TabIndex = 9
        Me.lbl_rendering.Text = "time-steps"
        '
        'num_RenderFrames
        '
        Me.num_RenderFrames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.num_RenderFrames.Location = New System.Drawing.Point(90, 547)
        Me.num_RenderFrames.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.num_RenderFrames.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_RenderFrames.Name = "num_RenderFrames"
        Me.num_RenderFrames.Size = New System.Drawing.Size(46, 20)
        Me.num_RenderFrames.TabIndex = 10
        Me.num_RenderFrames.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'frm_Movie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 579)
        Me.Controls.Add(Me.num_RenderFrames)
        Me.Controls.Add(Me.lbl_rendering)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chk_DontRun)
        Me.Controls.Add(Me.rad_Preview)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.rad_EditCamera)
        Me.Controls.Add(Me.grp_Preview)
        Me.Controls.Add(Me.grp_CameraPosition)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Movie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Movie camera editor"
        Me.TopMost = True
        CType(Me.data_Camera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_CameraPosition.ResumeLayout(False)
        Me.grp_CameraPosition.PerformLayout()
        CType(Me.TimeTrackEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Preview.ResumeLayout(False)
        Me.grp_Preview.PerformLayout()
        CType(Me.TimeTrack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_RenderFrames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents cmd_addCameraViewPoint As System.Windows.Forms.Button
    Friend WithEvents data_Camera As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Rotate_X As System.Windows.Forms.TextBox
    Friend WithEvents txt_Rotate_Y As System.Windows.Forms.TextBox
    Friend WithEvents txt_Zoom As System.Windows.Forms.TextBox
    Friend WithEvents txt_UpDown As System.Windows.Forms.TextBox
    Friend WithEvents txt_LeftRight As System.Windows.Forms.TextBox
    Friend WithEvents txt_TimeSec As System.Windows.Forms.TextBox
    Friend WithEvents cmd_AddValues As System.Windows.Forms.Button
    Friend WithEvents cmd_Delete As System.Windows.Forms.Button
    Friend WithEvents grp_CameraPosition As System.Windows.Forms.GroupBox
    Friend WithEvents grp_Preview As System.Windows.Forms.GroupBox
    Friend WithEvents TimeTrack As System.Windows.Forms.TrackBar
    Friend WithEvents rad_EditCamera As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Preview As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TimeTrackEditor As System.Windows.Forms.TrackBar
    Friend WithEvents chk_DontRun As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_rendering As System.Windows.Forms.Label
    Friend WithEvents num_RenderFrames As System.Windows.Forms.NumericUpDown

End Class
