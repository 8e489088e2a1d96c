' Event handlers and drawing code for a data-editing form that overlays a floor outline and wall
' outlines, entered as metre coordinates in data tables, on a zoomable background image. Grid
' edits, point insertion and deletion, image selection and painting all end in DrawPolygon, which
' converts each table row to image pixels through PixelsPerm and the offset spinners and draws on
' the picture box. The scale is set by a two-click sequence: cmdSetScale_Click sets SettingScale
' to 1 and locks the form, and PicArea_Click then collects both clicks and computes PixelsPerm.
' NodeIndex, a 1-based position into the drawn points, picks the highlighted node and the row that
' AddPointBefore and DeletePoint act on. The remaining handlers toggle input controls and fill
' lists from modal child dialogs.
Partial Public Class frm_EditData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the unit label to match the chosen activation type; only Sprinklers turns the value box
    ''' off, since that case takes no value.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Mech_ActivationType.SelectedIndexChanged
        Dim Combo As ComboBox = sender

        Select Case Combo.SelectedItem
            Case "Time"
                lab_MechUnits.Text = "Sec"
                txt_MechValues.Enabled = True
            Case "Temperature"
                lab_MechUnits.Text = "C"
                txt_MechValues.Enabled = True
            Case "Visibility"
                lab_MechUnits.Text = "m"
                txt_MechValues.Enabled = True
            Case "Sprinklers"
                lab_MechUnits.Text = "n/a"
                txt_MechValues.Enabled = False
        End Select
    End Sub

    Private Sub cmd_DeleteFire_Click(sender As Object, e As EventArgs) Handles cmd_DeleteFire.Click
        Dim Button As Button
        Dim i As Integer

        ' SelectedIndex is -1 when nothing is selected, so the click then does nothing.
        i = lst_ZoneHRR.SelectedIndex
        If i > -1 Then
            lst_ZoneHRR.Items.RemoveAt(i)
        End If

        Button = sender
    End Sub

    Private Sub chk_FireGrowth_CheckedChanged(sender As Object, e As EventArgs) Handles chk_FireGrowth.CheckedChanged
        Dim Check As CheckBox = sender
        cmb_FireGrowth.Enabled = Check.Checked
    End Sub

    Private Sub chk_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Manual.CheckedChanged
        Dim chk As CheckBox = sender
        txt_Seconds.Enabled = chk.Checked
        Label29.Enabled = chk.Checked
    End Sub

    Private Sub rad_Window_CheckedChanged(sender As Object, e As EventArgs) Handles rad_Window.CheckedChanged
        Dim rad As RadioButton = sender

        ' A window vent takes a soffit height and the window-only options; any other vent type
        ' takes an inlet area instead, so each branch enables one group and disables the other.
        If rad.Checked = True Then
            'Area Enabled
            Me.Label105.Enabled = False
            Me.txt_InletArea.Enabled = False
            'Soffit height
            Me.Label103.Enabled = True
            Me.txt_VentHeight.Enabled = True
            Me.Label104.Enabled = True
            Me.panWindowOnly.Enabled = True
        Else
            Label105.Enabled = True
            Me.txt_InletArea.Enabled = True
            Me.Label103.Enabled = False
            Me.txt_VentHeight.Enabled = False
            Me.Label104.Enabled = False
            Me.panWindowOnly.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' When checked, the fire area fields are disabled because they are not needed.
    ''' </summary>
    Private Sub Chk_UseArea_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_UseArea.CheckedChanged
        Dim Check As CheckBox = sender
        Label17.Enabled = Not Check.Checked
        txt_AreaOfFire.Enabled = Not Check.Checked
        Label24.Enabled = Not Check.Checked
    End Sub

    Private Sub cmd_AddVent_Click(sender As Object, e As EventArgs) Handles cmd_AddVent.Click
        ' The dialog is modal; its result is added to the list only on OK, and it is disposed
        ' either way.
        Dim frmEditvents As New frm_EditVents(Options, TextBox, Me)
        frmEditvents.ShowDialog()
        If frmEditvents.DialogResult = Windows.Forms.DialogResult.OK Then
            lst_ZoneVentilation.Items.Add(frmEditvents.VentTo)
        End If
        frmEditvents.Dispose()
        frmEditvents = Nothing
    End Sub

    Private Sub cmd_DeleteVent_Click(sender As Object, e As EventArgs) Handles cmd_DeleteVent.Click
        Dim i As Integer

        i = lst_ZoneVentilation.SelectedIndex
        If i <= -1 Then Exit Sub
        lst_ZoneVentilation.Items.RemoveAt(i)
    End Sub
    ''' <summary>
    ''' Same modal pattern as the vent dialogs, but the dialog's ExitTo value goes into the stair
    ''' exit list.
    ''' </summary>
    Private Sub cmdAdd2_Click(sender As Object, e As EventArgs) Handles cmdAdd2.Click
        Dim frmEditExits As frm_EditExits
        frmEditExits = New frm_EditExits(Options, TextBox, Me)
        frmEditExits.ShowDialog()
        If frmEditExits.DialogResult = Windows.Forms.DialogResult.OK Then
            lst_StairExits.Items.Add(frmEditExits.ExitTo)
        End If
        frmEditExits.Dispose()
        frmEditExits = Nothing
    End Sub
    Private Sub cmdDelete2_Click(sender As Object, e As EventArgs) Handles cmdDelete2.Click
        Dim i As Integer

        i = lst_StairExits.SelectedIndex
        If i <= -1 Then Exit Sub
        lst_StairExits.Items.RemoveAt(i)
    End Sub
    Private Sub cmd_AddStairVent_Click(sender As Object, e As EventArgs) Handles cmd_AddStairVent.Click
        Dim frmEditvents As frm_EditVents
        frmEditvents = New frm_EditVents(Options, TextBox, Me)
        frmEditvents.ShowDialog()
        If frmEditvents.DialogResult = Windows.Forms.DialogResult.OK Then
            lst_StairVentilation.Items.Add(frmEditvents.VentTo)
        End If
        frmEditvents.Dispose()
        frmEditvents = Nothing
    End Sub


    Private Sub cmd_DeleteStairVent_Click(sender As Object, e As EventArgs) Handles cmd_DeleteStairVent.Click
        Dim i As Integer

        i = lst_StairVentilation.SelectedIndex
        If i <= -1 Then Exit Sub
        lst_StairVentilation.Items.RemoveAt(i)
    End Sub
    Private Sub cmdAdd3_Click(sender As Object, e As EventArgs) Handles cmdAdd3.Click

        Dim frmEditExits As frm_EditExits
        frmEditExits = New frm_EditExits(Options, TextBox, Me)
        frmEditExits.ShowDialog()
        If frmEditExits.DialogResult = Windows.Forms.DialogResult.OK Then
            lst_LiftExits.Items.Add(frmEditExits.ExitTo)
        End If
        frmEditExits.Dispose()
        frmEditExits = Nothing

    End Sub
    Private Sub cmdDelete3_Click(sender As Object, e As EventArgs) Handles cmdDelete3.Click
        Dim i As Integer

        i = lst_LiftExits.SelectedIndex
        If i <= -1 Then Exit Sub
        lst_LiftExits.Items.RemoveAt(i)
    End Sub

    Private Sub cmd_AddLiftVent_Click(sender As Object, e As EventArgs) Handles cmd_AddLiftVent.Click
        Dim frmEditvents As frm_EditVents
        frmEditvents = New frm_EditVents(Options, TextBox, Me)
        frmEditvents.ShowDialog()
        If frmEditvents.DialogResult = Windows.Forms.DialogResult.OK Then
            lst_LiftVentilation.Items.Add(frmEditvents.VentTo)
        End If
        frmEditvents.Dispose()
        frmEditvents = Nothing
    End Sub

    Private Sub cmd_DeleteLiftVent_Click(sender As Object, e As EventArgs) Handles cmd_DeleteLiftVent.Click
        Dim i As Integer

        i = lst_LiftVentilation.SelectedIndex
        If i <= -1 Then Exit Sub
        lst_LiftVentilation.Items.RemoveAt(i)
    End Sub

    Private Sub cmb_FileLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_FileLocation.SelectedIndexChanged

        Dim combo As ComboBox
        combo = sender
        ' Only the "(Browse)" entry opens a file dialog; other selections leave the current image
        ' as is.
        If combo.SelectedItem = "(Browse)" Then
            Dim FileDialog As New OpenFileDialog
            With FileDialog
                .InitialDirectory = combo.SelectedText
                .Multiselect = False
                .ShowDialog()
            End With
            ' A cancelled dialog gives an empty FileName, so no image loads but item 0 is still
            ' reselected below.
            txtFilePath = FileDialog.FileName
            ' If the image fails to load, the exception is swallowed and the previous AreaImage
            ' and path stay.
            Try
                If txtFilePath <> "" Then
                    AreaImage = Image.FromFile(txtFilePath)
                    ' The chosen path replaces item 0 and becomes the selection. This raises the
                    ' event again, but the new item is not "(Browse)", so it does not repeat.
                    combo.Items(0) = txtFilePath
                    ' Clearing the picture box image lets DrawPolygon assign the new AreaImage,
                    ' because it only sets the image when the box has none.
                    aZoomPicBox.Image = Nothing
                End If
            Catch ex As Exception
            End Try
            combo.SelectedIndex = 0
            FileDialog = Nothing
            DrawPolygon()
        End If
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Base painting runs first, then the overlay is drawn again, so it comes back after any
        ' repaint of the form.
        MyBase.OnPaint(e)
        'Call drawing code below
        DrawPolygon()
    End Sub

    ''' <summary>
    ''' Draws through CreateGraphics rather than the paint pipeline. The Refresh below wipes the
    ''' previous overlay, and everything is then drawn again from the tables. Any exception is
    ''' caught and written to the debug output.
    ''' </summary>
    Public Sub DrawPolygon()
        If CancelDraw = True Then Exit Sub
        Try
            Dim g As Drawing.Graphics
            aZoomPicBox.Refresh()
            ' Widths are divided by zoom because the graphics transform multiplies them back. At
            ' zoom 2 the width is 2.5 units, about 5 screen pixels. Above zoom 5 the floor of 1
            ' takes over and lines get thicker on screen.
            Dim pnRedLine As New Pen(Color.Red, Math.Max(5 / aZoomPicBox.Zoom, 1))
            Dim pnBlueLine = New Pen(Color.Blue, Math.Max(5 / aZoomPicBox.Zoom, 1))
            Dim pnEnclosure As New Pen(Color.Red, 2)
            Dim pnantiRedLine As New Pen(Color.DarkGoldenrod, Math.Max(5 / aZoomPicBox.Zoom, 1))

            If Not AreaImage Is Nothing Then
                If aZoomPicBox.Image Is Nothing Then
                    aZoomPicBox.Image = AreaImage
                End If
            Else
                aZoomPicBox.CreateGraphics.Clear(Color.White)
            End If

            g = aZoomPicBox.CreateGraphics


            'Find Polygon Points
            Dim myPoints As New List(Of PointF)
            For Each row As System.Data.DataRow In DataPointsFloor.Rows
                ' Rows whose first two cells are not numeric, such as a blank row from cmd_add,
                ' are skipped. That lets a partly typed point sit in the table without breaking
                ' the outline.
                If row(0) IsNot Nothing AndAlso IsNumeric(row(0)) AndAlso _
                       row(1) IsNot Nothing AndAlso IsNumeric(row(1)) Then
                    myPoints.Add(New PointF(row(0), row(1)))
                End If
            Next
            Dim PolygonPoints As New List(Of PointF)
            For Each item In myPoints
                Dim ThePoint As PointF
                ThePoint = New PointF
                ' Metres become image pixels. Y is negated so positive Y points up on screen. With
                ' PixelsPerm 100 and offsets (50, 400), the point (1 m, 2 m) lands at pixel (150,
                ' 200).
                ThePoint.X = CSng(numOffsetX.Value) + (item.X * PixelsPerm)
                ThePoint.Y = CSng(numOffsetY.Value) + (-item.Y * PixelsPerm)
                PolygonPoints.Add(ThePoint)
            Next


            'Transform the graphis object
            With aZoomPicBox
                ' The matrix scales by zoom. Translate prepends by default, so the scroll offset
                ' is applied before scaling; dividing it by zoom makes the final screen shift
                ' equal the scroll position.
                Dim transform As New Drawing2D.Matrix(._zoom, 0, 0, ._zoom, 0, 0)
                transform.Translate(.AutoScrollPosition.X / ._zoom, _
                .AutoScrollPosition.Y / ._zoom)
                g.Transform = transform
                g.InterpolationMode = Drawing2D.InterpolationMode.High

            End With

            'Draw Area polygon points
            If PolygonPoints.Count > 1 Then
                ' The floor outline is drawn closed with DrawPolygon. Wall outlines further down
                ' use DrawLines and stay open.
                g.DrawPolygon(pnBlueLine, PolygonPoints.OfType(Of PointF).ToArray)
            End If
            Dim indexCount As Integer = 1
            For Each itm As PointF In PolygonPoints
                ' Node markers show only in floor mode. indexCount advances only for non-empty
                ' points, so a point exactly at (0,0) in pixels gets no marker and is not counted.
                ' The 1-based count is matched against NodeIndex to pick the red marker.
                If Not itm.IsEmpty And rad_wall.Checked = False Then
                    Dim Rect As New Rectangle(itm.X - (Math.Max(5 / aZoomPicBox.Zoom, 1) / 2),
                                            itm.Y - (Math.Max(5 / aZoomPicBox.Zoom, 1) / 2),
                                            Math.Max(5 / aZoomPicBox.Zoom, 1), Math.Max(5 / aZoomPicBox.Zoom, 1))
                    If indexCount = NodeIndex Then
                        g.DrawRectangle(pnRedLine, Rect)
                    Else
                        g.DrawRectangle(pnantiRedLine, Rect)
                    End If
                    indexCount += 1
                End If
            Next

            If PolygonPoints.Count > 1 And rad_wall.Checked = False Then
                Dim aPen As New Pen(Color.Red, 2)
                aPen.DashStyle = Drawing2D.DashStyle.Dash
                ' EnclosurePoints sorts PolygonPoints in place. That is why the outline and
                ' markers are drawn before this call.
                Dim Pt As PointF() = EnclosurePoints(PolygonPoints)
                Dim originX, originY As Single
                ' Pt(1) is the corner with minimum X and maximum screen Y, which is the
                ' lowest-left corner in metres. Continuing the example with corners from (1,2) to
                ' (4,5) m: originX = (50-150)/100 = -1 and originY = (400-200)/100 = 2, so the
                ' label shows x = 1, y = 2.
                originX = (CSng(numOffsetX.Value) - Pt(1).X) / PixelsPerm
                originY = (CSng(numOffsetY.Value) - Pt(1).Y) / PixelsPerm
                g.DrawPolygon(aPen, Pt)
                g.DrawString("Origin (x = " + Format(-originX, "#.##") + "m, y = " + Format(originY, "#.##") + "m)", New Font("Ariel", 10), Brushes.DarkGreen, Pt(1).X - 10, Pt(1).Y + 5)
                txt_Origin.Text = Format(-originX, "#.##") + ":" + Format(originY, "#.##")
            End If


            'Draw Wall Polygons
            Dim count As Integer = 0
            ' Walls are numbered from 1 in table order. Only the wall whose number equals
            ' num_WallNumber gets node markers and a bounding box, and only in wall mode.
            For Each Table As System.Data.DataTable In DataPointsWalls
                count += 1

                ' The same lists are reused for every wall, so they are cleared first to stop
                ' earlier points carrying over.
                PolygonPoints.Clear()
                myPoints.Clear()
                For Each row As System.Data.DataRow In Table.Rows
                    If row(0) IsNot Nothing AndAlso IsNumeric(row(0)) AndAlso _
                           row(1) IsNot Nothing AndAlso IsNumeric(row(1)) Then
                        myPoints.Add(New PointF(row(0), row(1)))
                    End If
                Next
                For Each item In myPoints
                    Dim ThePoint As New PointF
                    ThePoint.X = CSng(numOffsetX.Value) + (item.X * PixelsPerm)
                    ThePoint.Y = CSng(numOffsetY.Value) + (-item.Y * PixelsPerm)
                    PolygonPoints.Add(ThePoint)
                Next

                If PolygonPoints.Count > 1 Then
                    g.DrawLines(pnEnclosure, PolygonPoints.OfType(Of PointF).ToArray)
                End If


                If count = num_WallNumber.Value And rad_wall.Checked = True Then
                    indexCount = 1
                    For Each itm As PointF In PolygonPoints
                        If Not itm.IsEmpty Then
                            Dim Rect As New Rectangle(itm.X - (Math.Max(5 / aZoomPicBox.Zoom, 1) / 2),
                                                    itm.Y - (Math.Max(5 / aZoomPicBox.Zoom, 1) / 2),
                                                    Math.Max(5 / aZoomPicBox.Zoom, 1), Math.Max(5 / aZoomPicBox.Zoom, 1))
                            If indexCount = NodeIndex Then
                                g.DrawRectangle(pnRedLine, Rect)
                            Else
                                g.DrawRectangle(pnantiRedLine, Rect)
                            End If
                            indexCount += 1
                        End If
                    Next

                    If PolygonPoints.Count > 1 Then
                        Dim aPen As New Pen(Color.Red, 2)
                        aPen.DashStyle = Drawing2D.DashStyle.Dash
                        Dim Pt As PointF() = EnclosurePoints(PolygonPoints)
                        Dim originX, originY As Single
                        originX = (CSng(numOffsetX.Value) - Pt(1).X) / PixelsPerm
                        originY = (CSng(numOffsetY.Value) - Pt(1).Y) / PixelsPerm
                        g.DrawPolygon(aPen, Pt)
                        g.DrawString("Origin (x = " + Format(-originX, "#.##") + "m, y = " + Format(originY, "#.##") + "m)", New Font("Ariel", 10), Brushes.DarkGreen, Pt(1).X - 10, Pt(1).Y + 5)
                        txt_Origin.Text = Format(-originX, "#.##") + "*" + Format(originY, "#.##")
                    End If
                End If
            Next

            g.Dispose()
            pnBlueLine.Dispose()
            pnRedLine.Dispose()
            pnEnclosure.Dispose()
            pnantiRedLine.Dispose()
        Catch ex As Exception
            Debug.Print(ex.Message & " " & ex.Source)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the axis-aligned bounding rectangle as four corners: (minX,minY), (minX,maxY),
    ''' (maxX,maxY), (maxX,minY). It reorders the caller's list as a side effect. An empty list
    ''' would throw on index 0, but callers only pass lists with more than one point.
    ''' </summary>
    Private Function EnclosurePoints(ByVal PolygonPoints As List(Of PointF)) As PointF()
        Dim Corners As New List(Of PointF)
        PolygonPoints.Sort(AddressOf SortX)
        Dim X1, X2, Y1, Y2 As Single
        X1 = PolygonPoints(0).X
        X2 = PolygonPoints(PolygonPoints.Count - 1).X
        PolygonPoints.Sort(AddressOf SortY)
        Y1 = PolygonPoints(0).Y
        Y2 = PolygonPoints(PolygonPoints.Count - 1).Y
        Corners.Add(New PointF(X1, Y1))
        Corners.Add(New PointF(X1, Y2))
        Corners.Add(New PointF(X2, Y2))
        Corners.Add(New PointF(X2, Y1))

        Return Corners.ToArray
    End Function

    ''' <summary>
    ''' Ascending comparison on X for List.Sort. If neither comparison holds, as with NaN, the
    ''' function returns the default 0.
    ''' </summary>
    Private Function SortX(ByVal A As PointF, ByVal B As PointF) As Integer
        If A.X = B.X Then
            Return 0

        ElseIf A.X > B.X Then
            Return 1

        ElseIf A.X < B.X Then
            Return -1
        End If
    End Function
    Private Function SortY(ByVal A As PointF, ByVal B As PointF) As Integer
        If A.Y = B.Y Then
            Return 0

        ElseIf A.Y > B.Y Then
            Return 1

        ElseIf A.Y < B.Y Then
            Return -1
        End If
    End Function

    Private Sub dataPoints_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dataPoints.CellEndEdit
        DrawPolygon()
    End Sub

    Private Sub dataPoints_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dataPoints.CellValueChanged
        ' Loading suppresses redraws while the grid is being filled, so the form does not redraw
        ' once per cell.
        If Loading = True Then Exit Sub
        DrawPolygon()
    End Sub


    ''' <summary>
    ''' Inserts the midpoint of the edge leading into the selected node, placing it before that
    ''' node. If NodeIndex is 1, the edge used is the closing edge from the last row to the first.
    ''' Example: rows (0,0),(4,0),(4,2) with NodeIndex 2 insert (2,0) at row 1. Errors, such as
    ''' NodeIndex 0 giving row -2, are swallowed and nothing is inserted.
    ''' </summary>
    Public Sub AddPointBefore(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim PointsTable As System.Data.DataTable

        PointsTable = dataPoints.DataSource
        Dim RowIndex As Integer
        Dim rows As DataRowCollection

        Try
            rows = PointsTable.Rows
            RowIndex = NodeIndex - 1
            Dim dRow As DataRow
            Dim aRow1 As DataRow
            Dim aRow2 As DataRow
            Dim X As Integer
            dRow = PointsTable.NewRow
            Select Case RowIndex
                Case 0
                    aRow1 = PointsTable.Rows(0)
                    aRow2 = PointsTable.Rows(PointsTable.Rows.Count - 1)
                    For X = 0 To 1
                        ' Values are written as text rounded to two decimals with "0.##". Each
                        ' cell takes X = 0 for the x column and X = 1 for the y column.
                        dRow(X) = Format(aRow1(X) + ((aRow2(X) - aRow1(X)) / 2), "0.##")
                    Next
                Case Else
                    aRow1 = PointsTable.Rows(RowIndex - 1)
                    aRow2 = PointsTable.Rows(RowIndex)
                    For X = 0 To 1
                        dRow(X) = Format(aRow1(X) + (aRow2(X) - aRow1(X)) / 2, "0.##")
                    Next
            End Select
            PointsTable.Rows.InsertAt(dRow, RowIndex)

            rows = Nothing

            DrawPolygon()
        Catch ex As Exception
        End Try

    End Sub

    Public Sub DeletePoint(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim PointsTable As System.Data.DataTable
        PointsTable = dataPoints.DataSource
        ' NodeIndex is 1-based, so the row index is one less. Unlike the other edit handlers, this
        ' call has no Try.
        PointsTable.Rows.RemoveAt(NodeIndex - 1)
        DrawPolygon()
    End Sub

    Private Sub cmd_add_Click(sender As Object, e As EventArgs) Handles cmd_add.Click
        Try
            Dim PointsTable As System.Data.DataTable
            PointsTable = dataPoints.DataSource

            Dim dRow As DataRow
            dRow = PointsTable.NewRow
            ' A blank row goes in above the current grid row. It is ignored when drawing until
            ' both of its cells hold numbers.
            PointsTable.Rows.InsertAt(dRow, dataPoints.CurrentRow.Index)

            DrawPolygon()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Try
            ' With no current row, the exception is swallowed and nothing changes.
            dataPoints.Rows.RemoveAt(dataPoints.CurrentRow.Index)
            DrawPolygon()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicArea_Click(sender As Object, e As EventArgs) Handles aZoomPicBox.Click
        ' Static keeps the first click alive between the two separate Click events of the scale
        ' sequence.
        Static aPoints(1) As Point
        Select Case SettingScale

            Case 0
                'Nothing Selected
                Exit Sub

            Case 1
                'Selecting First Point
                aPoints(0) = MousePosition
                ' MousePosition is in screen coordinates. Their constant offset cancels in the
                ' distance, and subtracting the scroll position keeps the distance correct if the
                ' view scrolls between clicks.
                aPoints(0).X -= aZoomPicBox.AutoScrollPosition.X
                aPoints(0).Y -= aZoomPicBox.AutoScrollPosition.Y
                MsgBox("Now select second point")
                SettingScale = 2
            Case 2
                'Selecting Secong Point
                aPoints(1) = MousePosition
                aPoints(1).X -= aZoomPicBox.AutoScrollPosition.X
                aPoints(1).Y -= aZoomPicBox.AutoScrollPosition.Y
                Dim Dist As Double
                Dim strDist As String
                'Distance beteen 2 points
                Dist = Math.Pow(Math.Pow(aPoints(1).X - aPoints(0).X, 2) + Math.Pow(aPoints(1).Y - aPoints(0).Y, 2), 0.5)
                strDist = InputBox("Enter the distance between the two points (m)", "Scale calculator")
                If IsNumeric(strDist) Then
                    ' The pixel distance is divided by zoom to get the distance at zoom 1.
                    ' Example: clicks 300 px apart at zoom 2 for 3 m give 300 / (3 × 2) = 50
                    ' pix/m. Input that is not numeric falls back to 100.
                    PixelsPerm = Dist / (CDbl(strDist) * aZoomPicBox.Zoom)
                Else
                    PixelsPerm = 100
                End If
                labScale.Text = "Scale (pix/m): " + Format(PixelsPerm, "0.##pix/m")
                SettingScale = 0
                Cursor.Current = Cursors.Default
                'Enable other functions
                For Each Ctrl As Control In Me.Controls
                    Ctrl.Enabled = True
                Next
                ZoomBar.Enabled = True
                DrawPolygon()

        End Select
    End Sub


    Private Sub cmdSetScale_Click(sender As Object, e As EventArgs) Handles cmdSetScale.Click
        SettingScale = 1
        'Disable areas
        For Each Ctrl As Control In Me.Controls
            ' Every top-level control is disabled so only the image can be clicked. The container
            ' chain is then re-enabled, because a disabled parent disables its children.
            Ctrl.Enabled = False
        Next
        'Enable the floor area drawing
        panPicBoxContainer.Enabled = True
        aZoomPicBox.Parent.Parent.Parent.Enabled = True
        aZoomPicBox.Enabled = True
        ZoomBar.Enabled = False
        MsgBox("Select the first point", MsgBoxStyle.Information)
        Cursor.Current = Cursors.Cross
    End Sub


    Private Sub cmd_AddBlockageClick(sender As Object, e As EventArgs) Handles cmd_AddBlockage.Click
        Dim frmEditBlockages As frm_EditBlockages
        frmEditBlockages = New frm_EditBlockages(Options, TextBox, Me)
        frmEditBlockages.ShowDialog()
        If frmEditBlockages.DialogResult = DialogResult.OK Then
            ' The list entry combines the blockage name with the x and y typed into the dialog, as
            ' in "name(x:y)".
            lst_ZoneBlockages.Items.Add(frmEditBlockages.Blockage + "(" + frmEditBlockages.txt_x.Text + ":" + frmEditBlockages.txt_y.Text + ")")
        End If
        frmEditBlockages.Dispose()
        frmEditBlockages = Nothing
    End Sub
    Private Sub cmd_DeleteBlockageClick(sender As Object, e As EventArgs) Handles cmd_deleteBlockage.Click
        Dim i As Integer

        i = lst_ZoneBlockages.SelectedIndex
        If i <= -1 Then Exit Sub
        lst_ZoneBlockages.Items.RemoveAt(i)
    End Sub
    Private Sub PicArea_MouseClick(sender As Object, e As MouseEventArgs) Handles aZoomPicBox.MouseClick
        ' A click and a mouse press on the image both run the same node check.
        CheckMouseOverNode()
    End Sub
    Private Sub PicArea_MouseDown(sender As Object, e As MouseEventArgs) Handles aZoomPicBox.MouseDown
        CheckMouseOverNode()
    End Sub


End Class
