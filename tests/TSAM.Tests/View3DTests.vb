Imports Microsoft.DirectX.Direct3D

''' <summary>
''' The 3D view (DirectXClass on the Direct3D stand-in) and the play controls of the main window.
''' </summary>
Public Class View3DTests
    Inherits BehindLicence

    Private Shared Function NewMain() As frm_Main
        Global.TSAM.My.MyProject.Application.Type = AppType.TSAM
        SelectedCase = New TTAMdataCls_00
        Dim f As New frm_Main
        Global.TSAM.My.MyProject.Application.frmMain = f
        Return f
    End Function

    Private Shared Sub Done(ByVal f As frm_Main)
        Global.TSAM.My.MyProject.Application.frmMain = Nothing
        f.Dispose()
    End Sub

    Private Shared Function SavedView(ByVal f As frm_Main, ByVal t As Integer) As Bitmap
        f.trk_Time.Value = t
        Dim FileName As String = IO.Path.Combine(IO.Path.GetTempPath, "View3D_" & t & ".png")
        SurfaceLoader.Save(FileName, ImageFileFormat.Png, f.DirectX_.device.GetBackBuffer(0, 0, BackBufferType.Mono))
        Using b As New Bitmap(FileName)
            Return New Bitmap(b)
        End Using
    End Function

    <Fact>
    Public Sub Render_SmokeLayerFollowsTheTimeTrack()
        Dim f = NewMain()
        f.pic_DirectX.Size = New Size(400, 300)
        f.DirectX_ = New DirectXClass(f, f.pic_DirectX, f.cmb_GraphicZones, f.trk_Time, f.num_ExitNumber, f.num_Person, f.cmbShowCellPaths, f.NumX_Int, f.NumY_Int, f.trk_Clipper, DirectXClass.ProgramType_.TTAM, SelectedCase.Options)
        ' In TSAM mode no person mesh is loaded, and the shared materials are still set up.
        Dim Field = Function(name As String) GetType(DirectXClass).GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f.DirectX_)
        Assert.Equal(CType(Field("StairColor"), Color), CType(Field("StairMaterial"), Material).Diffuse)
        Dim Options = SelectedCase.Options
        Options.Analysis.AnalysisTime = 120
        Options.Analysis.TimeStepSmk = 1
        Options.General.ShowAnalysisTime = False
        Dim Lines() As String = {
            "<Type = HRR, MaxArea = 4, UseZoneArea = False, HRRperUnitArea = 500, Growing = True, Alpha = Fast, Activation = Time, ActivationValue = 0, L = 30, CalorificValue = 18000, UserData = True, FilePath = , Name = FIRE1>",
            "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
            "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, HRR = FIRE1, Name = ROOM>"}
        Using closer As New MessageCloser
            MainRun(Options, Lines, Nothing, False, True, True, False, Nothing, Nothing, True, 0)
            Dim Room As Zones = TTAMdata_Result.AllZones.First(Function(z) Not z.isOutside)
            f.cmb_GraphicZones.SelectedItem = Room.Name
            Assert.True(Room.smk(0).m >= Room.Height)
            Assert.True(Room.smk(120).m < Room.Height / 2)

            Dim Late As Bitmap = SavedView(f, 120)
            Dim Early As Bitmap = SavedView(f, 0)
            ' The camera looks level from the room's mid height, so the back wall's upper half lies
            ' in the middle column between 30 and 50 % of the picture height: clear at 0 s, behind
            ' the smoke layer at 120 s.
            For y As Integer = 120 To 145 Step 5
                Dim c0 As Color = Early.GetPixel(200, y), c1 As Color = Late.GetPixel(200, y)
                Assert.True(c1.GetBrightness < c0.GetBrightness - 0.1, "row " & y & ": " & c0.ToString & " / " & c1.ToString)
            Next
            ' Below the floor, nothing is drawn at either time.
            Assert.Equal(Early.GetPixel(200, 295), Late.GetPixel(200, 295))
            Assert.Equal("", closer.AllText)
        End Using
        Done(f)
    End Sub

    <Fact>
    Public Sub PlayControls_FollowTheSpeedRules()
        Dim f = NewMain()
        SelectedCase.Options.Analysis.TimeStepSmk = 2
        f.trk_Time.Maximum = 100
        Dim Click = Sub(name As String, b As Button) GetType(frm_Main).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {b, EventArgs.Empty})
        Dim Speed = Function() CInt(GetType(frm_Main).GetField("Speed", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))
        Dim PlayTimer = Function() CType(GetType(frm_Main).GetField("PlayTimer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Timer)
        Dim Tick = Sub() GetType(frm_Main).GetMethod("PlayTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})

        ' Not playing: rewind goes to the start and fast forward to the end.
        f.cmd_PlayPause.Text = "Play"
        f.trk_Time.Value = 50
        Click("cmd_Rewind_Click", f.cmd_Rewind)
        Assert.Equal(0, f.trk_Time.Value)
        Click("cmd_FastForward_Click", f.cmd_FastForward)
        Assert.Equal(100, f.trk_Time.Value)

        ' Play starts at speed 1, one step per simulated second.
        f.trk_Time.Value = 50
        Click("cmd_PlayPause_Click", f.cmd_PlayPause)
        Assert.Equal("Pause", f.cmd_PlayPause.Text)
        Assert.Equal(1, Speed())
        Assert.Equal(2000, PlayTimer().Interval)
        Assert.True(PlayTimer().Enabled)
        Tick()
        Assert.Equal(51, f.trk_Time.Value)

        ' While playing, rewind lowers the speed and skips 0; fast forward raises it.
        Click("cmd_Rewind_Click", f.cmd_Rewind)
        Assert.Equal(-1, Speed())
        Click("cmd_Rewind_Click", f.cmd_Rewind)
        Assert.Equal(-2, Speed())
        Assert.Equal(1000, PlayTimer().Interval)
        Tick()
        Assert.Equal(50, f.trk_Time.Value)
        Click("cmd_FastForward_Click", f.cmd_FastForward)
        Assert.Equal(-1, Speed())
        Click("cmd_FastForward_Click", f.cmd_FastForward)
        Assert.Equal(1, Speed())
        Click("cmd_FastForward_Click", f.cmd_FastForward)
        Assert.Equal(2, Speed())
        Assert.Equal(1000, PlayTimer().Interval)

        ' Pause stops the timer; a tick then leaves the track where it is.
        Click("cmd_PlayPause_Click", f.cmd_PlayPause)
        Assert.Equal("Play", f.cmd_PlayPause.Text)
        Assert.False(PlayTimer().Enabled)
        Tick()
        Assert.Equal(50, f.trk_Time.Value)
        Done(f)
    End Sub

End Class
