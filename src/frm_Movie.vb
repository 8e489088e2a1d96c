' Lets the user edit a table of timed camera keyframes (rotation, zoom, pan and time), check them,
' and preview the movie through the main window's DirectX renderer. The constructor receives the
' shared options and input text. Load binds the grid to Options.General.CameraData, so grid edits
' change that table directly. Leaving edit mode checks the keyframes with ChkData and, unless the
' case has already run or running is skipped, runs it in frm_Run before the preview. The time
' tracks work in step indexes that are converted to seconds, and SetCameraPosition interpolates
' the camera between keyframes.
Option Explicit On

Public Class frm_Movie

    ''' <summary>
    ''' Set after the case runs from the preview switch, so switching between edit and preview again
    ''' does not rerun it.
    ''' </summary>
    Private AlreadyRunCase As Boolean
    Private Options As TTAMdataCls_00.cls_Options
    Private InputText() As String

#Region "Form"
    ''' <summary>
    ''' Makes two passes. First, each row's six cells must be non-null and numeric. Then the time
    ''' cell (index 5) must never decrease: times 0, 10, 10, 20 pass, but 0, 20, 10 fail. PrevTime
    ''' starts at 0, so a negative first time also fails. A caught exception falls out of the
    ''' function, which then returns the default False.
    ''' </summary>
    Private Function ChkData() As Boolean
        Try

            Dim PrevTime As Single

            For Each DataRw As DataRow In Options.General.CameraData.Rows

                For I = 0 To 5

                    If DataRw(I) Is DBNull.Value Then
                        MsgBox("All camera positions must contain numeric data", vbOKOnly + vbInformation)
                        Return False
                    End If

                    If Not IsNumeric(DataRw(I)) Then
                        MsgBox("All camera positions must contain numeric data", vbOKOnly + vbInformation)
                        Return False
                    End If

                Next

            Next

            For Each DataRw As DataRow In Options.General.CameraData.Rows

                If DataRw(5) < PrevTime Then
                    MsgBox("All camera positions must be chronological", vbOKOnly + vbInformation)
                    Return False
                End If

                PrevTime = DataRw(5)

            Next

            Return True

        Catch ex As Exception

        End Try

    End Function

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If ChkData() = False Then Exit Sub

        Options.General.RenderFrames = num_RenderFrames.Value

        AlreadyRunCase = False

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frm_Movie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Columns bind by DataPropertyName, so these names must match CameraData's column names.
        ' This order also fixes the cell indexes 0 to 5 that cmd_AddValues and the single-row case
        ' of SetCameraPosition use.
        With data_Camera
            .Columns.Add(CreateStringColumn("Rotate_X"))
            .Columns.Add(CreateStringColumn("Rotate_Y"))
            .Columns.Add(CreateStringColumn("Zoom"))
            .Columns.Add(CreateStringColumn("LeftRight"))
            .Columns.Add(CreateStringColumn("UpDown"))
            .Columns.Add(CreateStringColumn("Time"))
            .DataSource = Options.General.CameraData
        End With

        ' Track maxima are step counts. AnalysisTime 600 with TimeStepSmk 5 gives 120 steps, and a
        ' step index times TimeStepSmk gives seconds.
        TimeTrack.Maximum = CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)
        TimeTrackEditor.Maximum = CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)

        ' Keeps the frame count at 1 or more even if the stored value is 0.
        num_RenderFrames.Value = Math.Max(Options.General.RenderFrames, 1)
        ' Called directly so the rendering label is filled even when setting Value did not change
        ' it and raised no event.
        num_RenderFrames_ValueChanged(Nothing, Nothing)
        Me.Icon = My.Resources.Icon
    End Sub

    ''' <summary>
    ''' Sorting is disabled because row order is the keyframe order that ChkData and
    ''' SetCameraPosition depend on.
    ''' </summary>
    Private Function CreateStringColumn(ByVal NewColName As String) As DataGridViewTextBoxColumn
        Dim Ret As New DataGridViewTextBoxColumn

        With Ret
            .DataPropertyName = NewColName
            .Name = NewColName
            .HeaderText = NewColName
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With

        Return Ret
    End Function

    Private Sub cmd_addCameraViewPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_addCameraViewPoint.Click
        If Options.General.CameraData Is Nothing = False Then
            ' The new row starts with empty cells, so ChkData rejects it until every cell is
            ' filled.
            Options.General.CameraData.Rows.Add()
        End If
    End Sub

    Private Sub cmd_AddValues_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_AddValues.Click
        With data_Camera
            ' Each box is copied into its cell only when numeric. A non-numeric box leaves that
            ' cell unchanged, and accepted values are stored as the entered text.
            If .CurrentRow Is Nothing = False Then
                With .CurrentRow
                    If IsNumeric(txt_Rotate_X.Text) Then .Cells(0).Value = txt_Rotate_X.Text
                    If IsNumeric(txt_Rotate_Y.Text) Then .Cells(1).Value = txt_Rotate_Y.Text
                    If IsNumeric(txt_Zoom.Text) Then .Cells(2).Value = txt_Zoom.Text
                    If IsNumeric(txt_LeftRight.Text) Then .Cells(3).Value = txt_LeftRight.Text
                    If IsNumeric(txt_UpDown.Text) Then .Cells(4).Value = txt_UpDown.Text
                    If IsNumeric(txt_TimeSec.Text) Then .Cells(5).Value = txt_TimeSec.Text
                End With
            End If
        End With

    End Sub

    Private Sub cmd_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Delete.Click
        With data_Camera
            If .CurrentRow Is Nothing = False Then
                .Rows.Remove(.CurrentRow)
            End If
        End With

    End Sub

    Private Sub rad_EditCamera_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_EditCamera.CheckedChanged
        Dim rad As RadioButton = CType(sender, RadioButton)

        ' Ignored while the form is hidden, as during the modal run below.
        If Me.Visible = False Then Exit Sub

        ' Editing and preview controls are never enabled together.
        grp_CameraPosition.Enabled = rad.Checked
        grp_Preview.Enabled = Not rad.Checked


        Try
            If rad.Checked = False Then
                If ChkData() = False Then
                    ' Setting Checked back re-enters this handler with Checked True, which
                    ' restores edit mode and positions the camera from the editor track.
                    rad.Checked = True
                    Exit Sub
                End If

                'Run case...
                If Not AlreadyRunCase And Not chk_DontRun.Checked Then
                    ' The form hides while frm_Run is shown modally, then reappears for the
                    ' preview.
                    If Load_Data(Options, InputText, True, Options.Analysis.Iteration).LoadedOK1 = True Then
                        Me.Visible = False
                        Dim Run As New frm_Run(InputText, Options)
                        Run.ShowDialog()
                        Run = Nothing
                        AlreadyRunCase = True
                        Me.Visible = True

                    Else
                        MsgBox("The current case must run to preview the movie", vbOKOnly + vbExclamation)
                        rad.Checked = True
                        Exit Sub

                    End If
                End If

            End If

            ' In edit mode the editor track drives the main window's time and camera. In preview
            ' mode the preview track does.
            If rad.Checked = True Then
                My.Application.frmMain.trk_Time.Value = TimeTrackEditor.Value
                SetCameraPosition(TimeTrackEditor.Value * Options.Analysis.TimeStepSmk)
            Else
                My.Application.frmMain.trk_Time.Value = TimeTrack.Value
                SetCameraPosition(TimeTrack.Value * Options.Analysis.TimeStepSmk)
            End If
            My.Application.frmMain.DirectX_.OnResetDevice(My.Application.frmMain.DirectX_.device, e)

        Catch ex As Exception

        End Try
    End Sub
    Private Sub TimeTrack_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeTrack.Scroll
        Try
            Dim trk As TrackBar = CType(sender, TrackBar)

            ' Shows seconds: step 12 with TimeStepSmk 5 reads "Time: 60sec".
            ToolTip1.SetToolTip(trk, "Time: " & CDbl(trk.Value.ToString) * Options.Analysis.TimeStepSmk & "sec")

            My.Application.frmMain.trk_Time.Value = TimeTrack.Value
            SetCameraPosition(trk.Value * Options.Analysis.TimeStepSmk)

            If My.Application.frmMain.DirectX_ Is Nothing = False Then

                ' Pause is true during this render only if this form is minimized or hidden, and
                ' it is cleared afterward.
                My.Application.frmMain.DirectX_.Pause = (Me.WindowState = FormWindowState.Minimized) Or Me.Visible = False
                My.Application.frmMain.DirectX_.Render("(all zones)", -1)
                My.Application.frmMain.DirectX_.Pause = False

            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub TimeTrackEditor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeTrackEditor.Scroll
        Dim trk As TrackBar = CType(sender, TrackBar)

        ToolTip1.SetToolTip(trk, "Time: " & CDbl(trk.Value.ToString) * Options.Analysis.TimeStepSmk & "sec")

        ' Fills the time box in seconds, ready for cmd_AddValues to copy into the Time cell. For
        ' example, step 7 with TimeStepSmk 0.5 gives "003.50".
        txt_TimeSec.Text = Format(CDbl(trk.Value.ToString) * Options.Analysis.TimeStepSmk, "000.00")
    End Sub

    ''' <summary>
    ''' With exactly one grid row, that row's values apply whatever Time is. Otherwise it walks
    ''' CameraData for the first pair where the previous time &lt; Time &lt;= the current time, and
    ''' interpolates all five values linearly. Keyframes at 10s (zoom 2) and 20s (zoom 6) with Time
    ''' 15 give Alpha 0.5 and zoom 4. Times at or before the first keyframe, or after the last,
    ''' match no pair and leave the camera unchanged. Two keyframes with equal times can never
    ''' bracket Time, so Alpha never divides by zero.
    ''' </summary>
    Public Sub SetCameraPosition(ByVal Time As Single)
        Try
            Dim CurrentTime, PrevTime, RotateX, RotateY, Zoom, LeftRight, UpDown, nRotateX, nRotateY, nZoom, nLeftRight, nUpDown As Single
            Dim DtCurr, DtPrev As DataRow  'Current and Previous row
            Dim Alpha As Single

            'Single position...
            If data_Camera.Rows.Count = 1 Then
                With data_Camera.Rows(0).Cells
                    My.Application.frmMain.DirectX_.SpinX = CSng(.Item(0).Value)
                    My.Application.frmMain.DirectX_.SpinY = CSng(.Item(1).Value)
                    My.Application.frmMain.DirectX_.ZoomZ = CSng(.Item(2).Value)
                    My.Application.frmMain.DirectX_.LeftRight = CSng(.Item(3).Value)
                    My.Application.frmMain.DirectX_.UpDown = CSng(.Item(4).Value)
                End With

                Exit Sub
            End If

            ' The first pass compares row 0 with itself, which cannot match because Time cannot be
            ' both above and at most the same value.
            DtPrev = Options.General.CameraData.Rows(0)

            For Each DtCurr In Options.General.CameraData.Rows

                'Find the current time region
                If Time > DtPrev(5) And Time <= DtCurr(5) Then

                    CurrentTime = CSng(DtCurr(5))   'Current time
                    nRotateX = CSng(DtCurr(0))       'Next angle
                    nRotateY = CSng(DtCurr(1))       'Next angle
                    nZoom = CSng(DtCurr(2))          'Next zoom
                    nLeftRight = CSng(DtCurr(3))      'Next position
                    nUpDown = CSng(DtCurr(4))      'Next position

                    PrevTime = CSng(DtPrev(5))   'Previous time
                    RotateX = CSng(DtPrev(0))       'Previous angle
                    RotateY = CSng(DtPrev(1))       'Previous angle
                    Zoom = CSng(DtPrev(2))          'Previous zoom
                    LeftRight = CSng(DtPrev(3))      'Previous position
                    UpDown = CSng(DtPrev(4))      'Previous position

                    'Calc alpha:
                    Alpha = (Time - PrevTime) / (CurrentTime - PrevTime)

                    ' Alpha runs from 0 at the previous keyframe to 1 at the current one.
                    My.Application.frmMain.DirectX_.SpinX = RotateX + Alpha * (nRotateX - RotateX)
                    My.Application.frmMain.DirectX_.SpinY = RotateY + Alpha * (nRotateY - RotateY)
                    My.Application.frmMain.DirectX_.ZoomZ = Zoom + Alpha * (nZoom - Zoom)
                    My.Application.frmMain.DirectX_.UpDown = UpDown + Alpha * (nUpDown - UpDown)
                    My.Application.frmMain.DirectX_.LeftRight = LeftRight + Alpha * (nLeftRight - LeftRight)

                    Exit Sub
                End If

                ' DtPrev trails DtCurr by one row, so each pass tests one keyframe interval.
                DtPrev = DtCurr
            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Load and the handlers read Options, so the form has to be built through this constructor.
    ''' </summary>
    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal InputText_() As String)
        Me.InitializeComponent()

        Options = Options_
        InputText = InputText_
    End Sub

    ''' <summary>
    ''' Shows frames times time step as minutes and seconds. For example, 25 frames at 5s is 125s
    ''' and shows "2min 5.00s", while 10 frames at 0.5s shows only "5.00s". It exits while Options
    ''' is still Nothing, since the event can fire inside InitializeComponent before the constructor
    ''' assigns it.
    ''' </summary>
    Private Sub num_RenderFrames_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_RenderFrames.ValueChanged
        If Options Is Nothing Then Exit Sub

        Dim RenderEveryMin As Single, RenderEverySec As Single
        Dim RenderEvery As Single = Options.Analysis.TimeStepSmk * num_RenderFrames.Value

        RenderEverySec = RenderEvery Mod 60
        RenderEveryMin = (RenderEvery - RenderEverySec) / 60

        If RenderEveryMin > 0 Then
            lbl_rendering.Text = "time steps - rendering every: " & Format(RenderEveryMin, "0") & "min " & Format(RenderEverySec, "0.00") & "s"
        Else
            lbl_rendering.Text = "time steps - rendering every: " & Format(RenderEverySec, "0.00") & "s"

        End If
    End Sub

#End Region

End Class
