Imports TSAM

''' <summary>
''' File menu, movie recording and the unsaved-case messages of the main window.
''' </summary>
Public Class FilesTests
    Inherits BehindLicence
    Private Const FloorLine As String = "<Type = Floor, Area = Area1, Height = 3, Origin = 0:0:0, Name = Floor1>"

    Private Shared ReadOnly Property App As Global.TSAM.My.MyApplication
        Get
            ' Shortens the application object that holds FileName, FileChange and Movie.
            Return Global.TSAM.My.MyProject.Application
        End Get
    End Property

    ' A main window with no case file.
    Private Shared Function NewMain() As frm_Main
        Dim main As frm_Main = StartMain()
        ' NewMain clears the file name and change flag, so each test starts with no case file and
        ' no unsaved change, whatever StartMain left behind.
        App.FileName = ""
        App.FileChange = False
        Return main
    End Function

    Private Shared Function TempFile() As String
        ' A new folder for each call keeps each case file, and the Movies folder written beside
        ' it, apart from other tests.
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "TSAM_FilesTests_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Return IO.Path.Combine(Folder, "Case1.tsam")
    End Function

    <Fact>
    Public Sub SaveThenOpen_GivesTheSameCase()
        Dim FileName As String = TempFile()
        Using main = NewMain()
            main.Show()
            main.txt_Input.Text = FloorLine
            main.txt_Results.Text = "Hot Layer - Height(m) = 2.5"
            ' Typing into the input box both sets FileChange and copies the text into
            ' SelectedCase.InputText.
            Assert.True(App.FileChange)
            Assert.Equal(FloorLine, SelectedCase.InputText)
            ' Set on the case directly, so the assert after reopening shows that options are saved
            ' with the case file.
            SelectedCase.Options.Analysis.AnalysisTime = 321
            main.SaveFile(FileName)
            Assert.False(App.FileChange)
            Assert.True(IO.File.Exists(FileName))

            ' New asks nothing here, because the save just cleared FileChange.
            main.mnu_New.PerformClick()
            Assert.Equal("", main.txt_Input.Text)
            Assert.Equal("", main.txt_Results.Text)
            Assert.Equal("", SelectedCase.InputText)
            Assert.Equal("", App.FileName)

            main.OpenFile(FileName)
            Assert.Equal(FloorLine, main.txt_Input.Text)
            Assert.Equal("Hot Layer - Height(m) = 2.5", main.txt_Results.Text)
            Assert.Equal(FloorLine, SelectedCase.InputText)
            Assert.Equal("Hot Layer - Height(m) = 2.5", SelectedCase.OutputText)
            Assert.Equal(321, SelectedCase.Options.Analysis.AnalysisTime)
            Assert.True(IO.File.Exists(App.FileName))
            ' The window title is "TSAM - " followed by the case file name.
            Assert.Equal("TSAM - Case1.tsam", main.Text)
            Assert.False(App.FileChange)
        End Using
    End Sub

    <Fact>
    Public Sub ChangedCase_AsksToBeSavedBeforeNew()
        Using main = NewMain()
            main.Show()
            main.txt_Input.Text = FloorLine
            Using closer As New MessageCloser
                main.mnu_New.PerformClick()
                ' With an unsaved change, New asks whether to save. The closer dismisses the box
                ' without an answer.
                Assert.Contains("save the changes", closer.AllText)
            End Using
            ' The box closed without Yes or No cancels, so the case stays.
            Assert.Equal(FloorLine, main.txt_Input.Text)
            ' Cleared before the window is disposed at the end of the Using block.
            App.FileChange = False
        End Using
    End Sub

    <Fact>
    Public Sub RecordMovie_OnAnUnsavedCase_AsksToSaveFirst()
        Using main = NewMain()
            main.Show()
            Using closer As New MessageCloser
                ' With FileName empty, Record Movie refuses and asks for a save first.
                main.mnu_RecordMovie.PerformClick()
                Assert.Contains("Please save the current file to create movies...", closer.AllText)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RecordMovie_OnASavedCase_WritesNumberedFrames()
        Dim FileName As String = TempFile()
        Using main = NewMain()
            main.Show()
            main.SaveFile(FileName)
            ' A slider running from 0 to 3 gives four frames.
            main.trk_Time.Maximum = 3
            main.mnu_RecordMovie.PerformClick()
            Dim Frames = IO.Directory.GetFiles(IO.Path.Combine(IO.Path.GetDirectoryName(FileName), "Movies")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f).ToList()
            Assert.Equal(4, Frames.Count)
            ' A frame name is its 4-digit frame number, the case name with "_Pic", then its time
            ' in seconds.
            Assert.Equal("0000 Case1_Pic 0 sec.Png", Frames(0))
            Assert.StartsWith("0003 Case1_Pic ", Frames(3))
            Dim Bytes = IO.File.ReadAllBytes(IO.Path.Combine(IO.Path.GetDirectoryName(FileName), "Movies", Frames(0)))
            ' Checks the PNG signature: byte 0x89 followed by the ASCII "PNG".
            Assert.Equal(&H89, CInt(Bytes(0)))
            Assert.Equal("PNG", Text.Encoding.ASCII.GetString(Bytes, 1, 3))
        End Using
    End Sub

    <Fact>
    Public Sub EditMovie_KeepsTheEditorAsMovieWhileOpen()
        Using main = NewMain()
            main.Show()
            main.mnu_EditMovie.PerformClick()
            ' App.Movie holds the open movie editor, and Close sets it back to Nothing.
            Dim Movie As frm_Movie = App.Movie
            Assert.NotNull(Movie)
            Assert.True(Movie.Visible)
            ' Add Values stores each camera value under its own column.
            Movie.cmd_addCameraViewPoint.PerformClick()
            ' Row 0 is made current, so Add Values writes into the row that was just added.
            Movie.data_Camera.CurrentCell = Movie.data_Camera.Rows(0).Cells(0)
            For Each Box In {Movie.txt_Rotate_X, Movie.txt_Rotate_Y, Movie.txt_Zoom, Movie.txt_TimeSec}
                Box.Text = "0"
            Next
            Movie.txt_LeftRight.Text = "2"
            Movie.txt_UpDown.Text = "1"
            Movie.cmd_AddValues.PerformClick()
            Dim Camera As DataTable = Movie.data_Camera.DataSource
            Assert.Equal({"2", "1"}, {Camera.Rows(0)("LeftRight"), Camera.Rows(0)("UpDown")})
            ' With that single row the camera takes the same columns.
            Movie.SetCameraPosition(0)
            ' SetCameraPosition(0) copies row 0's LeftRight and UpDown into the DirectX_ view as
            ' Singles.
            Assert.Equal({2.0F, 1.0F}, {main.DirectX_.LeftRight, main.DirectX_.UpDown})
            Movie.Close()
            Assert.Null(App.Movie)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_AfterTheEditorsWereOpened_LeavesNoFormOpen()
        ' No Using block: Exit itself must close this window and every form it opened.
        Dim main = NewMain()
        main.Show()
        main.cmb_Input.Items.Add("Floor")
        main.cmb_Input.SelectedIndex = 0
        ' Cancel hides the editor rather than leaving it shown, and Exit must still close it
        ' afterwards.
        EditData_Main.cmdCancel.PerformClick()
        Assert.False(EditData_Main.Visible)
        main.mnu_EditMovie.PerformClick()
        main.mnu_Exit.PerformClick()
        Assert.Empty(Application.OpenForms)
    End Sub
End Class
