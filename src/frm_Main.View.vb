Partial Public Class frm_Main

    Private Sub cmd_Render_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Render.Click
        If DirectX_ Is Nothing Then Exit Sub
        ' The view is fitted to the chosen zone before it is drawn.
        DirectX_.LookAt_Set()
        DirectX_.Render(cmb_GraphicZones.SelectedItem)
    End Sub

    ''' <summary>
    ''' Draws the step the time track shows; PlayTick calls it after moving the track.
    ''' </summary>
    Private Sub timeTrack_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trk_Time.ValueChanged
        If DirectX_ Is Nothing Then Exit Sub
        DirectX_.Render(cmb_GraphicZones.SelectedItem)
    End Sub

End Class
