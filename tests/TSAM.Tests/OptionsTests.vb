''' <summary>
''' The analysis options dialog (Options menu, frm_Options): shown values, OK, the refusal of a bad time step, Cancel.
''' </summary>
Public Class OptionsTests
    Inherits BehindLicence

    ''' <summary>
    ''' Shows the window StartMain returns, with the default options of SelectedCase.
    ''' </summary>
    Private Shared Function NewMain() As frm_Main
        Dim f As frm_Main = StartMain()
        f.Show()
        Return f
    End Function

    ''' <summary>Opens the dialog from the menu and runs Action on it once it is shown.</summary>
    Private Shared Sub WithDialog(ByVal main As frm_Main, ByVal Action As Action(Of frm_Options))
        Dim Done As Boolean
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        Dim f = Application.OpenForms.OfType(Of frm_Options).FirstOrDefault
                                        ' Done and Ticker.Stop make Action run only once, even if
                                        ' another tick comes while Action is still running.
                                        If f IsNot Nothing AndAlso f.Visible AndAlso Not Done Then
                                            Done = True
                                            Ticker.Stop()
                                            Action(f)
                                        End If
                                    End Sub
            Ticker.Start()
            main.mnu_AnalysisOptions.PerformClick()
        End Using
        ' Fails the test if the dialog never appeared, so Action never ran.
        Assert.True(Done)
    End Sub

    <Fact>
    Public Sub Ok_ShowsTheOptionsAndStoresAChangedTimeStep()
        Using main = NewMain()
            Dim Old = SelectedCase.Options
            Dim Shown As String = ""
            WithDialog(main, Sub(f)
                                 ' The shown fields are joined with "|" so one assert checks them
                                 ' all.
                                 Shown = f.txt_TimeStep.Text & "|" & f.txt_EgressTimeStep.Text & "|" & f.txtOutputTimeStep.Text & "|" & f.cklLst_Outputs.Items.Count & "|" & f.cmb_Units.Text
                                 f.txt_TimeStep.Text = "1"
                                 ' Read again after the time step changes from 0.5 to 1: the
                                 ' expected text shows the output step going from 5 to 10.
                                 Shown &= "|" & f.txtOutputTimeStep.Text
                                 f.cmd_OK.PerformClick()
                             End Sub)
            Assert.Equal("0.5|1|5|" & Old.General.OutputParameters.Count & "|GBP|10", Shown)
            ' OK puts a new options object on SelectedCase, so the old object keeps 0.5. The
            ' DirectX_ view is given that same new object.
            Assert.Equal(1, SelectedCase.Options.Analysis.TimeStepSmk)
            Assert.Equal(0.5, Old.Analysis.TimeStepSmk)
            Assert.Same(SelectedCase.Options, main.DirectX_.Options)
            ' The output parameters are carried over with the same values and on/off flags.
            Assert.Equal(Old.General.OutputParameters.Select(Function(p) p.Value & p.On_), SelectedCase.Options.General.OutputParameters.Select(Function(p) p.Value & p.On_))
            ' The next run steps by 1 s: the 300 s analysis gives a slider maximum of 300.
            main.txt_Input.Lines = {
                "<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*10:0*10, Scale = 1, OffsetX = 0, OffsetY = 0, Name = AREA1>",
                "<Type = Floor, Area = AREA1, Height = 3, Origin = 0:0:0, Name = ROOM>"}
            Using closer As New MessageCloser
                main.cmd_Run.PerformClick()
            End Using
            ' The default 300 s analysis at the new 1 s step gives a slider maximum of 300.
            Assert.Equal(300, main.trk_Time.Maximum)
        End Using
    End Sub

    <Fact>
    Public Sub Ok_RefusesATimeStepOfZeroOrText()
        Using main = NewMain()
            Dim Old = SelectedCase.Options
            Dim StillOpen As Boolean = True
            Using closer As New MessageCloser
                WithDialog(main, Sub(f)
                                     ' "0" and "abc" are each refused with a message, so two boxes
                                     ' are caught and the dialog stays open.
                                     For Each Bad In {"0", "abc"}
                                         f.txt_TimeStep.Text = Bad
                                         f.cmd_OK.PerformClick()
                                         StillOpen = StillOpen And f.Visible And Not f.IsDisposed
                                     Next
                                     f.cmd_Cancel.PerformClick()
                                 End Sub)
                Assert.Equal(2, closer.Texts.Count)
                Assert.Contains("An input error has been found, please correct", closer.AllText)
            End Using
            Assert.True(StillOpen)
            ' A refused OK followed by Cancel keeps the very same options object with its 0.5 s
            ' step.
            Assert.Same(Old, SelectedCase.Options)
            Assert.Equal(0.5, SelectedCase.Options.Analysis.TimeStepSmk)
        End Using

        ' The detection and phased egress dialog refuses an empty delay and writes nothing.
        Dim Options As New TTAMdataCls_00.cls_Options
        Using Phased As New frm_DetecionPhasedEgress(Options), closer As New MessageCloser
            Phased.Show()
            ' The box is set opposite to the stored flag, so after the refused OK the flag and the
            ' box still differ, which shows nothing was written.
            Phased.chk_Detection.Checked = Not Options.Egress.DetectionSystem.isOn
            Phased.txt_EgressTimePeriod_opt1.Text = ""
            Phased.OK_Button.PerformClick()
            Assert.Contains("An input error has been found, please correct", closer.AllText)
            Assert.True(Phased.Visible)
            Assert.NotEqual(Phased.chk_Detection.Checked, Options.Egress.DetectionSystem.isOn)
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_LeavesTheOptionsAsTheyWere()
        Using main = NewMain()
            Dim Old = SelectedCase.Options
            WithDialog(main, Sub(f)
                                 f.txt_TimeStep.Text = "1"
                                 f.txt_AnalysisTime.Text = "999"
                                 f.cmd_Cancel.PerformClick()
                             End Sub)
            ' Cancel keeps the same options object and its defaults of a 0.5 s step and a 300 s
            ' analysis.
            Assert.Same(Old, SelectedCase.Options)
            Assert.Equal(0.5, SelectedCase.Options.Analysis.TimeStepSmk)
            Assert.Equal(300, SelectedCase.Options.Analysis.AnalysisTime)
        End Using
    End Sub

End Class
