''' <summary>
''' The Run button (frm_Main.cmd_Run through frm_Run to MainRun) on a 10 x 10 x 3 m room with a fire.
''' </summary>
Public Class RunTests
    Inherits BehindLicence

    ''' <summary>
    ''' Sets the case options before the window is shown: 120 s in 1 s steps.
    ''' </summary>
    Private Shared Function NewMain() As frm_Main
        Dim f As frm_Main = StartMain()
        SelectedCase.Options.Analysis.AnalysisTime = 120
        SelectedCase.Options.Analysis.TimeStepSmk = 1
        SelectedCase.Options.General.ShowAnalysisTime = False
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub Run_ShowsResultsAndZones()
        Using main = NewMain()
            main.txt_Input.Lines = {
                "<Type = HRR, MaxArea = 4, UseZoneArea = False, HRRperUnitArea = 500, Growing = True, Alpha = Fast, Activation = Time, ActivationValue = 0, L = 30, CalorificValue = 18000, UserData = True, FilePath = , Name = FIRE1>",
                "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
                "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, HRR = FIRE1, Name = ROOM>"}
            Using closer As New MessageCloser
                ' Run goes through frm_Run to MainRun, and any message box would fail the
                ' empty-text assert.
                main.cmd_Run.PerformClick()
                Assert.Equal("", closer.AllText)
            End Using
            ' The zone named ROOM in the input is reported as "Room".
            Assert.Contains("Name = Room", main.txt_Results.Text)
            ' 10 x 10 m gives a nett area of 100.00 m2.
            Assert.Contains("- Nett Area = 100.00 m2", main.txt_Results.Text)
            Assert.Contains("- Temperature exceeds 60C @ ", main.txt_Results.Text)
            Assert.Equal(main.txt_Results.Text, SelectedCase.OutputText)
            ' 120 s at 1 s steps gives a slider maximum of 120.
            Assert.Equal(120, main.trk_Time.Maximum)
            Assert.Equal({"(all zones)", "Room"}, main.cmb_ChartZones.Items.Cast(Of String).ToArray)
            Assert.Equal({"(all zones)", "Room"}, main.cmb_GraphicZones.Items.Cast(Of String).ToArray)
            ' frm_Run has closed by the time the run returns.
            Assert.False(Application.OpenForms.OfType(Of frm_Run).Any)
        End Using
    End Sub

    <Fact>
    Public Sub Run_BadInputShowsTheLoadersMessage()
        Using main = NewMain()
            main.txt_Input.Lines = {
                "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
                "<Type = Floor, Area = AREA1, Colour = Red, Height = 3, Name = ROOM>"}
            Using closer As New MessageCloser
                main.cmd_Run.PerformClick()
                ' Colour is not a floor key, so the loader names it. ToUpper makes the check
                ' independent of the case used in the message.
                Assert.Contains("An unrecognised input was found please correct:", closer.AllText)
                Assert.Contains("COLOUR", closer.AllText.ToUpper)
            End Using
            ' A failed load leaves the results box empty.
            Assert.Equal("", main.txt_Results.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Run_EmptyInputRunsNothing()
        Using main = NewMain()
            Using closer As New MessageCloser
                main.cmd_Run.PerformClick()
                ' An empty input box stops the run with a message before anything is loaded.
                Assert.Contains("No input data was found", closer.AllText)
            End Using
            Assert.Equal("", main.txt_Results.Text)
        End Using
    End Sub

End Class
