<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_EgressRates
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
        Me.graph_Rates = New ZedGraph.ZedGraphControl
        Me.SuspendLayout()
        '
        'graph_Rates
        '
        Me.graph_Rates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graph_Rates.Location = New System.Drawing.Point(0, 0)
        Me.graph_Rates.Name = "graph_Rates"
        Me.graph_Rates.Size = New System.Drawing.Size(840, 400)
        Me.graph_Rates.TabIndex = 0
        '
        'frm_EgressRates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(840, 400)
        Me.Controls.Add(Me.graph_Rates)
        Me.Name = "frm_EgressRates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exit flow rates"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents graph_Rates As ZedGraph.ZedGraphControl
End Class
