<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ShowAxis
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chk_AllAxis = New System.Windows.Forms.CheckBox
        Me.chk_Axis0 = New System.Windows.Forms.CheckBox
        Me.chk_Axis1 = New System.Windows.Forms.CheckBox
        Me.chk_Axis2 = New System.Windows.Forms.CheckBox
        Me.num_Location0 = New System.Windows.Forms.NumericUpDown
        Me.num_Location1 = New System.Windows.Forms.NumericUpDown
        Me.num_Location2 = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.num_GridSize = New System.Windows.Forms.NumericUpDown
        Me.cmd_Close = New System.Windows.Forms.Button
        CType(Me.num_Location0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_Location1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_Location2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_GridSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chk_AllAxis
        '
        Me.chk_AllAxis.AutoSize = True
        Me.chk_AllAxis.Location = New System.Drawing.Point(12, 12)
        Me.chk_AllAxis.Name = "chk_AllAxis"
        Me.chk_AllAxis.TabIndex = 0
        Me.chk_AllAxis.Text = "Show grid lines"
        '
        'chk_Axis0
        '
        Me.chk_Axis0.AutoSize = True
        Me.chk_Axis0.Location = New System.Drawing.Point(12, 42)
        Me.chk_Axis0.Name = "chk_Axis0"
        Me.chk_Axis0.TabIndex = 1
        Me.chk_Axis0.Text = "Plan (X-Y) at height (m)"
        '
        'num_Location0
        '
        Me.num_Location0.DecimalPlaces = 1
        Me.num_Location0.Location = New System.Drawing.Point(190, 40)
        Me.num_Location0.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_Location0.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.num_Location0.Name = "num_Location0"
        Me.num_Location0.Size = New System.Drawing.Size(70, 20)
        Me.num_Location0.TabIndex = 2
        '
        'chk_Axis1
        '
        Me.chk_Axis1.AutoSize = True
        Me.chk_Axis1.Location = New System.Drawing.Point(12, 70)
        Me.chk_Axis1.Name = "chk_Axis1"
        Me.chk_Axis1.TabIndex = 3
        Me.chk_Axis1.Text = "Y-Z plane at X (m)"
        '
        'num_Location1
        '
        Me.num_Location1.DecimalPlaces = 1
        Me.num_Location1.Location = New System.Drawing.Point(190, 68)
        Me.num_Location1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_Location1.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.num_Location1.Name = "num_Location1"
        Me.num_Location1.Size = New System.Drawing.Size(70, 20)
        Me.num_Location1.TabIndex = 4
        '
        'chk_Axis2
        '
        Me.chk_Axis2.AutoSize = True
        Me.chk_Axis2.Location = New System.Drawing.Point(12, 98)
        Me.chk_Axis2.Name = "chk_Axis2"
        Me.chk_Axis2.TabIndex = 5
        Me.chk_Axis2.Text = "X-Z plane at Y (m)"
        '
        'num_Location2
        '
        Me.num_Location2.DecimalPlaces = 1
        Me.num_Location2.Location = New System.Drawing.Point(190, 96)
        Me.num_Location2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_Location2.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.num_Location2.Name = "num_Location2"
        Me.num_Location2.Size = New System.Drawing.Size(70, 20)
        Me.num_Location2.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Grid spacing (m)"
        '
        'num_GridSize
        '
        Me.num_GridSize.DecimalPlaces = 1
        Me.num_GridSize.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.num_GridSize.Location = New System.Drawing.Point(190, 126)
        Me.num_GridSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.num_GridSize.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.num_GridSize.Name = "num_GridSize"
        Me.num_GridSize.Size = New System.Drawing.Size(70, 20)
        Me.num_GridSize.TabIndex = 7
        Me.num_GridSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmd_Close
        '
        Me.cmd_Close.Location = New System.Drawing.Point(185, 160)
        Me.cmd_Close.Name = "cmd_Close"
        Me.cmd_Close.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Close.TabIndex = 8
        Me.cmd_Close.Text = "Close"
        '
        'frm_ShowAxis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmd_Close
        Me.ClientSize = New System.Drawing.Size(275, 195)
        Me.Controls.Add(Me.chk_AllAxis)
        Me.Controls.Add(Me.chk_Axis0)
        Me.Controls.Add(Me.chk_Axis1)
        Me.Controls.Add(Me.chk_Axis2)
        Me.Controls.Add(Me.num_Location0)
        Me.Controls.Add(Me.num_Location1)
        Me.Controls.Add(Me.num_Location2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.num_GridSize)
        Me.Controls.Add(Me.cmd_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_ShowAxis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grid"
        CType(Me.num_Location0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_Location1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_Location2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_GridSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_AllAxis As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Axis0 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Axis1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Axis2 As System.Windows.Forms.CheckBox
    Friend WithEvents num_Location0 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_Location1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_Location2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents num_GridSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmd_Close As System.Windows.Forms.Button
End Class
