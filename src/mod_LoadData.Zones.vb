' Parses bracketed "<KEY=VALUE, ...>" input lines into floor zones stored in the analysis record
' passed in. A line whose TYPE is FLOOR appends a new zone to TempA.AllZones, and every later key
' on that line writes into the last element of that array, so a zone must be created before its
' fields are set. Lines of the listed other types are skipped, while malformed or unknown entries
' stop loading with a False result. A successful floor also raises the shared TotalZones count,
' the caller's Cp counter and the list of used names that rejects duplicates. Option Strict Off is
' needed for the late-bound Object arrays, such as H.length, and for the implicit string-to-number
' assignments below.
Option Strict Off
Option Explicit On


Imports TSAM.VB6Interop
Imports TSAM.VB6Interop.Scripting
Imports TSAM.MathsLibrary.Maths
Imports TSAM.Zones.ZoneType
Imports System.Math

Partial Module mod_LoadData

    ''' <summary>
    ''' Load the zone data from the input data lines
    '''  </summary>
    Private Function LoadZones(ByVal Lines As String(), ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        Dim Line As String
        ' Text, SplitText, Coords and the other Object variables hold String arrays from Split.
        ' SplitText is first the split of the line's first item and is then reused as the loop
        ' variable over all items.
        Dim Text, SplitText As Object
        Dim Coords As Object
        Dim Blockage As Areas
        Dim BlockageParts As Object
        Dim F As HRRS.FireSetupData
        Dim H As Object
        Dim VentParts As Object
        Dim VentEss As String
        Dim NewVent As Vents
        Dim VentDigits As String
        Dim VentChar, VentDigit As Integer
        Dim ExitParts As Object
        Dim ExitRef As String
        Dim E As Exits.ExitData
        Dim Ess, WallEss, ExitDigits As String
        Dim ExitChar, ExitDigit As Integer
        Dim WallText As String

        ' Any exception thrown while parsing lands in the Catch below, for example from indexing a
        ' part that a value lacks. It is shown to the user even when ChkErrors is False, and it
        ' makes the result False.
        Try


            For Each Line In Lines

                ' Upper-casing makes keys and values case-insensitive. Stored names, references
                ' and flags are therefore upper case, except the zone name, which is re-cased at
                ' NAME.
                Line = UCase(Line)

                ' Only the text between the first "<" and the first ">" is used, so "<TYPE=FLOOR,
                ' NAME=A>" becomes "TYPE=FLOOR, NAME=A". Lines without "<", or with ">" before
                ' "<", are ignored.
                If InStr(Line, "<") < InStr(Line, ">") And Not InStr(Line, "<") = 0 Then
                    Replace(Line, " ", "")
                    Line = Mid(Line, InStr(Line, "<") + 1, InStr(Line, ">") - InStr(Line, "<") - 1)
                Else
                    Continue For
                End If

                'If chkerrors that one then chkerror that
                Text = Split(Line, ",")

                ' The first item must be the TYPE key. With ChkErrors off, a line that breaks this
                ' rule is not rejected. Its items are still applied, and until a TYPE item appears
                ' they write into the zone added most recently.
                SplitText = Split(Trim(Text(0)), "=")
                'SplitText are teh spilt of each item.  First one will have variable nam, the rest will have the itme.
                If (Not Trim(CStr(SplitText(0))) = "TYPE") Then
                    If ChkErrors Then
                        MsgBox("The first variable (only) should be declared as 'Type': " & vbCr & Text(0), vbCritical)
                        LoadZones = False
                        Exit Function
                    End If
                End If

                ' Each comma-separated item is split on "=". Only the first two parts are used, so
                ' "A=B=C" reads as key A with value B.
                For Each SplitText In Text
                    SplitText = Split(CStr(SplitText), "=")

                    ' An item with no "=" fails the load whether or not ChkErrors is set; the flag
                    ' only controls whether the message appears.
                    If UBound(SplitText) < 1 Then
                        If ChkErrors Then
                            MsgBox("An unrecognised input was found please correct: " & vbCr & SplitText(0), vbCritical)
                        End If

                        LoadZones = False
                        Exit Function
                    End If

                    SplitText(0) = Trim(SplitText(0))
                    SplitText(1) = Trim(SplitText(1))

                    Select Case SplitText(0)
                        Case "TYPE"
                            Select Case SplitText(1)
                                Case "FLOOR"

                                    ' ReDim Preserve grows the zone array by one and keeps the
                                    ' earlier zones. UBound needs TempA.AllZones to already be an
                                    ' allocated array; otherwise it throws into the Catch.
                                    ReDim Preserve TempA.AllZones(UBound(TempA.AllZones) + 1)
                                    TempA.AllZones(UBound(TempA.AllZones)) = New Zones(Options, True, False)
                                    TempA.AllZones(UBound(TempA.AllZones)).Type = Zones.ZoneType.Floor

                                    With TempA.AllZones(UBound(TempA.AllZones))
                                        ' The three per-step arrays get upper bound AnalysisTime /
                                        ' TimeStepSmk, giving one slot per smoke time step plus
                                        ' the start. For example, 600 and 2 give bound 300, which
                                        ' is 301 elements. CInt rounds a fractional quotient, and
                                        ' halves go to the even integer.
                                        .DeltaP = New Integer(CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)) {}
                                        .DeltaD = New Single(CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)) {}
                                        .DeltaQueuing = New Integer(CInt(Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk)) {}
                                    End With
                                    ' TotalZones is a count kept outside this function, and Cp is
                                    ' the caller's running counter. Both rise once for each floor
                                    ' created.
                                    TotalZones = TotalZones + 1
                                    Cp = Cp + 1
                                ' These types belong to other kinds of record. Exit For leaves the
                                ' item loop, so the rest of such a line is skipped without error.
                                ' Any other TYPE value fails the load, with no message even when
                                ' ChkErrors is set.
                                Case "RAMP", "AREA", "HRR", "VENT", "EXIT", "STAIR", "LIFT"
                                    Exit For
                                Case Else
                                    LoadZones = False
                                    Exit Function
                            End Select

                        ' From here on, every key writes into the zone most recently added to
                        ' AllZones, which is normally the floor created by this line's TYPE item.
                        Case "AREA", "A"
                            TempA.AllZones(UBound(TempA.AllZones)).MyArea_Ref = CStr(SplitText(1))
                        Case "HEIGHT", "H"
                            ' Height, population and density must pass IsNumeric. The value string
                            ' is then converted implicitly on assignment.
                            If IsNumeric(SplitText(1)) Then
                                TempA.AllZones(UBound(TempA.AllZones)).Height = SplitText(1)
                            Else
                                If ChkErrors Then MsgBox("Error reading input.  Check Floor Lines: " & vbCr & Join(SplitText, "="), MsgBoxStyle.Exclamation)
                                LoadZones = False
                                Exit Function
                            End If
                        Case "ORIGIN", "O"
                            ' The origin is written as X:Y:Z, for example "12.7:-3.4:0". With
                            ' SnapToGrid on, Fix truncates toward zero, giving 12, -3 and 0. A
                            ' value with fewer than three parts throws on Coords(2) into the
                            ' Catch.
                            Coords = Split(CStr(SplitText(1)), ":")
                            'Use INTEGER values for Origin
                            If Options.General.SnapToGrid Then
                                Coords(0) = Fix(Coords(0))
                                Coords(1) = Fix(Coords(1))
                                Coords(2) = Fix(Coords(2))
                            End If
                            With TempA.AllZones(UBound(TempA.AllZones)).Position
                                .X = Coords(0)
                                .Y = Coords(1)
                                .Z = Coords(2)
                            End With
                        Case "BLOCKAGE"
                            ' A blockage is written NAME(X:Y), so "PILLAR(3.5:4)" gives the name
                            ' PILLAR and the origin 3.5, 4. The reference string is rebuilt from
                            ' the stored origin, so with SnapToGrid on it carries the truncated
                            ' values.
                            BlockageParts = Split(CStr(SplitText(1)), "(")
                            Blockage = New Areas
                            Blockage.Name = Trim(BlockageParts(0))
                            BlockageParts(1) = Replace(BlockageParts(1), ")", "") 'Get rid of the closing bracket :-)
                            BlockageParts = Split(BlockageParts(1), ":") 'Split again and gather the origin
                            Blockage.Origin.X = BlockageParts(0)
                            Blockage.Origin.Y = BlockageParts(1)

                            If Options.General.SnapToGrid Then
                                Blockage.Origin.X = Fix(Blockage.Origin.X)
                                Blockage.Origin.Y = Fix(Blockage.Origin.Y)
                            End If


                            TempA.AllZones(UBound(TempA.AllZones)).MyBlockages.Add(Blockage)
                            TempA.AllZones(UBound(TempA.AllZones)).MyBlockages_Ref.Add(Blockage.Name & "(" & Blockage.Origin.X & ":" & Blockage.Origin.Y & ")")
                        ' The HRR value is a fire name with an optional bracketed location.
                        ' "FIRE1" alone sets Automatic, and "FIRE1(RND)" sets RndLocation.
                        ' "FIRE1(2:3)" clears Automatic and sets x to 2 and y to 3. "FIRE1()"
                        ' clears Automatic but sets no coordinates. A single coordinate, such as
                        ' "FIRE1(2)", sets x and then throws on H(1) into the Catch.
                        Case "HRR", "Q"
                            TempA.AllZones(UBound(TempA.AllZones)).MyHRR_Ref = CStr(SplitText(1))
                            H = Split(CStr(SplitText(1)), "(") 'split again to get the fire location
                            F = New HRRS.FireSetupData
                            F.FireName = Trim(H(0))

                            If H.length > 1 Then
                                H(1) = Replace(H(1), ")", "") 'Get rid of the closing bracket
                                H = Split(H(1), ":") 'Split again and gather the origin data
                                If H(0) = "RND" Then
                                    F.RndLocation = True
                                Else
                                    F.Automatic = False
                                    If H(0) <> "" Then
                                        F.x = H(0)
                                        If H(1) <> "" Then F.y = H(1)
                                    End If
                                End If
                            Else
                                F.Automatic = True
                            End If
                            TempA.AllZones(UBound(TempA.AllZones)).myHRR_RefData = F

                        Case "VENT", "V"
                            ' A vent is written NAME(ESS):TARGET, where the optional bracket holds
                            ' either a plain number, used as the offset, or a direction letter
                            ' with digits. For example, "V1(N2.5):LOBBY" gives the name V1, the
                            ' direction North, the offset 2.5 and ZoneToVentName LOBBY.
                            VentParts = Split(CStr(SplitText(1)), ":")
                            'Split again to get the height of the vents and entry for the vents..
                            'seperate the vent data
                            NewVent = New Vents(Options, True)
                            ' Without a bracket, the vent keeps direction Automatic and offset -1.
                            ' A bracket with no usable digits sets the offset to 0 instead.
                            NewVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                            NewVent.myLandE.Offset = -1
                            VentEss = ""

                            'If contains a bracket, get rid of everything after the right bracket.
                            'Check the entry for left & right bracket and make sure that the relivant brackets exist for the specified type
                            If InStr(VentParts(0), "(") < InStr(VentParts(0), ")") And Not InStr(VentParts(0), "(") = 0 Then
                                ' The bracket text is cut between the first "(" and the last ")".
                                ' For "V1(N2)", InStrRev finds position 6, so Left keeps "V1(N2".
                                ' The 0-based IndexOf of "(" is 2, so Right keeps the last 5-2-1 =
                                ' 2 characters, "N2". The whole "(N2)" is then removed from the
                                ' name.
                                VentEss = Left(VentParts(0), InStrRev(VentParts(0), ")") - 1)
                                VentEss = Right(VentEss, VentEss.Length - VentEss.IndexOf("(") - 1)
                                VentParts(0) = Trim(Replace(VentParts(0), "(" & VentEss & ")", ""))

                                VentEss = Trim(VentEss)
                                If IsNumeric(VentEss) Then
                                    NewVent.myLandE.Offset = VentEss
                                Else
                                    ' Only the first letter decides the direction. A letter other
                                    ' than N, E, S or W gives Automatic and also ends the search.
                                    For VentChar = 0 To (VentEss.Length - 1)
                                        If Char.IsLetter(VentEss(VentChar)) Then
                                            Select Case UCase(VentEss(VentChar))
                                                Case "N"
                                                    NewVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.North
                                                    Exit For
                                                Case "E"
                                                    NewVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.East
                                                    Exit For
                                                Case "S"
                                                    NewVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.South
                                                    Exit For
                                                Case "W"
                                                    NewVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.West
                                                    Exit For
                                                Case Else
                                                    NewVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                                                    Exit For
                                            End Select
                                        End If
                                    Next

                                    ' Digits and dots are gathered from anywhere in the bracket,
                                    ' so a sign is dropped: "N-2" gives offset 2. A bare "-2"
                                    ' passed IsNumeric above and stays -2.
                                    VentDigits = ""
                                    For VentDigit = 0 To VentEss.Length - 1
                                        If Char.IsNumber(VentEss(VentDigit)) Or VentEss(VentDigit).ToString = "." Then VentDigits = VentDigits & VentEss(VentDigit)
                                    Next
                                    If IsNumeric(VentDigits) Then
                                        NewVent.myLandE.Offset = VentDigits
                                    Else
                                        NewVent.myLandE.Offset = 0
                                    End If
                                End If
                            End If

                            NewVent.myLandE.VentName = VentParts(0)
                            ' A vent without ":" has no VentParts(1), which throws and is reported
                            ' through the Catch below.
                            NewVent.myLandE.ZoneToVentName = VentParts(1)
                            TempA.AllZones(UBound(TempA.AllZones)).MyVents.Add(NewVent)
                            ' The reference is rebuilt from the parts, and the trimmed bracket
                            ' text is put back only when a bracket was given.
                            If VentEss = "" Then
                                TempA.AllZones(UBound(TempA.AllZones)).MyVents_Ref.Add(VentParts(0) & ":" & VentParts(1))
                            Else
                                TempA.AllZones(UBound(TempA.AllZones)).MyVents_Ref.Add(VentParts(0) & "(" & VentEss & ")" & ":" & VentParts(1))
                            End If

                        Case "EXIT", "E"
                            ' Exits follow the vent form NAME(ESS):TARGET, with the same direction
                            ' and offset rules, and the target may add a wall as ZONE|WALL(X*Y).
                            ' Both parts are trimmed, so a value without ":" throws on
                            ' ExitParts(1) into the Catch.
                            ExitParts = Split(CStr(SplitText(1)), ":")
                            'Split again to get the height of the vent/exit and entry for the exit..
                            'seperate the exit data
                            E = New Exits.ExitData
                            ExitParts(0) = Trim(ExitParts(0))
                            ExitParts(1) = Trim(ExitParts(1))

                            E.Direction = Exits.ExitData.OutsideDirection.Automatic
                            E.Offset = -1

                            Ess = ""
                            ' The bracket is cut exactly as for vents. Without a bracket, the exit
                            ' keeps direction Automatic and offset -1.
                            If InStr(ExitParts(0), "(") < InStr(ExitParts(0), ")") And Not InStr(ExitParts(0), "(") = 0 Then
                                Ess = Left(ExitParts(0), InStrRev(ExitParts(0), ")") - 1)
                                Ess = Right(Ess, Ess.Length - Ess.IndexOf("(") - 1)
                                ExitParts(0) = Trim(Replace(ExitParts(0), "(" & Ess & ")", ""))

                                Ess = Trim(Ess)
                                If IsNumeric(Ess) Then
                                    E.Offset = Ess
                                Else
                                    For ExitChar = 0 To Len(Ess) - 1
                                        If Char.IsLetter(Ess(ExitChar)) Then
                                            Select Case UCase(Ess(ExitChar))
                                                Case "N"
                                                    E.Direction = Exits.ExitData.OutsideDirection.North
                                                    Exit For
                                                Case "E"
                                                    E.Direction = Exits.ExitData.OutsideDirection.East
                                                    Exit For
                                                Case "S"
                                                    E.Direction = Exits.ExitData.OutsideDirection.South
                                                    Exit For
                                                Case "W"
                                                    E.Direction = Exits.ExitData.OutsideDirection.West
                                                    Exit For
                                                Case Else
                                                    E.Direction = Exits.ExitData.OutsideDirection.Automatic
                                                    Exit For
                                            End Select
                                        End If
                                    Next

                                    ExitDigits = ""
                                    For ExitDigit = 0 To Len(Ess) - 1
                                        If Char.IsNumber(Ess(ExitDigit)) Or Ess(ExitDigit).ToString = "." Then ExitDigits = ExitDigits & Ess(ExitDigit)
                                    Next
                                    If IsNumeric(ExitDigits) Then
                                        E.Offset = ExitDigits
                                    Else
                                        E.Offset = 0
                                    End If
                                End If
                            End If

                            WallEss = ""
                            ' For "LOBBY|WALLA(1.5*2)", the text after "|" is "WALLA(1.5*2)". Its
                            ' bracket gives "1.5*2", and the text before "(" gives WallName WALLA.
                            ' Splitting on "*" gives x_wall 1.5 and y_wall 2, and the zone name is
                            ' LOBBY. A wall bracket without "*" throws on values(1).
                            If InStr(ExitParts(1), "|") > 0 Then
                                WallText = ExitParts(1)
                                'do the conversion for the x and y wall offsets
                                WallText = Right(WallText, WallText.Length - InStr(WallText, "|"))
                                WallText = Trim(WallText)
                                WallEss = Left(WallText, InStrRev(WallText, ")") - 1) 'remove brackets
                                WallEss = Right(WallEss, WallEss.Length - WallEss.IndexOf("(") - 1)
                                WallText = Left(WallText, InStr(WallText, "(") - 1)

                                E.WallName = WallText

                                Dim values() As String
                                values = Split(WallEss, "*")
                                E.x_wall = values(0)
                                E.y_wall = values(1)

                                E.ZoneName = Trim(Left(ExitParts(1), InStr(ExitParts(1), "|") - 1))
                            Else
                                E.ZoneName = ExitParts(1)
                            End If


                            E.ExitName = ExitParts(0)
                            'Add the exit data into the exit array for this floor
                            TempA.AllZones(UBound(TempA.AllZones)).ExitTo_.Add(E)

                            ' The stored reference keeps the whole target text, wall part
                            ' included, and restores the exit bracket only when one was given.
                            If Ess <> "" Then
                                'put the exit origin offset back in
                                ExitRef = ExitParts(0) & "(" & Ess & ")" & ":" & ExitParts(1)
                            Else
                                ExitRef = ExitParts(0) & ":" & ExitParts(1)
                            End If
                            TempA.AllZones(UBound(TempA.AllZones)).MyExits_Ref.Add(ExitRef)

                        Case "POPULATION", "P"
                            If IsNumeric(SplitText(1)) Then
                                TempA.AllZones(UBound(TempA.AllZones)).InitialPopulation = SplitText(1)
                            Else
                                If ChkErrors Then MsgBox("Error reading input.  Check Floor Lines: " & vbCr & Join(SplitText, "="), MsgBoxStyle.Exclamation)
                                LoadZones = False
                                Exit Function
                            End If

                        Case "DENSITY", "DEN"
                            If IsNumeric(SplitText(1)) Then
                                TempA.AllZones(UBound(TempA.AllZones)).Density = SplitText(1)
                            Else
                                If ChkErrors Then MsgBox("Error reading input.  Check Floor Lines: " & vbCr & Join(SplitText, "="), MsgBoxStyle.Exclamation)
                                LoadZones = False
                                Exit Function
                            End If

                        Case "PREMOVEMENTTIME", "PRE"
                            ' The pre-movement value is stored without a numeric check, and an
                            ' empty value gives 0.
                            If SplitText(1) <> "" Then
                                TempA.AllZones(UBound(TempA.AllZones)).t_preDist = SplitText(1)
                            Else
                                TempA.AllZones(UBound(TempA.AllZones)).t_preDist = 0 ' no pre movement
                            End If

                        Case "WALKINGSPEED"
                            ' The walking speed is likewise stored as given, and an empty value
                            ' gives 1.4.
                            If SplitText(1) <> "" Then
                                TempA.AllZones(UBound(TempA.AllZones)).WalkingSpeedDist = SplitText(1)
                            Else
                                TempA.AllZones(UBound(TempA.AllZones)).WalkingSpeedDist = 1.4 ' standard walking speed
                            End If


                        Case "FIREAFFECTED"
                            ' This flag and the flags below are True only for the value TRUE.
                            ' Because the line was upper-cased, "true" also counts, and any other
                            ' text gives False.
                            TempA.AllZones(UBound(TempA.AllZones)).FireAffected = If(SplitText(1) = "TRUE", True, False)

                        Case "DETECTOR"
                            TempA.AllZones(UBound(TempA.AllZones)).hasDetector = If(SplitText(1) = "TRUE", True, False)

                        Case "ALLOCATEEXIT"
                            ' The allocated exit is stored as given, with no check here that it
                            ' names an existing exit.
                            TempA.AllZones(UBound(TempA.AllZones)).AllocatedExit = SplitText(1)
                            'feeder zone is a zone that raltes to velocity entry to stairs. 
                        Case "VISIBLE"
                            TempA.AllZones(UBound(TempA.AllZones)).Visible = If(SplitText(1) = "TRUE", True, False)

                        Case "FEEDER"
                            TempA.AllZones(UBound(TempA.AllZones)).FeederZone = If(SplitText(1) = "TRUE", True, False)

                        Case "NAME", "N"
                            ' The name is re-cased to a capital first letter with the rest in
                            ' lower case, so "MAIN LOBBY" becomes "Main lobby".
                            If Len(SplitText(1)) > 0 Then
                                TempA.AllZones(UBound(TempA.AllZones)).Name = UCase(Left(SplitText(1), 1)) & LCase(Right(SplitText(1), Len(SplitText(1)) - 1))
                            Else
                                If ChkErrors Then
                                    MsgBox("A zone must have a name:" & vbCr & SplitText(1), vbCritical)
                                    LoadZones = False
                                    Exit Function
                                Else
                                    TempA.AllZones(UBound(TempA.AllZones)).Name = ""
                                End If
                            End If

                            ' The duplicate check uses the upper-cased raw value, not the re-cased
                            ' Name, against a list kept outside this function. A repeated name
                            ' fails the load even with ChkErrors off. With ChkErrors off, an empty
                            ' name is also recorded, so a second unnamed zone is rejected as a
                            ' duplicate.
                            If AvailableFloorsAndStairsAndRampsAndExits.Contains(SplitText(1)) Then
                                If ChkErrors Then
                                    MsgBox("A Zone has been named with the same name as another Zone.  This is not permitted: " & vbCr & SplitText(1), vbCritical)
                                End If
                                LoadZones = False
                                Exit Function
                            Else
                                AvailableFloorsAndStairsAndRampsAndExits.Add(SplitText(1))
                            End If

                        ' Any unknown key ends the load, and the message appears only when
                        ' ChkErrors is set.
                        Case Else
                            If ChkErrors Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & SplitText(0), vbCritical)
                            End If
                            LoadZones = False
                            Exit Function


                    End Select
                Next
            Next
            ' True is returned only when every line has been read without an early exit or
            ' exception.
            LoadZones = True
        Catch ex As Exception
            MsgBox("Error reading input.  Check Floor Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            LoadZones = False
        End Try

    End Function

End Module
