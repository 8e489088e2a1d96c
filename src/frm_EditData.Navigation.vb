' Lets the user edit polygon point tables in a grid while viewing them in a zoomable, scrollable
' picture box. Mouse positions are mapped from client pixels into grid coordinates through the
' zoom, the scroll position, the numOffsetX/numOffsetY origin and PixelsPerm. CheckMouseOverNode
' sets the shared NodeIndex, and a left-button drag in PicArea_MouseMove then writes the cursor
' position into that row. The grid's DataSource switches between DataPointsFloor and one table of
' the DataPointsWalls list, chosen by the 1-based num_WallNumber. The bulk edits (rescale and
' nudges) set CancelDraw around their row loops and then call DrawPolygon once.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class frm_EditData
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pairs a PointF with an integer Index; the constructor copies both arguments into the public
    ''' fields.
    ''' </summary>
    Private Class Points
        Public Point As PointF
        Public Index As Integer

        Public Sub New(ByVal aPoint As PointF, ByVal aIndex As Integer)
            Point = aPoint
            Index = aIndex
        End Sub
    End Class


    Public Enum DataType
        Floor
        Area
        Stair
        Lift
        Exit_
        ''' <summary>
        ''' Exit carries a trailing underscore because Exit is a reserved word in Visual Basic.
        ''' </summary>
        HeatReleaseRate
        Ventilation
        Ramp
    End Enum



    ''' <summary>
    ''' Shows the cursor position in grid units in txtX/txtY on every move; with the left button
    ''' held and a node selected, it also drags that node. MousePosition is read afresh rather than
    ''' taken from e.
    ''' </summary>
    Private Sub PicArea_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles aZoomPicBox.MouseMove
        Dim picbox As ZoomPicBox = DirectCast(sender, ZoomPicBox)
        Dim MouseX As Single
        Dim MouseY As Single

        MouseX = aZoomPicBox.PointToClient(MousePosition).X
        MouseY = aZoomPicBox.PointToClient(MousePosition).Y

        Dim pts(0) As PointF
        pts(0).X = MouseX
        pts(0).Y = MouseY
        Dim matrix2 As New Matrix
        ' With the default Prepend order the point is first scaled by 1/zoom and then translated
        ' by -AutoScrollPosition/zoom. AutoScrollPosition is negative when scrolled, so this adds
        ' the scrolled-off distance. Example: zoom 2, scroll X -100, client X 300 gives 150 + 50 =
        ' 200 image pixels.
        matrix2.Translate(-((aZoomPicBox.AutoScrollPosition.X * 1) / aZoomPicBox._zoom), -((aZoomPicBox.AutoScrollPosition.Y * 1) / aZoomPicBox._zoom))
        matrix2.Multiply(New Matrix(1 / aZoomPicBox._zoom, 0, 0, 1 / aZoomPicBox._zoom, 0, 0))   'AutoScrollPosition

        matrix2.TransformPoints(pts)

        ' The offsets mark the pixel of the grid origin. X is negated on display and Y is not, so
        ' screen-down becomes grid-down-Y. Example: offsetX 100, pixel 200, PixelsPerm 10 gives
        ' MouseX -10, which is shown as 10.
        MouseX = (Convert.ToSingle(numOffsetX.Value) - pts(0).X) / PixelsPerm
        MouseY = (Convert.ToSingle(numOffsetY.Value) - pts(0).Y) / PixelsPerm


        ' The "#.##" format rounds to two decimals and yields an empty string for values that
        ' round to zero.
        txtX.Text = Format(-MouseX, "#.##")
        txtY.Text = Format(MouseY, "#.##")

        ' Any exception in the drag update is caught and discarded, so mouse tracking continues.
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                '########## This section is continuously rendered as the user moves their mouse

                If NodeIndex = Nothing Then
                    Exit Sub
                End If

                ' The drag reuses the same two-decimal strings, so the stored value matches what
                ' txtX/txtY show. The empty-string cases below become "0" through implicit
                ' conversion.
                Dim cx As String = Format(-MouseX, "#.##")
                Dim cy As String = Format(MouseY, "#.##")

                If cx = "" Then
                    cx = 0
                End If

                If cy = "" Then
                    cy = 0
                End If

                ' NodeIndex is a 1-based count of numeric rows. It matches this grid row index
                ' only when no non-numeric row comes before the node.
                dataPoints.Rows(NodeIndex - 1).Cells(0).Value = cx
                dataPoints.Rows(NodeIndex - 1).Cells(1).Value = cy


            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Hit-tests the cursor against every point in the grid using the same pixel-to-grid mapping as
    ''' PicArea_MouseMove. It stops at the first point inside a square of plus or minus
    ''' MouseOverBorder. On a hit it records NodeIndex, attaches the context menu and redraws.
    ''' </summary>
    Private Sub CheckMouseOverNode()

        Dim nodecount As Integer = 0
        ' Clearing NodeIndex first means a miss leaves no node selected, so a later drag writes
        ' nothing.
        NodeIndex = Nothing

        Dim MouseX As Single
        Dim MouseY As Single

        MouseX = aZoomPicBox.PointToClient(MousePosition).X
        MouseY = aZoomPicBox.PointToClient(MousePosition).Y



        Dim pts(0) As PointF
        pts(0).X = MouseX
        pts(0).Y = MouseY
        Dim matrix2 As New Matrix
        matrix2.Translate(-((aZoomPicBox.AutoScrollPosition.X * 1) / aZoomPicBox._zoom), -((aZoomPicBox.AutoScrollPosition.Y * 1) / aZoomPicBox._zoom))
        matrix2.Multiply(New Matrix(1 / aZoomPicBox._zoom, 0, 0, 1 / aZoomPicBox._zoom, 0, 0))
        matrix2.TransformPoints(pts)

        MouseX = (Convert.ToSingle(numOffsetX.Value) - pts(0).X) / PixelsPerm
        MouseY = (Convert.ToSingle(numOffsetY.Value) - pts(0).Y) / PixelsPerm

        ' Half-width of the hit square, in the same units as the grid values. Example: a point at
        ' (3, 4) is hit when the displayed cursor lies between 2.5 and 3.5 in x and between 3.5
        ' and 4.5 in y.
        Dim MouseOverBorder As Single = 0.5

        ' The menu is removed up front and restored only on a hit, so right-clicking empty space
        ' shows no node menu.
        aZoomPicBox.ContextMenuStrip = Nothing

        For Each row As DataGridViewRow In dataPoints.Rows
            If row.Cells(0).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(0).Value) AndAlso _
           row.Cells(1).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(1).Value) Then

                '######## THIS LINE DOES THE ACTUAL CHECKING
                nodecount += 1

                ' The mouse X is negated to match the sign used when coordinates are displayed and
                ' stored.
                If -MouseX >= row.Cells(0).Value - MouseOverBorder And _
                -MouseX <= row.Cells(0).Value + MouseOverBorder _
                AndAlso MouseY >= row.Cells(1).Value - MouseOverBorder _
                And MouseY <= row.Cells(1).Value + MouseOverBorder Then

                    NodeIndex = nodecount
                    aZoomPicBox.ContextMenuStrip = Menu
                    DrawPolygon()
                    Exit For

                End If

            End If
        Next
    End Sub



    ''' <summary>
    ''' Only selections 4 and 5 enable the extra inputs: 4 enables all three, and 5 leaves
    ''' channelling width disabled. Indices 0 to 3 disable all three, and any other index, such as
    ''' -1, changes nothing.
    ''' </summary>
    Private Sub cmbPlumeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPlumeType.SelectedIndexChanged
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        Select Case cmb.SelectedIndex
            Case 0
                txt_balDepth.Enabled = False
                txt_balHeight.Enabled = False
                txt_ChannellingWidth.Enabled = False

            Case 1
                txt_balDepth.Enabled = False
                txt_balHeight.Enabled = False
                txt_ChannellingWidth.Enabled = False

            Case 2
                txt_balDepth.Enabled = False
                txt_balHeight.Enabled = False
                txt_ChannellingWidth.Enabled = False

            Case 3
                txt_balDepth.Enabled = False
                txt_balHeight.Enabled = False
                txt_ChannellingWidth.Enabled = False

            Case 4
                txt_balDepth.Enabled = True
                txt_balHeight.Enabled = True
                txt_ChannellingWidth.Enabled = True

            Case 5
                txt_balDepth.Enabled = True
                txt_balHeight.Enabled = True
                txt_ChannellingWidth.Enabled = False

        End Select


    End Sub


    ''' <summary>
    ''' Guards against re-entry: setting SelectedIndex inside the handler raises
    ''' SelectedIndexChanged again, and the flag makes that nested call return at once.
    ''' </summary>
    Private DialogOpen_Active As Boolean
    ''' <summary>
    ''' Keeps exactly one of grp_User and grp_Data enabled, following this radio button's state.
    ''' </summary>
    Private Sub rad_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_User.CheckedChanged

        Dim rad As RadioButton = DirectCast(sender, RadioButton)
        If rad.Checked Then
            grp_User.Enabled = True
            grp_Data.Enabled = False
        Else
            grp_User.Enabled = False
            grp_Data.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Item 0 holds the current path and a "(Browse)" item opens the file dialog. A chosen file
    ''' replaces item 0, while cancelling leaves FileName empty and item 0 unchanged.
    ''' </summary>
    Private Sub cmb_DatabaseLocation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_FilePath.SelectedIndexChanged
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        If DialogOpen_Active Then Exit Sub

        If cmb.SelectedItem = "(Browse)" Then

            DialogOpen_Active = True

            DialogOpen.Title = "Please select a data file..."

            ' Item 0 is used as the start folder only if it names an existing directory. Once it
            ' holds a file path, the dialog starts in the current directory instead.
            If My.Computer.FileSystem.DirectoryExists(cmb.Items.Item(0)) = True Then
                DialogOpen.InitialDirectory = cmb.Items.Item(0)
            Else
                DialogOpen.InitialDirectory = My.Computer.FileSystem.CurrentDirectory
            End If

            DialogOpen.FileName = ""

            DialogOpen.ShowDialog()

            Dim ChosenFile As String = DialogOpen.FileName

            If ChosenFile <> "" Then
                cmb.Items.Item(0) = ChosenFile
            End If


            cmb.SelectedIndex = 0
            DialogOpen_Active = False

        End If

    End Sub

    ''' <summary>
    ''' The wall controls are disabled while the floor is selected. Each table gets Single x and y
    ''' columns the first time it is bound.
    ''' </summary>
    Private Sub rad_Floor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_Floor.CheckedChanged
        Dim rad As RadioButton = DirectCast(sender, RadioButton)

        cmd_addWall.Enabled = Not rad.Checked
        cmd_DeleteWall.Enabled = Not rad.Checked
        num_WallNumber.Enabled = Not rad.Checked

        If rad.Checked Then
            Dim FloorTable As DataTable = DataPointsFloor

            If DataPointsFloor.Columns.Count = 0 Then

                FloorTable.Columns.Add("x", System.Type.GetType("System.Single"))
                FloorTable.Columns.Add("y", System.Type.GetType("System.Single"))

            End If

            dataPoints.DataSource = FloorTable
        Else

            ' Ensures at least one wall table exists before indexing the list with the 1-based
            ' wall number.
            If DataPointsWalls.Count = 0 Then
                Dim WallTable As New DataTable
                WallTable.Columns.Add("x", System.Type.GetType("System.Single"))
                WallTable.Columns.Add("y", System.Type.GetType("System.Single"))


                DataPointsWalls.Add(WallTable)
            End If
            dataPoints.DataSource = DataPointsWalls.Item(CInt(num_WallNumber.Value - 1D))
        End If


    End Sub

    ''' <summary>
    ''' Appends an empty wall table and selects it by setting Value to the new Maximum. Example:
    ''' with 2 walls, adding makes Maximum and Value 3, and the ValueChanged handler then binds
    ''' table index 2.
    ''' </summary>
    Private Sub cmd_addWall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_addWall.Click

        Dim WallTable As New DataTable


        WallTable.Columns.Add("x", System.Type.GetType("System.Single"))
        WallTable.Columns.Add("y", System.Type.GetType("System.Single"))

        DataPointsWalls.Add(WallTable)

        num_WallNumber.Minimum = 1
        num_WallNumber.Maximum = DataPointsWalls.Count
        num_WallNumber.Value = num_WallNumber.Maximum


    End Sub

    ''' <summary>
    ''' Removes the wall being shown. If none remain, it creates a blank wall so the list is never
    ''' left empty.
    ''' </summary>
    Private Sub cmd_DeleteWall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_DeleteWall.Click

        DataPointsWalls.RemoveAt(num_WallNumber.Value - 1)

        If DataPointsWalls.Count = 0 Then
            Dim WallTable As New DataTable
            WallTable.Columns.Add("x", System.Type.GetType("System.Single"))
            WallTable.Columns.Add("y", System.Type.GetType("System.Single"))
            DataPointsWalls.Add(WallTable)
            num_WallNumber.Maximum = 1
            num_WallNumber.Minimum = 1
            num_WallNumber.Value = 1
        Else
            ' Value is lowered before Maximum, so the current selection never sits above the new
            ' limit. Example: viewing wall 3 of 3 removes index 2, and Value and Maximum both
            ' become 2.
            If num_WallNumber.Value > 1 Then
                num_WallNumber.Value -= 1
            End If
            num_WallNumber.Maximum -= 1

        End If


        ' Rebinds explicitly because ValueChanged does not fire when Value is unchanged, for
        ' example after deleting wall 1.
        dataPoints.DataSource = DataPointsWalls.Item(num_WallNumber.Value - 1)
    End Sub

    ''' <summary>
    ''' Binds the grid to wall Value - 1, creating a wall first if the list is empty.
    ''' cmd_addWall_Click sets Value, which can raise this handler again.
    ''' </summary>
    Private Sub num_WallNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_WallNumber.ValueChanged

        If DataPointsWalls.Count = 0 Then
            cmd_addWall_Click(sender, e)
        End If

        Dim num As NumericUpDown = DirectCast(sender, NumericUpDown)
        dataPoints.DataSource = DataPointsWalls.Item(num.Value - 1)

    End Sub

    ''' <summary>
    ''' Handling this event stops the grid from showing its default error dialog when a cell value
    ''' cannot be converted.
    ''' </summary>
    Private Sub dataPoints_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dataPoints.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Redraws on every new row so the polygon follows grid edits.
    ''' </summary>
    Private Sub dataPoints_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dataPoints.RowsAdded
        DrawPolygon()
    End Sub

    Private Sub cmd_Reverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Reverse.Click
        SortPointsClockwise(True)
        SortPointsClockwise(False)

    End Sub

    Private Sub tabInputData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabInputData.SelectedIndexChanged
        DrawPolygon()
    End Sub

    Private Sub cmb_HRR_ActivationType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_HRR_ActivationType.SelectedIndexChanged
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)

        Select Case cmb.SelectedItem
            Case "Time"
                lab_HRR_Value.Text = "Sec"
                txt_HRR_Value.Enabled = True
            Case "Temperature"
                lab_HRR_Value.Text = "C"
                txt_HRR_Value.Enabled = True
            Case "Visibility"
                lab_HRR_Value.Text = "m"
                txt_HRR_Value.Enabled = True
            Case "Sprinklers"
                lab_HRR_Value.Text = "n/a"
                txt_HRR_Value.Enabled = False
        End Select

    End Sub

    Private Sub ZoomBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomBar.Scroll
        aZoomPicBox.Zoom = CSng(ZoomBar.Value / 100.0)
        DrawPolygon()
    End Sub

    ''' <summary>
    ''' InputBox returns text; an empty or non-numeric reply, or zero, leaves the points untouched.
    ''' Rows whose x or y is not numeric are skipped. Example: factor 2 turns (3, 4) into (6, 8).
    ''' </summary>
    Private Sub cmd_ReScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ReScale.Click
        Dim input As Object
        input = InputBox("Set Re-Scale Factor: ", , 1)
        If IsNumeric(input) = False Then Exit Sub
        If input = 0 Then Exit Sub

        CancelDraw = True
        For Each row As DataGridViewRow In dataPoints.Rows
            If row.Cells(0).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(0).Value) AndAlso _
           row.Cells(1).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(1).Value) Then
                row.Cells(0).Value = (input * row.Cells(0).Value)
                row.Cells(1).Value = (input * row.Cells(1).Value)
            End If
        Next
        CancelDraw = False
        DrawPolygon()


    End Sub

    ''' <summary>
    ''' Adds the nudge step to every numeric y value and stores the result as a "0.##" string, so
    ''' values are rounded to two decimals. Example: 1.234 nudged by 0.5 becomes "1.73". Each nudge
    ''' button checks only its own column.
    ''' </summary>
    Private Sub cmd_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Up.Click
        CancelDraw = True
        Dim val As Single = NudgeUpDown.Value
        For Each row As DataGridViewRow In dataPoints.Rows
            If row.Cells(1).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(1).Value) Then
                row.Cells(1).Value = Format((row.Cells(1).Value + val), "0.##")
            End If
        Next
        CancelDraw = False
        DrawPolygon()

    End Sub

    Private Sub cmd_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Down.Click
        CancelDraw = True
        Dim val As Single = NudgeUpDown.Value
        For Each row As DataGridViewRow In dataPoints.Rows
            If row.Cells(1).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(1).Value) Then
                row.Cells(1).Value = Format((row.Cells(1).Value - val), "0.##")
            End If
        Next
        CancelDraw = False
        DrawPolygon()
    End Sub

    ''' <summary>
    ''' Left and Right shift only x, by subtracting or adding the step in the same way.
    ''' </summary>
    Private Sub cmd_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Left.Click
        CancelDraw = True
        Dim val As Single = NudgeUpDown.Value
        For Each row As DataGridViewRow In dataPoints.Rows
            If row.Cells(0).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(0).Value) Then
                row.Cells(0).Value = Format((row.Cells(0).Value - val), "0.##")
            End If
        Next
        CancelDraw = False
        DrawPolygon()
    End Sub

    Private Sub cmd_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Right.Click
        CancelDraw = True
        Dim val As Single = NudgeUpDown.Value
        For Each row As DataGridViewRow In dataPoints.Rows
            If row.Cells(0).Value IsNot Nothing AndAlso _
           IsNumeric(row.Cells(0).Value) Then
                row.Cells(0).Value = Format((row.Cells(0).Value + val), "0.##")
            End If
        Next
        CancelDraw = False
        DrawPolygon()
    End Sub

    Private Sub NudgeUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeUpDown.ValueChanged

    End Sub

    Private Sub tabRamp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabRamp.Click

    End Sub

    Private Sub txt_RampSpinVert_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_RampSpinVert.TextChanged

    End Sub


    ''' <summary>
    ''' The offsets and the scroll position feed the pixel mapping, so any change to them redraws
    ''' the polygon.
    ''' </summary>
    Private Sub numOffsetY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numOffsetY.ValueChanged
        DrawPolygon()
    End Sub

    Private Sub numOffsetX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numOffsetX.ValueChanged
        DrawPolygon()
    End Sub

    Private Sub aZoomPicBox_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles aZoomPicBox.Scroll
        DrawPolygon()
    End Sub
End Class
