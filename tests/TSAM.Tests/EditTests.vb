''' <summary>
''' Tests the data editor (frm_EditData), which turns the fields of one input tab into a single
''' input line. RunEditor builds the editor in Add mode with fresh default options and points it at
''' a RichTextBox. The test's fill callback sets the fields, then the form is shown, the tab is
''' checked and OK is pressed, so any written line lands in that box and is checked by its text. One
''' test instead drives edit mode from frm_Main, where the line selected in the main input box is
''' shown in the editor and replaced on OK. Another checks that a refused OK leaves the editor open
''' and the box empty.
''' </summary>
Public Class EditTests
    Inherits BehindLicence
    ''' <summary>
    ''' Used twice: as the line the Floor tab writes when only area, height and name are filled, and
    ''' as the input parsed back in edit mode. Its Origin = 0:0:0 is not typed by any test, so it
    ''' comes from the form itself.
    ''' </summary>
    Private Const FloorLine As String = "<Type = Floor, Area = Area1, Height = 3, Origin = 0:0:0, Name = Floor1>"

    ' Opens the editor on a tab filled by the test and presses OK.
    Private Shared Function RunEditor(ByVal kind As String, ByVal box As RichTextBox, ByVal fill As Action(Of frm_EditData)) As frm_EditData
        ' The application type is a shared setting that EgressTests sets to TTAM, so it is reset
        ' here before each editor is built.
        Global.TSAM.My.MyProject.Application.Type = AppType.TSAM
        Dim f As New frm_EditData(New TTAMdataCls_00().Options, kind, "Add")
        f.TextBox = box
        fill(f)
        f.Show()
        ' Checks that the kind string picked the tab of that text before OK is pressed, so the
        ' wrong tab's line is never tested by mistake.
        Assert.Equal(kind, f.tabInputData.SelectedTab.Text)
        f.cmdOK.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Floor_OkAppendsFloorLine()
        Dim box As New RichTextBox
        RunEditor("Floor", box, Sub(f)
                                    f.txt_ZoneArea.Text = "Area1"
                                    f.txt_ZoneHeight.Text = "3"
                                    f.txt_ZoneName.Text = "Floor1"
                                End Sub).Dispose()
        Assert.Contains(FloorLine, box.Text)
    End Sub

    <Fact>
    Public Sub Area_OkWritesGridPoints()
        Dim box As New RichTextBox
        RunEditor("Area", box, Sub(f)
                                   ' Points go in as (X, Y) rows and come out joined as X*Y with
                                   ' colons. Scale = 10 in the expected line was not set by the
                                   ' test.
                                   For Each p In {New PointF(0, 0), New PointF(10, 0), New PointF(10, 5)}
                                       f.DataPointsFloor.Rows.Add(p.X, p.Y)
                                   Next
                                   f.txt_AreaName.Text = "Area1"
                               End Sub).Dispose()
        Assert.Contains("<Type = Area, PictureFilePath = , Coordinates = 0*0:10*0:10*5, Scale = 10", box.Text)
        Assert.Contains("Name = Area1>", box.Text)

        ' A blank row above the points leaves them in order, from the one nearest the origin.
        box = New RichTextBox
        RunEditor("Area", box, Sub(f)
                                   ' The leading DBNull row and the reordered points (10,0 then
                                   ' 10,5 then 0,0) still give 0*0:10*0:10*5. The list is rotated
                                   ' to start at 0,0, the point nearest the origin, and its cyclic
                                   ' order is kept.
                                   f.DataPointsFloor.Rows.Add(DBNull.Value, DBNull.Value)
                                   For Each p In {New PointF(10, 0), New PointF(10, 5), New PointF(0, 0)}
                                       f.DataPointsFloor.Rows.Add(p.X, p.Y)
                                   Next
                                   f.txt_AreaName.Text = "Area2"
                               End Sub).Dispose()
        Assert.Contains("Coordinates = 0*0:10*0:10*5, Scale = 10", box.Text)
    End Sub

    <Fact>
    Public Sub HeatReleaseRate_OkWritesHrrLine()
        Dim box As New RichTextBox
        RunEditor("Heat Release Rate", box, Sub(f)
                                                f.txt_HHRPerArea.Text = "500"
                                                f.cmb_HRR_ActivationType.SelectedItem = "Time"
                                                f.txt_HRRName.Text = "Fire1"
                                            End Sub).Dispose()
        ' MaxArea = 0 and UseZoneArea = False were never set here, so they show the tab's starting
        ' values; only HRRperUnitArea, activation and name come from the test.
        Assert.Contains("<Type = HRR, MaxArea = 0, UseZoneArea = False, HRRperUnitArea = 500, Activation = Time", box.Text)
        Assert.Contains("Name = Fire1>", box.Text)
    End Sub

    <Fact>
    Public Sub Ventilation_OkWritesVentLine()
        Dim box As New RichTextBox
        RunEditor("Ventilation", box, Sub(f)
                                          f.txt_VentArea.Text = "2"
                                          f.txt_VentName.Text = "Vent1"
                                      End Sub).Dispose()
        ' Natural = True and InletArea = 0 are not set by the test; only the vent area and name
        ' are.
        Assert.Contains("<Type = Vent, Natural = True, VentArea = 2, InletArea = 0", box.Text)
        Assert.Contains("Name = Vent1>", box.Text)
    End Sub

    <Fact>
    Public Sub Panel_EditModeShowsValuesAndReplacesLine()
        Global.TSAM.My.MyProject.Application.Type = AppType.TSAM
        ' A fresh SelectedCase gives frm_Main an empty case to open on.
        SelectedCase = New TTAMdataCls_00
        Using main As New frm_Main
            main.Show()
            ' The "x" and "y" around the line let the final assert show that only the selected
            ' text is replaced, not the whole box.
            main.txt_Input.Text = "x" & FloorLine & "y"
            main.txt_Input.SelectAll()
            main.cmb_Input.Items.Add("Floor")
            ' Choosing Floor while text is selected opens EditData_Main in Edit mode, with its
            ' fields filled from the selected line.
            main.cmb_Input.SelectedIndex = 0
            Dim f As frm_EditData = EditData_Main
            Assert.Equal("Edit", f.Mode)
            Assert.Equal("3", f.txt_ZoneHeight.Text)
            Assert.Equal("Floor1", f.txt_ZoneName.Text)
            f.txt_ZoneHeight.Text = "4"
            f.cmdOK.PerformClick()
            Assert.Equal("x" & FloorLine.Replace("Height = 3", "Height = 4") & "y", main.txt_Input.Text)
            f.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub CheckData_RefusesNonNumericHeight()
        Dim box As New RichTextBox
        Using closer As New MessageCloser
            ' With a height of "high", OK is refused. The form stays visible, the error box is
            ' caught by the closer and nothing is written, so box.Text is still empty.
            Dim f = RunEditor("Floor", box, Sub(fe) fe.txt_ZoneHeight.Text = "high")
            Assert.True(f.Visible)
            Assert.Contains("Error found. Please correct highlighted text", closer.AllText)
            f.Dispose()
        End Using
        Assert.Equal("", box.Text)
    End Sub
End Class
