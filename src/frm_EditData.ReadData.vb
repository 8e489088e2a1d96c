' Edits one model object at a time and writes it back into the shared TextBox as a tag of the form
' "<Type = ..., key = value, ..., Name = ...>". The constructor stores the options, edit type and
' mode, then sets up the controls and a zoom picture box in code. LoadSurface takes the first item
' of the matching collection in a TTAMAnalysis and builds that tag. For a Floor, the tag takes its
' blockages, exits and vents from the form's list boxes, which the button handlers fill from child
' dialogs. Mode decides whether the tag replaces the current selection or is appended to the text,
' and the checkbox handlers keep natural and mechanical ventilation mutually exclusive.
Option Explicit On

Imports System
Imports System.Math
Imports BuildingQRARandom

Partial Public Class frm_EditData
	Inherits System.Windows.Forms.Form

	Private Menu As New ContextMenuStrip


	Public PixelsPerm As Single = 10
	Public DataPointsFloor As New DataTable
	Public DataPointsWalls As New List(Of DataTable)
	''' <summary>
	''' Created when the field is initialised, so it already exists when the constructor configures
	''' it and adds it to the panel after InitializeComponent.
	''' </summary>
	Private WithEvents aZoomPicBox As ZoomPicBox = New ZoomPicBox



	''' <summary>
	''' Options, EditType and Mode are stored before InitializeComponent runs, so any handler fired
	''' while the designer code sets up the controls can already read them.
	''' </summary>
	Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal EditType_ As String, ByVal EditMode_ As String)
		Me.Options = Options_
		Me.EditType = EditType_
		Me.Mode = EditMode_
		InitializeComponent()

		' Falls back to Floor when the designer leaves both radios unchecked, so exactly one of
		' the two starts selected.
		If rad_Floor.Checked = False And rad_wall.Checked = False Then
			rad_Floor.Checked = True
		End If
		' A blank entry is inserted at index 0 and selected, so the combo starts with no location
		' chosen instead of the first real entry.
		cmb_FileLocation.Items.Insert(0, "")
		cmb_FileLocation.SelectedIndex = 0

		' Dock Fill makes the box fill panPicBoxContainer, so the Location set below has no
		' visible effect once it is docked. Zoom 1 shows the image unscaled.
		aZoomPicBox.AutoScroll = True
		aZoomPicBox.Dock = DockStyle.Fill
		aZoomPicBox.Image = Nothing
		aZoomPicBox.InterpolationMode = Drawing2D.InterpolationMode.High
		aZoomPicBox.Location = New System.Drawing.Point(9, 10)
		aZoomPicBox.Name = "aPic"
		aZoomPicBox.Zoom = 1
		panPicBoxContainer.Controls.Add(aZoomPicBox)


	End Sub

	''' <summary>
	''' Checks only the controls placed directly on the selected tab, because Controls is not
	''' recursive, so boxes inside group boxes are skipped. The first failing box gets focus, has
	''' all its text selected and triggers a message, and the function returns False without
	''' checking the rest. IsNumeric("") is False, so a blank box also fails.
	''' </summary>
	Private Function CheckData() As Boolean
		Dim aCtrl As Control

		For Each aCtrl In Me.tabInputData.SelectedTab.Controls
			' A box is checked when its name starts with "txt" and does not end with "Name", and
			' it is not one of the three free-text boxes listed here. For example, txt_Height with
			' "abc" fails, while txt_ZoneName is never checked.
			If (Strings.Left(aCtrl.Name, 3) = "txt") And (Strings.Right(aCtrl.Name, 4) <> "Name") And _
				(aCtrl.Name <> "txt_StairExits") And (aCtrl.Name <> "txt_ZoneArea") And (aCtrl.Name <> "txt_Origin") Then

				' Implicit cast, so every control whose name passes the filter must be a TextBox,
				' or an InvalidCastException is thrown.
				Dim cTxT As TextBox = aCtrl
				If Not IsNumeric(cTxT.Text) Then
					cTxT.Focus()
					cTxT.SelectionStart = 0
					cTxT.SelectionLength = Len(cTxT.Text)
					CheckData = False
					MsgBox("Error found. Please correct highlighted text")
					Exit Function
				End If
			End If
		Next

		CheckData = True
	End Function

	''' <summary>
	''' Always serialises index 0 of the relevant collection. Type_ must equal one of the Case
	''' strings exactly. For any other value mytext stays empty, so Edit mode removes the tag from
	''' the selection and Add mode appends only two line feeds.
	''' </summary>
	Private Sub LoadSurface(ByVal Data As TTAMAnalysis, ByVal Type_ As String)
		Dim mytext As String = "", PointsText As String
		Dim TextParts() As String
		Dim aZone As Zones
		Dim aExit As String
		Dim aHRR As String
		Dim aVent As String
		Dim aBlockage As String
		Dim aArea As Areas
		Dim FloorPoint As Areas.Coordinate
		Dim WallCoordinates As List(Of Areas.Coordinate)
		Dim tmpCoordinate As Areas.Coordinate
		Dim aStair As Zones
		Dim aLift As Zones
		Dim aExits As Exits
		Dim aHRRs As HRRS
		Dim aVents As Vents
		Dim aRamp_Esc As Zones

		Select Case Type_
			Case "Floor"
				' Height, origin, population and the other scalars come from the zone, but
				' blockages, exits and vents come from the form's list boxes. What the user has
				' left in those lists is therefore what gets written.
				aZone = Data.AllZones(0)

				'build buy text
				mytext = "<Type = Floor"
				mytext = mytext & ", Area = " & aZone.MyArea_Ref
				mytext = mytext & ", Height = " & aZone.Height
				mytext = mytext & ", Origin = " & aZone.Position.X & ":" & aZone.Position.Y & ":" & aZone.Position.Z

				For Each aBlockage In lst_ZoneBlockages.Items
					mytext = mytext & ", Blockage = " & aBlockage
				Next

				' Egress fields are written only for the TSEA, TTAM and BuildingQRA application
				' types.
				If My.Application.Type = mod_variables.AppType.TSEA Or
				   My.Application.Type = mod_variables.AppType.TTAM Or
				   My.Application.Type = mod_variables.AppType.BuildingQRA Then

					For Each aExit In lst_ZoneExits.Items
						mytext = mytext & ", Exit = " & aExit
					Next
					mytext = mytext & ", Population = " & aZone.InitialPopulation
					mytext = mytext & ", Density = " & aZone.Density
					mytext = mytext & ", PreMovementTime = " & aZone.t_preDist
					mytext = mytext & ", WalkingSpeed = " & aZone.WalkingSpeedDist

					' FireAffected needs both a TTAM or BuildingQRA application and the
					' ModelFireAffected egress option turned on.
					If (My.Application.Type = mod_variables.AppType.TTAM Or
						My.Application.Type = mod_variables.AppType.BuildingQRA) _
					   AndAlso Options.Egress.ModelFireAffected Then
						mytext = mytext & ", FireAffected = " & aZone.FireAffected.ToString
					End If
					mytext = mytext & ", AllocateExit = " & aZone.AllocatedExit.ToString

					mytext = mytext & ", Detector = " & aZone.hasDetector.ToString
				End If

				' Fire fields are written only for the TSAM, TTAM and BuildingQRA types. An empty
				' HRR reference leaves out the HRR key entirely.
				If My.Application.Type = mod_variables.AppType.TSAM Or
				   My.Application.Type = mod_variables.AppType.TTAM Or
				   My.Application.Type = mod_variables.AppType.BuildingQRA Then
					If aZone.MyHRR_Ref <> "" Then
						mytext = mytext & ", HRR = " & aZone.MyHRR_Ref
					End If
					For Each aVent In lst_ZoneVentilation.Items
						mytext = mytext & ", Vent = " & aVent
					Next
				End If

				' Visible is written only when it is False, and Feeder only when it is True, so a
				' default zone adds neither key.
				If Not aZone.Visible Then mytext = mytext & ", Visible = " & aZone.Visible

				If aZone.FeederZone = True Then
					mytext = mytext & ", Feeder = " & aZone.FeederZone
				End If

				' Name is the last key in every tag type built here, just before the closing ">".
				mytext = mytext & ", Name = " & aZone.Name
				mytext = mytext & ">"
				aZone = Nothing
			Case "Area"
				aArea = Data.AllAreas(0)

				'build buy text
				mytext = "<Type = Area"
				mytext = mytext & ", PictureFilePath = " & aArea.PicturePath

				' Points are joined as "X*Y" pairs separated by colons, and the trailing colon is
				' dropped. With "0.##", the points (1.234, 5) and (2, 3.5) become "1.23*5:2*3.5".
				PointsText = ""
				For Each FloorPoint In aArea.Coordinates
					PointsText = PointsText & Format(FloorPoint.X, "0.##") & "*" & Format(FloorPoint.Y, "0.##") & ":"
				Next
				' The count guard matters: with no points PointsText is empty, and Left with a
				' length of -1 would throw.
				If aArea.Coordinates.Count > 0 Then mytext = mytext & ", Coordinates = " & Strings.Left(PointsText, PointsText.Length - 1)

				'load the wall coordinate
				For Each WallCoordinates In aArea.WallCoordinates
					' Each wall list becomes its own "Wall =" entry, in list order. An empty wall
					' list produces an empty PointsText and no entry.
					PointsText = ""
					For Each tmpCoordinate In WallCoordinates
						PointsText = PointsText & Format(tmpCoordinate.X, "0.##") & "*" & Format(tmpCoordinate.Y, "0.##") & ":"
					Next
					If PointsText.Length > 0 Then mytext = mytext & ", Wall = " & Strings.Left(PointsText, PointsText.Length - 1)
				Next


				mytext = mytext & ", Scale = " & aArea.Scale
				mytext = mytext & ", OffsetX = " & aArea.OffsetX
				mytext = mytext & ", OffsetY = " & aArea.OffsetY

				mytext = mytext & ", Name = " & aArea.Name
				mytext = mytext & ">"
				aArea = Nothing
			Case "Stair"
				aStair = Data.AllZones(0)

				'build buy text
				mytext = "<Type = Stair"
				mytext = mytext & ", Length = " & aStair.Length
				mytext = mytext & ", Width = " & aStair.Width
				mytext = mytext & ", Height = " & aStair.Height
				mytext = mytext & ", TreadWidth = " & aStair.TreadWidth
				mytext = mytext & ", Floors = " & aStair.Landings
				If aStair.DirectionDown = True Then
					mytext = mytext & ", Direction = Down"
				Else
					mytext = mytext & ", Direction = Up"
				End If
				' Compass values are written as screen sides: East is Right, North is Top, South
				' is Bottom and West is Left. Any other value writes no ExitToStair key.
				Select Case aStair.ExitToStairLiftDirection
					Case Zones.Direction.East
						mytext = mytext & ", ExitToStair = Right"
					Case Zones.Direction.North
						mytext = mytext & ", ExitToStair = Top"
					Case Zones.Direction.South
						mytext = mytext & ", ExitToStair = Bottom"
					Case Zones.Direction.West
						mytext = mytext & ", ExitToStair = Left"
				End Select
				mytext = mytext & ", Origin = " & aStair.Position.X & ":" & aStair.Position.Y & ":" & aStair.Position.Z

				' The exit and vent reference lists may be Nothing, in which case their keys are
				' left out.
				If aStair.MyExits_Ref IsNot Nothing Then
					For Each aExit In aStair.MyExits_Ref
						mytext = mytext & ", Exit = " & aExit
					Next
				End If

				If aStair.MyVents_Ref IsNot Nothing Then
					For Each aVent In aStair.MyVents_Ref
						mytext = mytext & ", Vent = " & aVent
					Next
				End If

				mytext = mytext & ", Population = " & aStair.InitialPopulation
				mytext = mytext & ", Density = " & aStair.Density
				mytext = mytext & ", Name = " & aStair.Name
				mytext = mytext & ">"
				aStair = Nothing
			Case "Lift"
				aLift = Data.AllZones(0)

				'build buy text
				mytext = "<Type = Lift"
				mytext = mytext & ", Length = " & aLift.Length
				mytext = mytext & ", Width = " & aLift.Width
				mytext = mytext & ", Height = " & aLift.Height
				Select Case aLift.ExitToStairLiftDirection
					Case Zones.Direction.East
						mytext = mytext & ", ExitToLift = Right"
					Case Zones.Direction.North
						mytext = mytext & ", ExitToLift = Top"
					Case Zones.Direction.South
						mytext = mytext & ", ExitToLift = Bottom"
					Case Zones.Direction.West
						mytext = mytext & ", ExitToLift = Left"
				End Select
				mytext = mytext & ", Origin = " & aLift.Position.X & ":" & aLift.Position.Y & ":" & aLift.Position.Z

				If aLift.MyExits_Ref IsNot Nothing Then
					For Each aExit In aLift.MyExits_Ref
						mytext = mytext & ", Exit = " & aExit
					Next
				End If

				If aLift.MyVents_Ref IsNot Nothing Then
					For Each aVent In aLift.MyVents_Ref
						mytext = mytext & ", Vent = " & aVent
					Next
				End If

				' Lift timing values come from the zone's Lift sub-object, not from the zone
				' itself.
				mytext = mytext & ", Speed = " & aLift.Lift.Speed
				mytext = mytext & ", MaxWaitTime = " & aLift.Lift.MaxTimeWaiting
				mytext = mytext & ", DoorOpenTime = " & aLift.Lift.TimeDoorsOpen
				mytext = mytext & ", TimeToMaxSpeed = " & aLift.Lift.TimeToMaxSpeed

				mytext = mytext & ", Name = " & aLift.Name
				mytext = mytext & ">"
				aLift = Nothing
			Case "Exit"
				aExits = Data.AllExits(0)

				'build buy text
				mytext = "<Type = Exit"
				mytext = mytext & ", Exit_Width = " & aExits.Width

				' Only Corridor, Door and Stair are mapped. Any other exit type writes no
				' Exit_Type key.
				Select Case aExits.ExitType
					Case Exits.Type.Corridor
						mytext = mytext & ", Exit_Type = Corridor"
					Case Exits.Type.Door
						mytext = mytext & ", Exit_Type = Door"
					Case Exits.Type.Stair
						mytext = mytext & ", Exit_Type = Stair"
				End Select
				mytext = mytext & ", VentProb = " & aExits.ProbablityVent
				mytext = mytext & ", AllocatedExit = " & aExits.AllocationType
				mytext = mytext & ", ExitToAllocate = " & aExits.ExitToAllocate
				mytext = mytext & ", Start = " & aExits.OnOff.Start
				mytext = mytext & ", OnDuration = " & aExits.OnOff.On_
				mytext = mytext & ", OffDuration = " & aExits.OnOff.Off
				mytext = mytext & ", AlwaysTake = " & aExits.AlwaysTake.ToString
				mytext = mytext & ", Name = " & aExits.Name
				mytext = mytext & ">"
				aExits = Nothing
			Case "Heat Release Rate"
				aHRRs = Data.AllHRRs(0)

				'build buy text
				mytext = "<Type = HRR"
				mytext = mytext & ", MaxArea = " & aHRRs.m2_Max
				mytext = mytext & ", UseZoneArea = " & aHRRs.UseZoneArea
				mytext = mytext & ", HRRperUnitArea = " & aHRRs.Q_UnitArea
				' Alpha is written only for a growing fire.
				If aHRRs.Growing = True Then
					mytext = mytext & ", Growing = True"
					mytext = mytext & ", Alpha = " & aHRRs.Alpha_Text
				End If
				Select Case aHRRs.ActivationType
					Case HRRS.When_.Temperature
						mytext = mytext & ", Activation = Temp"
					Case HRRS.When_.Time
						mytext = mytext & ", Activation = Time"
					Case HRRS.When_.Visibility
						mytext = mytext & ", Activation = Visibility"
				End Select
				mytext = mytext & ", ActivationValue = " & aHRRs.ActivationValue
				' FlashoverTime is written only together with a manual flashover.
				If aHRRs.Manual_Flashover = True Then
					mytext = mytext & ", Flashover = True"
					mytext = mytext & ", FlashoverTime = " & aHRRs.Manual_FlashTime_Sec
				End If
				mytext = mytext & ", L = " & aHRRs.kg_m2
				mytext = mytext & ", CalorificValue = " & aHRRs.kJ_kg
				' The whole sprinkler block depends on Spk.Availible. Inside it, LimitTemp,
				' LimitHRR and DropLayer are written only when True, never as False.
				If aHRRs.Spk.Availible = True Then
					mytext = mytext & ", Sprinklers = True"
					mytext = mytext & ", T_activate = " & aHRRs.Spk.C_activation
					mytext = mytext & ", RTI = " & aHRRs.Spk.RTI
					mytext = mytext & ", VertDist = " & aHRRs.Spk.m_Vert
					mytext = mytext & ", HoriDist = " & aHRRs.Spk.m_Hori
					If aHRRs.Spk.LimitSmkTemp = True Then
						mytext = mytext & ", LimitTemp = True"
						mytext = mytext & ", MaxSmkTemp = " & aHRRs.Spk.C_smk
					End If
					If aHRRs.Spk.LimitHRR = True Then
						mytext = mytext & ", LimitHRR = True"
					End If
					If aHRRs.Spk.DropLayer = True Then
						mytext = mytext & ", DropLayer = True"
					End If
				End If
				mytext = mytext & ", UserData = " & aHRRs.UserData.ToString
				mytext = mytext & ", FilePath = " & aHRRs.FilePath
				' Uses an upper-case key and appears only for a positive distance.
				If aHRRs.DiscountExitDistance > 0 Then mytext = mytext & ", DISCOUNTDISTANCE = " & aHRRs.DiscountExitDistance
				mytext = mytext & ", Name = " & aHRRs.Name
				mytext = mytext & ">"
				aHRRs = Nothing
			Case "Ventilation"
				aVents = Data.AllVents(0)

				'build buy text
				mytext = "<Type = Vent"
				' The natural and mechanical blocks are tested independently here, so both are
				' written if both objects report IsAvailable.
				If aVents.Nat.IsAvailable = True Then
					mytext = mytext & ", Natural = True"
					mytext = mytext & ", VentArea = " & aVents.Nat.m2_vent
					mytext = mytext & ", InletArea = " & aVents.Nat.m2_Inlet
					mytext = mytext & ", Coefficient = " & aVents.Nat.Coefficient

					' Exactly one of Window or Roof is written. WindowHeight goes out only in the
					' window case.
					If aVents.Nat.Window = True Then
						mytext = mytext & ", Window = True"
						mytext = mytext & ", WindowHeight = " & aVents.Nat.m_Height
					Else
						mytext = mytext & ", Roof = True"
					End If


					mytext = mytext & ", NaturalSoffit = " & aVents.Nat.m_Soffit

					mytext = mytext & ", PlumeType = " & aVents.Nat.PlumeType
					mytext = mytext & ", ChannellingScreenWidth = " & aVents.Nat.ChannellingScreenWidth
					mytext = mytext & ", BalDepth = " & aVents.Nat.BalDepth
					mytext = mytext & ", BalHeight = " & aVents.Nat.BalHeight

					mytext = mytext & ", Adherred = " & aVents.Nat.Adherred.ToString

					' Sprinkler, temperature, time and visibility activation map to short words.
					' Any other value omits NaturalActivation, but NatActivationValue is still
					' written.
					Select Case aVents.Nat.ActivationType
						Case Vents.When_.Sprinkers
							mytext = mytext & ", NaturalActivation = Sprinklers"
						Case Vents.When_.Temperature
							mytext = mytext & ", NaturalActivation = Temp"
						Case Vents.When_.Time
							mytext = mytext & ", NaturalActivation = Time"
						Case Vents.When_.Visibility
							mytext = mytext & ", NaturalActivation = Visibility"
					End Select
					mytext = mytext & ", NatActivationValue = " & aVents.Nat.ActivationValue
				End If
				If aVents.Mech.IsAvailable = True Then
					mytext = mytext & ", Mechanical = True"
					mytext = mytext & ", ExtractRate = " & aVents.Mech.m3s_vent
					mytext = mytext & ", MechanicalSoffit = " & aVents.Mech.m_Height
					mytext = mytext & ", ExtractPoints = " & aVents.Mech.NumperOfExtractPoints

					' Same mapping as for natural vents. MechActivationValue is written even when
					' no activation word is.
					Select Case aVents.Mech.ActivationType
						Case Vents.When_.Sprinkers
							mytext = mytext & ", MechanicalActivation = Sprinklers"
						Case Vents.When_.Temperature
							mytext = mytext & ", MechanicalActivation = Temp"
						Case Vents.When_.Time
							mytext = mytext & ", MechanicalActivation = Time"
						Case Vents.When_.Visibility
							mytext = mytext & ", MechanicalActivation = Visibility"
					End Select
					mytext = mytext & ", MechActivationValue = " & aVents.Mech.ActivationValue
				End If
				mytext = mytext & ", Name = " & aVents.Name
				mytext = mytext & ">"
				aVents = Nothing
			Case "Ramp/ Escalator"
				' Read from AllRamps rather than AllZones, and the tag type is written as "Ramp".
				aRamp_Esc = Data.AllRamps(0)

				'build buy text
				mytext = "<Type = Ramp"
				mytext = mytext & ", Length = " & aRamp_Esc.Length
				mytext = mytext & ", Width = " & aRamp_Esc.Width
				mytext = mytext & ", Height = " & aRamp_Esc.Height
				mytext = mytext & ", TreadWidth = " & aRamp_Esc.TreadWidth
				mytext = mytext & ", SpinVert = " & aRamp_Esc.SpinVert
				mytext = mytext & ", SpinHorz = " & aRamp_Esc.SpinHorz
				mytext = mytext & ", Loops = " & aRamp_Esc.Loops

				mytext = mytext & ", Origin = " & aRamp_Esc.Position.X & ":" & aRamp_Esc.Position.Y & ":" & aRamp_Esc.Position.Z

				If aRamp_Esc.MyExits_Ref IsNot Nothing Then
					For Each aExit In aRamp_Esc.MyExits_Ref
						mytext = mytext & ", Exit = " & aExit
					Next
				End If

				mytext = mytext & ", Speed = " & aRamp_Esc.RampSpeed

				mytext = mytext & ", Name = " & aRamp_Esc.Name
				mytext = mytext & ">"
				aRamp_Esc = Nothing
		End Select

		'load data on screen
		If Mode = "Edit" Then
			' Splits the selection around its first "<" and first ">" so text before and after the
			' old tag survives. For "  <Type = Exit, Name = A>" plus a line feed, TextParts(1) is
			' "  " and TextParts(2) is the line feed. The selection must contain "<", or InStr
			' returns 0 and Left receives -1.
			ReDim TextParts(2)
			TextParts(0) = TextBox.SelectedText
			TextParts(1) = Strings.Left(TextParts(0), InStr(TextParts(0), "<") - 1)
			TextParts(2) = Strings.Right(TextParts(0), Len(TextParts(0)) - InStr(TextParts(0), ">"))
			TextBox.SelectedText = TextParts(1) & mytext & TextParts(2)
		Else
			' In Add mode the tag goes on its own line, with a line break on both sides,
			' after the existing text.
			TextBox.Text = TextBox.Text & vbLf & mytext & vbLf
		End If


	End Sub


	''' <summary>
	''' SelectedIndex is -1 when nothing is selected, and then nothing is removed.
	''' </summary>
	Private Sub cmdDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete1.Click
		Dim i As Integer

		i = lst_ZoneExits.SelectedIndex
		If i > -1 Then lst_ZoneExits.Items.RemoveAt(i)

	End Sub

	''' <summary>
	''' Opens a modal exit dialog that is given the options, the shared TextBox and this form. Its
	''' ExitTo value is added only on OK. A form shown with ShowDialog is not disposed when it
	''' closes, so Dispose is called explicitly.
	''' </summary>
	Private Sub cmdAdd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd1.Click

		Dim frm As frm_EditExits
		frm = New frm_EditExits(Options, TextBox, Me)
		frm.ShowDialog()

		If frm.DialogResult = Windows.Forms.DialogResult.OK Then
			lst_ZoneExits.Items.Add(frm.ExitTo)
		End If

		frm.Dispose()
		frm = Nothing

	End Sub

	''' <summary>
	''' Only one HRR may be listed. A second can be added only after the first is deleted.
	''' </summary>
	Private Sub cmd_AddFire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_AddFire.Click
		Dim SelectedButton As Button
		Dim frm As frm_EditHRR


		If lst_ZoneHRR.Items.Count > 0 Then
			MsgBox("There is already a Heat Release Rate provided.  Please select and delete this HRR to add a new one.")
			Exit Sub
		End If

		frm = New frm_EditHRR(Options, TextBox, Me)
		frm.ShowDialog()

		If frm.DialogResult = Windows.Forms.DialogResult.OK Then
			lst_ZoneHRR.Items.Add(frm.HRR)
		End If

		SelectedButton = sender
		frm.Dispose()
		frm = Nothing

	End Sub

	''' <summary>
	''' The sprinkler settings can be edited only while the box is ticked.
	''' </summary>
	Private Sub chk_Sprinklers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Sprinklers.CheckedChanged
		Dim aChk As CheckBox = CType(sender, CheckBox)
		Me.grp_Spks.Enabled = aChk.Checked
	End Sub

	''' <summary>
	''' Setting Chk_Mechanical raises its handler, which sets chk_Natural back to the value it
	''' already has. No further event fires, so the pair settles after one round trip. For example,
	''' ticking Natural enables grp_Natural and unticks and disables Mechanical.
	''' </summary>
	Private Sub chk_Natural_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Natural.CheckedChanged
		Dim aChk As CheckBox = CType(sender, CheckBox)
		grp_Natural.Enabled = aChk.Checked
		grp_Mechanical.Enabled = (Not aChk.Checked)
		Chk_Mechanical.Checked = (Not aChk.Checked)

	End Sub

	Private Sub Chk_Mechanical_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_Mechanical.CheckedChanged
		Dim aChk As CheckBox = CType(sender, CheckBox)
		grp_Mechanical.Enabled = aChk.Checked
		grp_Natural.Enabled = (Not aChk.Checked)
		chk_Natural.Checked = (Not aChk.Checked)
	End Sub

	''' <summary>
	''' SelectedItem is compared as an Object, so the item text must match exactly. Any other item
	''' leaves the units label and the enabled state unchanged. Sprinklers disables the value box
	''' because it needs no threshold.
	''' </summary>
	Private Sub cmb_Nat_ActivationType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Nat_ActivationType.SelectedIndexChanged
		Dim aCmb As ComboBox = sender
		Dim ActivationItem As Object

		ActivationItem = aCmb.SelectedItem
		If (ActivationItem = "Time") Then
			lab_Units.Text = "Sec"
			txt_NaturalValue.Enabled = True
		ElseIf (ActivationItem = "Temperature") Then
			lab_Units.Text = "C"
			txt_NaturalValue.Enabled = True
		ElseIf (ActivationItem = "Visibility") Then
			lab_Units.Text = "m"
			txt_NaturalValue.Enabled = True
		ElseIf (ActivationItem = "Sprinklers") Then
			lab_Units.Text = "n/a"
			txt_NaturalValue.Enabled = False
		End If
	End Sub
End Class
