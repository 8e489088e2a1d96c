' Drives the main form's 3D view, its timed playback and its image export. The view is re-rendered
' on show, paint and resize, and when the clipping slider or the selected zone changes. Playback
' uses a Timer whose tick moves trk_Time one step in the direction given by the sign of Speed and
' then calls timeTrack_Scroll. Speed and the "Play"/"Pause" caption of cmd_PlayPause are shared
' state that the play, rewind and fast-forward handlers read and change. Movie recording renders
' every time step and saves the back buffer as a PNG, and MovieRunning is the flag that the stop
' button and grp_Inbox use to end it.
Imports Microsoft.DirectX.Direct3D
Imports TSAM.mod_variables

Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    Private Sub trkClipper_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trk_Clipper.Scroll
        'This will move the clipping PlaneLocation closer to the scene
        If DirectX_ Is Nothing Then Exit Sub

        Dim trk As TrackBar = sender
        If MovieRunning Then Exit Sub
        ' The slider position becomes a fraction of its range, so a value of 25 with a maximum of
        ' 100 gives a clipping distance of 0.25.
        DirectX_.ClippingDist = trk.Value / trk.Maximum
        ' Rendering is paused while the form is minimized or hidden, and the flag is cleared again
        ' once Render returns.
        DirectX_.Pause = (Me.WindowState = FormWindowState.Minimized) Or (Me.Visible = False)
        DirectX_.Render(cmb_GraphicZones.SelectedItem)
        DirectX_.Pause = False
    End Sub
    Enum ScrollPositionType_Names
        SP_Set
        SP_Get
    End Enum
    Private Sub cmdMovie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_RecordMovie.Click
        Dim i As Integer
        Dim FileName As String
        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim MovieFolder As String
        If My.Computer.FileSystem.FileExists(My.Application.FileName) = False Then
            MsgBox("Please save the current file to create movies...", MsgBoxStyle.Information)
            Exit Sub
        Else
            ' Keeps the saved file's path up to and including its last backslash.
            MovieFolder = Strings.Left(My.Application.FileName, InStrRev(My.Application.FileName, "\"))
            If My.Computer.FileSystem.DirectoryExists(MovieFolder & "\Movies") Then
                ' PNG frames left in Movies are deleted so that they don't mix with the new
                ' recording.
                Files = My.Computer.FileSystem.GetFiles(MovieFolder & "\Movies", FileIO.SearchOption.SearchTopLevelOnly, "*.PNG")
                For Each FileName In Files
                    My.Computer.FileSystem.DeleteFile(FileName, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                Next
            Else
                My.Computer.FileSystem.CreateDirectory(MovieFolder & "\Movies")
            End If
            MovieFolder = MovieFolder & "\Movies"
        End If

        Dim FileNameNoExt As String = IO.Path.GetFileNameWithoutExtension(My.Application.FileName)
        MovieRunning = True
        cmd_StopMovie.Visible = True
        link_VTT.Visible = True
        ' The loop runs from 0 to trk_Time.Maximum inclusive, and it checks MovieRunning first so
        ' a stop request ends it before the next frame.
        For i = 0 To trk_Time.Maximum
            If MovieRunning = False Then Exit For
            DirectX_.Render(cmb_GraphicZones.SelectedItem, i)
            ' With i = 7, TimeStepSmk = 0.5 and a file named Case, the frame is saved as "0007
            ' Case_Pic 3.5 sec.Png". The four-digit index keeps the frames in name order.
            SurfaceLoader.Save(MovieFolder & "\" & Format(i, "0000") & " " & FileNameNoExt & "_Pic " & i * SelectedCase.Options.Analysis.TimeStepSmk & " sec.Png", ImageFileFormat.Png, DirectX_.device.GetBackBuffer(0, 0, BackBufferType.Mono))
            ' Lets clicks on cmd_StopMovie and entry into grp_Inbox run between frames, so they
            ' can clear MovieRunning.
            Application.DoEvents()
        Next
        MovieRunning = False
        cmd_StopMovie.Visible = False
        link_VTT.Visible = False
    End Sub

    Private Sub grpInbox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grp_Inbox.Enter
        MovieRunning = False
    End Sub

    Private Sub link_VTT_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles link_VTT.LinkClicked
        Dim lnk As LinkLabel = sender

        ' Passes the link's own text to the shell to open.
        Process.Start(lnk.Text)
    End Sub

    Private Sub cmdStopMovie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_StopMovie.Click
        MovieRunning = False
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Copy.Click
        Try
            Clipboard.Clear()

            Dim r As New Random
            ' A random number in the name keeps repeated copies from sharing one temp file name.
            Dim FileName As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\DirectXImage_" & r.Next & ".png"
            Dim DXImage As Microsoft.DirectX.Direct3D.Surface = DirectX_.device.GetBackBuffer(0, 0, Microsoft.DirectX.Direct3D.BackBufferType.Mono)

            SurfaceLoader.Save(FileName, ImageFileFormat.Png, DXImage)

            ' The file's bytes are read into memory first, so the image is built from a stream
            ' rather than from the open file.
            Clipboard.SetImage(Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(FileName))))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmb_GraphicZonesIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_GraphicZones.SelectedIndexChanged
        DirectX_.LookAt_Set()
        Dim cmb As ComboBox = sender
        DirectX_.Render(cmb.SelectedItem)
    End Sub

    Private Sub cmdAxis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Axis.Click
        Dim cmd As Button
        Dim frm As New frm_ShowAxis
        frm.ShowInTaskbar = False
        frm.Show()
        cmd = sender
        cmd.Enabled = False
    End Sub

    Private Sub cmb_Input_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Input.SelectedIndexChanged
        ' Suppresses the panel refresh while a file is still loading.
        If My.Application.FileLoading = False Then
            cmd_Panel.PerformClick()
        End If
    End Sub

    Private Sub chk_ViewExitInfo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ViewExitInfo.CheckedChanged
        Dim chk As CheckBox = sender
        pan_ExitsData.Visible = chk.Checked
    End Sub

    Private Sub cmd_PlayPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PlayPause.Click
        Dim Button As Button
        Button = sender
        If Button.Text = "Play" Then
            Button.Text = "Pause"
            ' Pressing Play always restarts forward at normal speed.
            Speed = 1
            PlayPause(True)

        Else
            Button.Text = "Play"
            PlayPause(False)

        End If
    End Sub

    Public Sub PlayPause(ByVal Play As Boolean)
        If Speed = 0 Then Speed = 1

        If Play Then
            ' The old timer is unhooked, stopped and disposed before it is replaced, so repeated
            ' calls never leave two timers ticking.
            RemoveHandler PlayTimer.Tick, AddressOf PlayTick
            PlayTimer.Stop()
            PlayTimer.Dispose()
            PlayTimer = New Timer

            AddHandler PlayTimer.Tick, AddressOf PlayTick
            ' The interval is the time step in milliseconds divided by the magnitude of Speed; a
            ' 0.5 s step at Speed -2 gives 250 ms.
            PlayTimer.Interval = SelectedCase.Options.Analysis.TimeStepSmk * 1000 * (1 / Math.Abs(Speed))
            PlayTimer.Start()
        Else
            PlayTimer.Stop()
        End If
    End Sub

    Private Sub PlayTick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim time As Integer = 0
        If Speed > 0 Then
            time = trk_Time.Value + 1
        Else
            time = trk_Time.Value - 1
        End If

        ' At either end the caption reverts to Play but the timer keeps running. Later ticks then
        ' change nothing, because the slider only moves while the caption isn't Play.
        If time >= trk_Time.Maximum Or time <= 0 Then
            cmd_PlayPause.Text = "Play"
        Else
            If cmd_PlayPause.Text <> "Play" Then
                trk_Time.Value = time
                timeTrack_Scroll(trk_Time, Nothing)
            End If
        End If

    End Sub

    Private Sub cmd_Rewind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Rewind.Click
        ' While playing, each press lowers Speed and skips 0, so 1 goes to -1 and -1 goes to -2.
        If cmd_PlayPause.Text = "Pause" Then
            Speed -= 1
            If Speed = 0 Then Speed = -1
        Else
            ' While paused, the slider jumps to the start. The caption stays Play, so the
            ' restarted timer's ticks don't move it.
            trk_Time.Value = 0
        End If
        PlayPause(True)

    End Sub

    Private Sub cmd_FastForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_FastForward.Click

        If cmd_PlayPause.Text = "Pause" Then
            ' Raises Speed and skips 0, so -1 goes to 1 and 1 goes to 2.
            Speed += 1
            If Speed = 0 Then Speed = 1
        Else
            trk_Time.Value = trk_Time.Maximum
        End If
        PlayPause(True)
    End Sub

#End Region

#Region "Graphics"

    Public Sub cmd_ShowTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ShowTab.Click
        Dim cmd As Button
        cmd = sender
        If dataViewResults.Visible = False Then
            ' The table is refreshed from the selected chart zone before it is shown.
            UpdateOutputTable(dataViewResults, cmb_ChartZones, SelectedCase.Options)
            cmd.Text = "Table: " & cmb_ChartZones.SelectedItem
            dataViewResults.Visible = True
            dataViewResults.BringToFront()
        Else
            UpdateTableResultsButton()
            dataViewResults.Visible = False
        End If
    End Sub

#Region "Window Events"

    Public Sub Draw() Handles MyClass.Shown
        If DirectX_ IsNot Nothing Then DirectX_.Render(cmb_GraphicZones.SelectedItem)
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If DirectX_ IsNot Nothing Then DirectX_.Render(cmb_GraphicZones.SelectedItem)
    End Sub
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Escape disposes the form.
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Dispose()
        End If
    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        If DirectX_ IsNot Nothing Then
            ' Resizing renders the current zone again, under the same pause rule as the clipping
            ' slider.
            DirectX_.Pause = (Me.WindowState = FormWindowState.Minimized) Or (Me.Visible = False)

            DirectX_.Render(cmb_GraphicZones.SelectedItem)
            DirectX_.Pause = False
        End If

        ' Base resize handling lays out the child controls, with or without focus, and its errors
        ' are ignored.
        Try
            MyBase.OnResize(e)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#End Region

End Class
