<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lbl_Product = New System.Windows.Forms.Label
        Me.tmr_Splash = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lbl_Product
        '
        Me.lbl_Product.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Product.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Product.Name = "lbl_Product"
        Me.lbl_Product.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmr_Splash
        '
        Me.tmr_Splash.Interval = 1500
        '
        'mainSplash
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(320, 120)
        Me.Controls.Add(Me.lbl_Product)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "mainSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Product As System.Windows.Forms.Label
    Friend WithEvents tmr_Splash As System.Windows.Forms.Timer
End Class
