' Builds one input object from whichever tab is selected and hands it to LoadSurface. The OK
' handler reads that tab's controls into a new zone, area, exit, heat release rate, vent or ramp,
' makes it the only element of the matching array on a fresh TTAMAnalysis, passes it to
' LoadSurface with the tab caption, then hides the form. The Area path first runs
' SortPointsClockwise, which rewrites DataPointsFloor starting at the point nearest the origin and
' redraws the polygon. On load the form selects the tab whose caption equals EditType, hooks
' select-all-on-focus into text boxes, rebuilds the point menu and drops tab pages by application
' type.
Option Strict Off
Option Explicit On
Partial Public Class frm_EditData
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Tab captions are the dispatch keys here, so renaming a tab page silently changes which
	''' branch runs.
	''' </summary>
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		
		' When CheckData returns False nothing is built and the form stays open for correction.
		If CheckData = False Then Exit Sub
        ' A fresh analysis is made on every click and holds only the single object built below, so
        ' LoadSurface never sees earlier entries through it.
        Dim Analysis As New TTAMAnalysis(Options)

        ' Captions must match exactly, including the space in "Ramp/ Escalator"; if none matches,
        ' the empty analysis still goes to LoadSurface.
        Select Case Me.tabInputData.SelectedTab.Text
            Case "Floor"

                'Create a new zone
                Dim z As New Zones(Options, True, False)
                With z
                    .Type = Zones.ZoneType.Floor
                    .MyArea_Ref = Me.txt_ZoneArea.Text
                    ' Option Strict is Off, so if Height is numeric the box text is converted at
                    ' this assignment and non-numeric text raises a conversion error at runtime.
                    .Height = txt_ZoneHeight.Text
                    .Position.X = txt_ZoneX.Text
                    .Position.Y = txt_ZoneY.Text
                    .Position.Z = txt_ZoneZ.Text
                    .InitialPopulation = txt_ZonePopulation.Text
                    .Density = txt_ZoneDensity.Text
                    .t_preDist = cmb_PreMovementTime.Text
                    .WalkingSpeedDist = cmb_WalkingSpeed.Text
                    .FireAffected = Rad_FireAffected_True.Checked
                    .hasDetector = chk_detector.Checked
                    .AllocatedExit = cmb_AllocateExits_Floor.Text
                    .Visible = rad_VisibleTrue.Checked
                    .FeederZone = rad_FeederTrue.Checked

                    'Add the HRR
                    If Me.lst_ZoneHRR.Items.Count > 0 Then .MyHRR_Ref = Me.lst_ZoneHRR.Items(0) Else .MyHRR_Ref = ""
                    'Add the vents
                    For Each li As String In lst_ZoneVentilation.Items

                        .MyVents_Ref.Add(li)
                    Next
                    'Add the Blockages
                    For Each li As String In lst_ZoneBlockages.Items

                        .MyBlockages_Ref.Add(li)
                    Next


                    .Name = txt_ZoneName.Text

                End With
                Analysis.AllZones = New Zones() {z}

            Case "Area"
                'Update the area tab
                Me.rad_Floor.Checked = True
                ' SortPointsClockwise rewrites DataPointsFloor from the points grid, so the loop
                ' below reads the rotated order it produces.
                Me.SortPointsClockwise(False)
                Dim Area As New Areas
                With Area
                    .Name = Me.txt_AreaName.Text
                    .PicturePath = Me.cmb_FileLocation.Text
                    .Scale = PixelsPerm

                    ' CInt rounds the up-down value to the nearest integer, with halves going to
                    ' the even neighbour, so 2.5 becomes 2.
                    .OffsetX = CInt(Me.numOffsetX.Value)
                    .OffsetY = CInt(Me.numOffsetY.Value)
                    'Create the points
                    For Each dr As DataRow In DataPointsFloor.Rows
                        ' Rows are kept only when both cells are non-null and numeric; a row with
                        ' "5" and an empty second cell is dropped.
                        If dr.Item(0) Is System.DBNull.Value = False AndAlso IsNumeric(dr.Item(0)) Then
                            If dr.Item(1) Is System.DBNull.Value = False AndAlso IsNumeric(dr.Item(1)) Then
                                .Coordinates.Add(New Areas.Coordinate(dr.Item(0), dr.Item(1)))
                            End If
                        End If
                    Next

                    'Create the walls points
                    ReDim .WallCoordinates(DataPointsWalls.Count - 1)
                    Dim i As Integer = 0
                    ' i keeps each wall list in the same position as its source table, even when
                    ' every row in a table is skipped and the list stays empty.
                    For Each dt As DataTable In DataPointsWalls
                        .WallCoordinates(i) = New List(Of Areas.Coordinate)
                        For Each dr As DataRow In dt.Rows
                            If dr.Item(0) Is System.DBNull.Value = False AndAlso IsNumeric(dr.Item(0)) Then
                                If dr.Item(1) Is System.DBNull.Value = False AndAlso IsNumeric(dr.Item(1)) Then
                                    .WallCoordinates(i).Add(New Areas.Coordinate(dr.Item(0), dr.Item(1)))
                                End If
                            End If
                        Next
                        i += 1
                    Next

                End With


                'Add  to collection
                Analysis.AllAreas = New Areas() {Area}

            Case "Stair"
                Dim z As New Zones(Options, True, False)

                With z
                    .Type = Zones.ZoneType.Lift
                    .Length = txt_StairLength.Text
                    .Width = txt_StairWidth.Text
                    .Height = txt_StairHeight.Text
                    .TreadWidth = txtTreadWidth.Text
                    .Landings = txt_FloorsServed.Text
                    .DirectionDown = radDown.Checked
                    .Position.X = txt_StairX.Text
                    .Position.Y = txt_StairY.Text
                    .Position.Z = txt_StairZ.Text


                    ' Exit and vent names are stored as reference strings in list order.
                    For Each li As String In Me.lst_StairExits.Items

                        .MyExits_Ref.Add(li)
                    Next
                    'Add the vents
                    For Each li As String In Me.lst_StairVentilation.Items

                        .MyVents_Ref.Add(li)
                    Next

                    .InitialPopulation = txt_StairPopulation.Text
                    .Density = txt_StairDensity.Text

                    ' Bottom maps to South, left to West, top to North, right to East; with no
                    ' radio checked the direction keeps the value set by the Zones constructor.
                    If rad_StairBottom.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.South
                    ElseIf rad_StairLeft.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.West
                    ElseIf rad_StairTop.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.North
                    ElseIf rad_StairRight.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.East
                    End If

                    .Name = txt_StairName.Text

                End With

        
                Analysis.AllZones = New Zones() {z}


            Case "Lift"

                'Create a new zone
                Dim z As New Zones(Options, True, False)
                With z

                    .Type = Zones.ZoneType.LiftShaft
                    .Length = txt_LiftLength.Text
                    .Width = txt_LiftWidth.Text
                    .Height = txt_LiftHeight.Text
                    .TreadWidth = txtTreadWidth.Text

                    .Position.X = txt_LiftX.Text
                    .Position.Y = txt_LiftY.Text
                    .Position.Z = txt_LiftZ.Text


                    For Each li As String In Me.lst_LiftExits.Items

                        .MyExits_Ref.Add(li)
                    Next
                    'Add the vents
                    For Each li As String In Me.lst_LiftVentilation.Items

                        .MyVents_Ref.Add(li)
                    Next


                    .Name = txt_LiftName.Text
                    If rad_LiftBottom.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.South
                    ElseIf rad_LiftLeft.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.West
                    ElseIf rad_LiftTop.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.North
                    ElseIf rad_LiftRight.Checked = True Then
                        .ExitToStairLiftDirection = Zones.Direction.East
                    End If

                    ' The lift timing and speed values go onto the zone's Lift sub-object rather
                    ' than onto the zone itself.
                    .Lift.MaxTimeWaiting = txt_LiftMaxWaitingTime.Text
                    .Lift.Speed = txt_LiftSpeed.Text
                    .Lift.TimeDoorsOpen = txt_LiftTimeDoorsOpen.Text
                    .Lift.TimeToMaxSpeed = txt_LiftTimeToMaxSpeed.Text

                End With

                'Add  to collection
                Analysis.AllZones = New Zones() {z}

            Case "Exit"
                'Create a new zone
                Dim NewExit As New Exits(Options, Nothing, Analysis)
                With NewExit
                    .Name = Me.txt_ExitName.Text
                    .Width = Me.txt_ExitWidth.Text
                    ' Door and stair need their radio checked; any other state, including none
                    ' checked, falls through to corridor.
                    If RadDoor.Checked = True Then
                        .ExitType = Exits.Type.Door
                    ElseIf radStair.Checked = True Then
                        .ExitType = Exits.Type.Stair
                    Else
                        .ExitType = Exits.Type.Corridor
                    End If

                    .ProbablityVent = txt_VentProb.Text
                    .AllocationType = txt_AllocationType.Text
                    .ExitToAllocate = cmb_AllocateExits_Exit.Text
                    ' Start, on and off times come from three separate boxes and fill the exit's
                    ' OnOff settings.
                    .OnOff.Start = Me.txt_ExitStart.Text
                    .OnOff.On_ = Me.txt_ExitDuration.Text
                    .OnOff.Off = Me.txt_ExitOff.Text
                    .AlwaysTake = chk_AlwaysTake.Checked

                End With

                'Add  to collection
                Analysis.AllExits = New Exits() {NewExit}


            Case "Heat Release Rate"

                Dim NewHRR As New HRRS(Options, Nothing)

                With NewHRR
                    .m2_Max = Me.txt_AreaOfFire.Text
                    .Q_UnitArea = Me.txt_HHRPerArea.Text
                    .UseZoneArea = Me.Chk_UseArea.Checked

                    .Growing = chk_FireGrowth.Checked

                    .Alpha_Text = Me.cmb_FireGrowth.Text
                    ' These are three independent tests; if the selected item matches none of
                    ' them, ActivationType keeps its default.
                    If Me.cmb_HRR_ActivationType.SelectedItem = "Time" Then .ActivationType = HRRS.When_.Time
                    If Me.cmb_HRR_ActivationType.SelectedItem = "Temperature" Then .ActivationType = HRRS.When_.Temperature
                    If Me.cmb_HRR_ActivationType.SelectedItem = "Visibility" Then .ActivationType = HRRS.When_.Visibility

                    .ActivationValue = Me.txt_HRR_Value.Text

                    .Manual_Flashover = chk_Manual.Checked
                    .Manual_FlashTime_Sec = txt_Seconds.Text
                    .kg_m2 = txt_FuelLoad.Text
                    .kJ_kg = txt_Calorific.Text

                    .Spk.Availible = chk_Sprinklers.Checked
                    .Spk.DropLayer = chkDropLayer.Checked
                    .Spk.C_activation = txt_ActivationTemp.Text
                    .Spk.RTI = txt_RTI.Text
                    .Spk.m_Vert = Me.txt_Vertical.Text
                    .Spk.m_Hori = txt_Horizontal.Text
                    .Spk.LimitSmkTemp = chk_LimitTemp.Checked
                    .Spk.C_smk = txt_MaxSmokeTemp.Text
                    .Spk.LimitHRR = chk_LimitHRR.Checked


                    .FilePath = cmb_FilePath.SelectedItem

                    .UserData = rad_User.Checked
                    .DiscountExitDistance = txt_DiscountExitDist.Text
                    .Name = Me.txt_HRRName.Text

                End With

                Analysis.AllHRRs = New HRRS() {NewHRR}


            Case "Ventilation"
                Dim NewVent As New Vents(Options, True)
                With NewVent
                    .Nat.IsAvailable = chk_Natural.Checked
                    .Nat.m2_vent = txt_VentArea.Text
                    .Nat.m2_Inlet = txt_InletArea.Text
                    .Nat.Coefficient = txt_VentCoefficient.Text
                    .Nat.Window = rad_Window.Checked
                    .Nat.m_Height = txt_VentHeight.Text
                    .Nat.m_Soffit = txt_VentSoffit.Text
                    .Nat.Adherred = chk_PlumeAdherred.Checked

                    ' The list position is stored rather than the text, so the item order in
                    ' cmbPlumeType must line up with the plume type values; with nothing selected
                    ' this is -1.
                    .Nat.PlumeType = cmbPlumeType.SelectedIndex
                    .Nat.ChannellingScreenWidth = txt_ChannellingWidth.Text


                    .Nat.BalDepth = Me.txt_balDepth.Text
                    .Nat.BalHeight = Me.txt_balHeight.Text


                    ' Same pattern as the HRR tab, with a fourth choice that ties activation to
                    ' sprinklers.
                    If cmb_Nat_ActivationType.SelectedItem = "Time" Then .Nat.ActivationType = Vents.When_.Time
                    If cmb_Nat_ActivationType.SelectedItem = "Temperature" Then .Nat.ActivationType = Vents.When_.Temperature
                    If cmb_Nat_ActivationType.SelectedItem = "Visibility" Then .Nat.ActivationType = Vents.When_.Visibility
                    If cmb_Nat_ActivationType.SelectedItem = "Sprinklers" Then .Nat.ActivationType = Vents.When_.Sprinkers

                    .Nat.ActivationValue = txt_NaturalValue.Text

                    With NewVent
                        .Mech.IsAvailable = Chk_Mechanical.Checked
                        .Mech.m3s_vent = txt_Extract.Text
                        .Mech.m_Height = txt_Height.Text
                        .Mech.NumperOfExtractPoints = txt_ExtractPoints.Text
                        If cmb_Mech_ActivationType.SelectedItem = "Time" Then .Mech.ActivationType = Vents.When_.Time
                        If cmb_Mech_ActivationType.SelectedItem = "Temperature" Then .Mech.ActivationType = Vents.When_.Temperature
                        If cmb_Mech_ActivationType.SelectedItem = "Visibility" Then .Mech.ActivationType = Vents.When_.Visibility
                        If cmb_Mech_ActivationType.SelectedItem = "Sprinklers" Then .Mech.ActivationType = Vents.When_.Sprinkers
                        .Mech.ActivationValue = txt_MechValues.Text
                    End With

                    .Name = txt_VentName.Text

                End With

                'Add  to collection
                Analysis.AllVents = New Vents() {NewVent}

            Case "Ramp/ Escalator"

                'Create a new zone
                Dim z As New Zones(Options, True, False)
                With z

                    .Type = Zones.ZoneType.Escalator
                    .Length = txt_RampLength.Text
                    .Width = txt_RampWidth.Text
                    .Height = txt_RampHeight.Text
                    .TreadWidth = txt_RampTreadWidth.Text


                    .Position.X = txt_RampX.Text
                    .Position.Y = txt_RampY.Text
                    .Position.Z = txt_RampZ.Text

                    .SpinHorz = txt_RampSpinHor.Text
                    .SpinVert = txt_RampSpinVert.Text

                    .Loops = txt_Loops.Text

                    ' The ramp's single exit reference joins the two combo texts with a colon, so
                    ' "E1" and "E2" give "E1:E2".
                    .MyExits_Ref.Add(cmb_RampExit.Text & ":" & cmb_RampExitTo.Text)

                    .Name = txt_RampName.Text
                    .RampSpeed = txt_RampSpeed.Text

                End With

                'Add  to collection
                Analysis.AllRamps = New Zones() {z}

        End Select


        ' The tab caption is passed along so LoadSurface can tell which kind of object the
        ' analysis carries.
        LoadSurface(Analysis, Me.tabInputData.SelectedTab.Text)

		' Hiding rather than closing keeps the form instance and its control values available for
		' the next edit.
		Me.Hide()
		
	End Sub
	
	
	''' <summary>
	''' Rebuilds DataPointsFloor from the points grid as a rotation of the grid order that begins at
	''' the point nearest the origin, optionally after reversing the order, then redraws.
	''' </summary>
	Private Sub SortPointsClockwise(ByVal Reverse As Boolean)
		Dim GridPoints As New List(Of PointF)
		Dim PointsByDistance As New List(Of Points)
		
        ' Same filter as the Area branch: a row counts only when both cells are non-null and
        ' numeric.
        For Each DR As DataGridViewRow In Me.dataPoints.Rows
			If DR.Cells(0).Value Is System.DBNull.Value = False AndAlso IsNumeric(DR.Cells(0).Value) Then
				If DR.Cells(1).Value Is System.DBNull.Value = False AndAlso IsNumeric(DR.Cells(1).Value) Then
					GridPoints.Add(New PointF(DR.Cells(0).Value, DR.Cells(1).Value))
					' Each entry remembers its position in GridPoints so that, after sorting by
					' distance, the nearest point can be found in grid order.
					PointsByDistance.Add(New Points(New PointF(DR.Cells(0).Value, DR.Cells(1).Value), GridPoints.Count - 1))
				End If
			End If
			
		Next 
		
		If Reverse Then GridPoints.Reverse()
		
		' Only PointsByDistance is sorted. GridPoints keeps grid order, so the sort picks the start point but does not
		' reorder the rest.
		PointsByDistance.Sort(New Comparison(Of Points)(AddressOf SortOrgin))
		
		' The table is emptied first so the rotated points replace the old rows rather than being
		' appended after them.
		DataPointsFloor.Rows.Clear()
		With Me.DataPointsFloor
			
			Loading = True
			If GridPoints.Count > 0 Then
				' PointsByDistance(0).Index is the position in GridPoints, before any reversal, of the point nearest the
				' origin, and it is used as the starting position.
				Dim j As Integer = PointsByDistance(0).Index
				
				' For grid points (5,5), (1,0) and (3,4) the distances are about 7.07, 1 and 5, so
				' j starts at 1 and the rows come out as (1,0), (3,4), (5,5).
				For i As Integer = 0 To GridPoints.Count - 1
					Dim dr As DataRow = DataPointsFloor.NewRow
					dr(0) = GridPoints(j).X
					dr(1) = GridPoints(j).Y
					j += 1
					' Wraps to the first point so the rotation visits every point exactly once.
					If j >= GridPoints.Count Then j = 0
					DataPointsFloor.Rows.Add(dr)
				Next 
			End If
			Loading = False
			
		End With
		
		' The polygon is redrawn from the reordered rows.
		DrawPolygon()
		
	End Sub
	
	
    ''' <summary>
    ''' Comparer for List.Sort that orders points by Euclidean distance from (0,0), computed in
    ''' Single precision. Equal distances return 0, and because List.Sort is not stable, points such
    ''' as (3,4) and (4,3), both at distance 5, may come out in either order.
    ''' </summary>
    Private Function SortOrgin(ByVal A As Points, ByVal B As Points) As Integer
		'to sort the points into order based on distance to origin
        Dim DistA As Single = (A.Point.X ^ 2 + A.Point.Y ^ 2) ^ 0.5
        Dim DistB As Single = (B.Point.X ^ 2 + B.Point.Y ^ 2) ^ 0.5

        If DistA = DistB Then Return 0
        If DistA > DistB Then Return 1
        If DistA < DistB Then Return -1

    End Function
	
	''' <summary>
	''' Cancel only hides the form; nothing built on this form reaches LoadSurface.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Hide()
	End Sub
	
	''' <summary>
	''' The form's Load handler.
	''' </summary>
	Sub frm_Shapes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'Sets the correct tab depending what we need
		
        For Each tp As TabPage In Me.tabInputData.TabPages
            ' If no caption equals EditType, the designer's default tab stays selected.
            If tp.Text = Me.EditType Then Me.tabInputData.SelectedTab = tp
            ' Only direct children of each tab page are scanned, so text boxes inside group boxes
            ' or panels on a page are not hooked.
            For Each T As Control In tp.Controls
                If Strings.Left(T.Name, 3) = "txt" Then
                    AddHandler T.GotFocus, AddressOf txtGotFocus
                End If
            Next
        Next

        ' Clearing first leaves the menu with exactly these two point commands.
        Me.Menu.Items.Clear()
		Menu.Items.Add("Add (before)", Nothing, AddressOf AddPointBefore)
		Menu.Items.Add("Delete", Nothing, AddressOf DeletePoint)
        ' Keeps the current horizontal position and pins the form 60 pixels from the top.
        Me.Location = New Point(Me.Location.X, 60)

        ' TTAM keeps every tab; the other application types remove the pages and panels they do
        ' not use.
        Select Case My.Application.Type
            Case mod_variables.AppType.TTAM
            Case mod_variables.AppType.TSAM
                With Me.tabInputData
                    .TabPages.Remove(Me.tabExit)
                    .TabPages.Remove(Me.tabStair)
                    .TabPages.Remove(Me.tabLift)
                End With
                Me.panEgress.Visible = False

            Case mod_variables.AppType.TSEA
                With Me.tabInputData
                    .TabPages.Remove(Me.tabHRR)
                    .TabPages.Remove(Me.tabVent)
                End With
                Me.grp_StairVents.Visible = False
                Me.grp_LiftVents.Visible = False
                Me.grp_ExitVents.Visible = False
                Me.panSmk.Visible = False
                Me.panTTAMonly.Visible = False

            ' These seven pages are removed, so only pages not named here remain for this
            ' application type.
            Case mod_variables.AppType.BuildingQRA
                With Me.tabInputData
                    .TabPages.Remove(Me.tabFloor)
                    .TabPages.Remove(Me.tabStair)
                    .TabPages.Remove(Me.tabRamp)
                    .TabPages.Remove(Me.tabLift)
                    .TabPages.Remove(Me.tabHRR)
                    .TabPages.Remove(Me.tabVent)
                    .TabPages.Remove(Me.tabExit)
                End With


        End Select


        ' Draws the polygon once the tabs are set up, so existing points show as soon as the form
        ' opens.
        DrawPolygon()
	End Sub
	
	''' <summary>
	''' Selects the whole text when a box gains focus, so typing replaces the old value; an empty
	''' box gives a selection length of 0.
	''' </summary>
	Private Sub txtGotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Dim T As TextBox = sender
		T.SelectionStart = 0
		T.SelectionLength = Len(T.Text)
		
	End Sub
End Class
