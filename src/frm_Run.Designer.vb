<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Run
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.chk_UpdateGraphics = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPeople = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRAM_Re = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRAM_Av = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtRAM_PerCent = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(310, 20)
        Me.ProgressBar1.TabIndex = 0
        '
        'chk_UpdateGraphics
        '
        Me.chk_UpdateGraphics.AutoSize = True
        Me.chk_UpdateGraphics.Location = New System.Drawing.Point(12, 142)
        Me.chk_UpdateGraphics.Name = "chk_UpdateGraphics"
        Me.chk_UpdateGraphics.Size = New System.Drawing.Size(160, 17)
        Me.chk_UpdateGraphics.TabIndex = 5
        Me.chk_UpdateGraphics.Text = "Update graphics during run"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 20)
        Me.Label1.Text = "People in model"
        '
        'txtPeople
        '
        Me.txtPeople.Location = New System.Drawing.Point(222, 41)
        Me.txtPeople.Name = "txtPeople"
        Me.txtPeople.ReadOnly = True
        Me.txtPeople.Size = New System.Drawing.Size(100, 20)
        Me.txtPeople.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 20)
        Me.Label2.Text = "Available RAM (MB)"
        '
        'txtRAM_Re
        '
        Me.txtRAM_Re.Location = New System.Drawing.Point(222, 65)
        Me.txtRAM_Re.Name = "txtRAM_Re"
        Me.txtRAM_Re.ReadOnly = True
        Me.txtRAM_Re.Size = New System.Drawing.Size(100, 20)
        Me.txtRAM_Re.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 20)
        Me.Label3.Text = "Total RAM (MB)"
        '
        'txtRAM_Av
        '
        Me.txtRAM_Av.Location = New System.Drawing.Point(222, 89)
        Me.txtRAM_Av.Name = "txtRAM_Av"
        Me.txtRAM_Av.ReadOnly = True
        Me.txtRAM_Av.Size = New System.Drawing.Size(100, 20)
        Me.txtRAM_Av.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 20)
        Me.Label4.Text = "Available RAM (%)"
        '
        'txtRAM_PerCent
        '
        Me.txtRAM_PerCent.Location = New System.Drawing.Point(222, 113)
        Me.txtRAM_PerCent.Name = "txtRAM_PerCent"
        Me.txtRAM_PerCent.ReadOnly = True
        Me.txtRAM_PerCent.Size = New System.Drawing.Size(100, 20)
        Me.txtRAM_PerCent.TabIndex = 4
        '
        'frm_Run
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 171)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPeople)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRAM_Re)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRAM_Av)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRAM_PerCent)
        Me.Controls.Add(Me.chk_UpdateGraphics)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm_Run"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Running analysis..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents chk_UpdateGraphics As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPeople As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRAM_Re As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRAM_Av As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRAM_PerCent As System.Windows.Forms.TextBox

End Class
