Public Class mainSplash

    Private Sub mainSplash_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lbl_Product.Text = My.Application.Info.ProductName & " " & My.Application.Info.Version.ToString
        tmr_Splash.Start()
    End Sub

    ' Hands over to the main window; the application ends when that window closes.
    Private Sub tmr_Splash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_Splash.Tick
        tmr_Splash.Stop()
        My.Application.frmMain.Show()
        Me.Close()
    End Sub
End Class
