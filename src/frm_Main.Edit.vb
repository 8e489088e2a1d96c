Partial Public Class frm_Main

    ''' <summary>
    ''' Opens the data editor for the kind chosen in cmb_Input. It starts in Edit mode, filled from
    ''' the tag selected in txt_Input, only when that tag's kind matches the chosen kind. Otherwise
    ''' it opens empty in Add mode.
    ''' </summary>
    Private Sub cmd_Panel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Panel.Click
        Dim EditType As String = cmb_Input.Text
        Dim Tag As String = txt_Input.SelectedText
        Dim TagItems() As String = Nothing
        Dim Mode As String = "Add"

        ' Edit mode only when the selection holds a tag of the chosen kind.
        If InStr(Tag, "<") > 0 And InStr(Tag, "<") < InStr(Tag, ">") Then
            ' The text between the first "<" and the first ">" is split on commas. For example, a
            ' selection of "<T=Vent, A=2>" gives the items "T=Vent" and " A=2".
            TagItems = Split(Mid(Tag, InStr(Tag, "<") + 1, InStr(Tag, ">") - InStr(Tag, "<") - 1), ",")
            ' The tag's kind is the upper-cased text after the first "=" of the first item. If
            ' that item has no "=", InStr returns 0 and the whole item is taken.
            Dim TagType As String = UCase(Trim(Mid(TagItems(0), InStr(TagItems(0), "=") + 1)))
            Select Case EditType
                Case "Heat Release Rate"
                    If TagType = "HRR" Then Mode = "Edit"
                Case "Ventilation"
                    If TagType = "VENT" Then Mode = "Edit"
                Case Else
                    ' For the other kinds, only the part of the combo text before any "/" is
                    ' compared, so "Zone/Floor" matches a tag whose kind is "ZONE".
                    If TagType = UCase(Split(EditType, "/")(0)) Then Mode = "Edit"
            End Select
        End If

        ' Fills the Available lists from the case in the input box.
        Load_Data(SelectedCase.Options, txt_Input.Lines, False, SelectedCase.Options.Analysis.Iteration)

        ' Only one editor is kept at a time: the previous one is closed before a new one replaces
        ' it in EditData_Main.
        If EditData_Main IsNot Nothing Then EditData_Main.Close()
        EditData_Main = New frm_EditData(SelectedCase.Options, EditType, Mode)
        With EditData_Main
            .TextBox = txt_Input
            ' The exit and destination lists are copied into the combos at this moment. Later
            ' changes to the input text reach the editor only when the panel is opened again.
            .cmb_AllocateExits_Floor.Items.AddRange(AvailableExits.ToArray)
            .cmb_AllocateExits_Exit.Items.AddRange(AvailableExits.ToArray)
            .cmb_RampExit.Items.AddRange(AvailableExits.ToArray)
            .cmb_RampExitTo.Items.AddRange(AvailableFloorsAndStairsAndRampsAndExits.ToArray)
            ' TagItems is filled only when Mode is "Edit", and the values are put in before Show,
            ' so the editor appears already filled.
            If Mode = "Edit" Then ShowTagValues(EditData_Main, TagItems)
            ' Show(Me) makes the editor an owned, modeless window, so the main form stays usable
            ' while it is open.
            .Show(Me)
        End With
    End Sub

    ''' <summary>
    ''' Puts the "Key = value" pairs of a tag into the editor's controls; the keys are those
    ''' LoadSurface writes.
    ''' </summary>
    Private Sub ShowTagValues(ByVal frm As frm_EditData, ByVal TagItems() As String)
        With frm
            For Each Item As String In TagItems
                ' Keys are matched without regard to case, and a key not listed below is passed
                ' over. The value is everything after the first "=", so a value may itself contain
                ' "=". An item without "=" gives the whole item as its value.
                Dim Key As String = UCase(Trim(Split(Item, "=")(0)))
                Dim Value As String = Trim(Mid(Item, InStr(Item, "=") + 1))
                ' Any value other than "true", in any letter case, counts as False for the check
                ' boxes and radio pairs below.
                Dim IsTrue As Boolean = (UCase(Value) = "TRUE")
                Select Case Key
                    Case "AREA", "A" : .txt_ZoneArea.Text = Value
                    Case "HEIGHT", "H" : .txt_ZoneHeight.Text = Value
                    Case "ORIGIN", "O"
                        ' An origin value such as "0:5:2.5" puts 0, 5 and 2.5 into the X, Y and Z
                        ' boxes.
                        Dim O() As String = Split(Value, ":")
                        .txt_ZoneX.Text = O(0) : .txt_ZoneY.Text = O(1) : .txt_ZoneZ.Text = O(2)
                    ' List keys (BLOCKAGE, EXIT, HRR, VENT) add one entry each time they appear in
                    ' a tag. A repeated single-value key overwrites the earlier value, so the last
                    ' one wins.
                    Case "BLOCKAGE" : .lst_ZoneBlockages.Items.Add(Value)
                    Case "EXIT", "E" : .lst_ZoneExits.Items.Add(Value)
                    Case "POPULATION", "P" : .txt_ZonePopulation.Text = Value
                    Case "DENSITY", "DEN" : .txt_ZoneDensity.Text = Value
                    Case "PREMOVEMENTTIME", "PRE" : .cmb_PreMovementTime.Text = Value
                    Case "WALKINGSPEED" : .cmb_WalkingSpeed.Text = Value
                    ' Both buttons of each radio pair are set, so the pair shows the tag's value
                    ' whatever the designer default is.
                    Case "FIREAFFECTED" : .Rad_FireAffected_True.Checked = IsTrue : .Rad_FireAffected_False.Checked = Not IsTrue
                    Case "ALLOCATEEXIT" : .cmb_AllocateExits_Floor.Text = Value
                    Case "DETECTOR" : .chk_detector.Checked = IsTrue
                    Case "HRR", "Q" : .lst_ZoneHRR.Items.Add(Value)
                    Case "VENT", "V" : .lst_ZoneVentilation.Items.Add(Value)
                    Case "VISIBLE" : .rad_VisibleTrue.Checked = IsTrue : .rad_VisibleFalse.Checked = Not IsTrue
                    Case "FEEDER" : .rad_FeederTrue.Checked = IsTrue : .rad_FeederFalse.Checked = Not IsTrue

                    Case "PICTUREFILEPATH"
                        .cmb_FileLocation.Text = Value
                        Try
                            ' An image that cannot be read is ignored, and its path stays in the
                            ' box. An empty path leaves AreaImage as it was.
                            If Value <> "" Then .AreaImage = Image.FromFile(Value)
                        Catch ex As Exception
                        End Try
                    ' Floor points are appended as rows to the editor's existing DataPointsFloor
                    ' table.
                    Case "COORDINATES" : AddTagPoints(.DataPointsFloor, Value)
                    Case "WALL"
                        ' Each WALL key builds its own two-column table. A tag with three walls
                        ' therefore adds three tables and lets num_WallNumber reach 3.
                        Dim Wall As New DataTable
                        Wall.Columns.Add("x", GetType(Single))
                        Wall.Columns.Add("y", GetType(Single))
                        AddTagPoints(Wall, Value)
                        .DataPointsWalls.Add(Wall)
                        .num_WallNumber.Maximum = .DataPointsWalls.Count
                    ' These text values are converted implicitly to the types of the properties
                    ' they are assigned to.
                    Case "SCALE" : .PixelsPerm = Value
                    Case "OFFSETX" : .numOffsetX.Value = Value
                    Case "OFFSETY" : .numOffsetY.Value = Value

                    Case "MAXAREA" : .txt_AreaOfFire.Text = Value
                    Case "USEZONEAREA" : .Chk_UseArea.Checked = IsTrue
                    Case "HRRPERUNITAREA" : .txt_HHRPerArea.Text = Value
                    Case "GROWING" : .chk_FireGrowth.Checked = IsTrue
                    Case "ALPHA" : .cmb_FireGrowth.Text = Value
                    Case "ACTIVATIONVALUE" : .txt_HRR_Value.Text = Value
                    Case "FLASHOVER" : .chk_Manual.Checked = IsTrue
                    Case "FLASHOVERTIME" : .txt_Seconds.Text = Value
                    Case "L" : .txt_FuelLoad.Text = Value
                    Case "CALORIFICVALUE" : .txt_Calorific.Text = Value
                    Case "SPRINKLERS" : .chk_Sprinklers.Checked = IsTrue
                    Case "T_ACTIVATE" : .txt_ActivationTemp.Text = Value
                    Case "RTI" : .txt_RTI.Text = Value
                    Case "VERTDIST" : .txt_Vertical.Text = Value
                    Case "HORIDIST" : .txt_Horizontal.Text = Value
                    Case "LIMITTEMP" : .chk_LimitTemp.Checked = IsTrue
                    Case "MAXSMKTEMP" : .txt_MaxSmokeTemp.Text = Value
                    Case "LIMITHRR" : .chk_LimitHRR.Checked = IsTrue
                    Case "DROPLAYER" : .chkDropLayer.Checked = IsTrue
                    Case "USERDATA" : .rad_User.Checked = IsTrue : .rad_DataFile.Checked = Not IsTrue
                    Case "FILEPATH"
                        ' The path replaces the first item of the file list and is then selected,
                        ' so the combo needs at least one item beforehand.
                        .cmb_FilePath.Items(0) = Value
                        .cmb_FilePath.SelectedIndex = 0
                    Case "DISCOUNTDISTANCE" : .txt_DiscountExitDist.Text = Value

                    Case "NATURAL" : .chk_Natural.Checked = IsTrue
                    Case "VENTAREA" : .txt_VentArea.Text = Value
                    Case "INLETAREA" : .txt_InletArea.Text = Value
                    Case "COEFFICIENT" : .txt_VentCoefficient.Text = Value
                    Case "WINDOW" : .rad_Window.Checked = IsTrue
                    Case "WINDOWHEIGHT" : .txt_VentHeight.Text = Value
                    Case "ROOF" : .Rad_Roof.Checked = IsTrue
                    Case "NATURALSOFFIT" : .txt_VentSoffit.Text = Value
                    ' PLUMETYPE holds the index of the list entry, not its text.
                    Case "PLUMETYPE" : .cmbPlumeType.SelectedIndex = Value
                    Case "CHANNELLINGSCREENWIDTH" : .txt_ChannellingWidth.Text = Value
                    Case "BALDEPTH" : .txt_balDepth.Text = Value
                    Case "BALHEIGHT" : .txt_balHeight.Text = Value
                    Case "ADHERRED" : .chk_PlumeAdherred.Checked = IsTrue
                    Case "NATACTIVATIONVALUE" : .txt_NaturalValue.Text = Value
                    Case "MECHANICAL" : .Chk_Mechanical.Checked = IsTrue
                    Case "EXTRACTRATE" : .txt_Extract.Text = Value
                    Case "MECHANICALSOFFIT" : .txt_Height.Text = Value
                    Case "EXTRACTPOINTS" : .txt_ExtractPoints.Text = Value
                    Case "MECHACTIVATIONVALUE" : .txt_MechValues.Text = Value

                    Case "ACTIVATION", "NATURALACTIVATION", "MECHANICALACTIVATION"
                        ' The lists say "Temperature" where the line says "Temp".
                        If UCase(Value) = "TEMP" Then Value = "Temperature"
                        ' ACTIVATION sets the fire's combo, while NATURALACTIVATION and
                        ' MECHANICALACTIVATION set the natural and mechanical vent combos. The
                        ' value is proper-cased to match the list entries, so "time" becomes
                        ' "Time".
                        Dim cmb As ComboBox = .cmb_HRR_ActivationType
                        If Key = "NATURALACTIVATION" Then cmb = .cmb_Nat_ActivationType
                        If Key = "MECHANICALACTIVATION" Then cmb = .cmb_Mech_ActivationType
                        cmb.SelectedItem = StrConv(Value, VbStrConv.ProperCase)

                    Case "NAME", "N"
                        ' Each tab has one name box, "txt...Name".
                        For Each tp As TabPage In .tabInputData.TabPages
                            ' The name goes only to the tab whose caption equals the editor's
                            ' EditType, for example a box named "txt_ZoneName" on that tab.
                            If tp.Text = .EditType Then
                                For Each c As Control In tp.Controls
                                    If c.Name Like "txt*Name" Then c.Text = Value
                                Next
                            End If
                        Next
                End Select
            Next
        End With
    End Sub

    ''' <summary>
    ''' Adds the "x*y:x*y" points of a tag as rows of x and y.
    ''' </summary>
    Private Sub AddTagPoints(ByVal Table As DataTable, ByVal Value As String)
        ' A value of "1*2:3.5*4" adds the rows (1, 2) and (3.5, 4). CSng reads the numbers using
        ' the current culture.
        For Each P As String In Split(Value, ":")
            Dim XY() As String = Split(P, "*")
            Table.Rows.Add(CSng(XY(0)), CSng(XY(1)))
        Next
    End Sub

End Class
