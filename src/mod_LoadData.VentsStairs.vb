Partial Module mod_LoadData

    ''' <summary>
    ''' Parses every VENT line into TempA.AllVents, adding one to Cp per vent. Keys write to the
    ''' last vent, so TYPE must come first. The first rejected entry stops loading with False.
    ''' </summary>
    Private Function LoadVents(ByVal Lines() As String, ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        ' Loading is all-or-nothing from the caller's view: the first rejected field returns False
        ' at once, but vents appended before that point stay in TempA.AllVents and names stay in
        ' AvailableVents.
        Try
            ' Items and item are late-bound Objects so that Split's string arrays can be indexed
            ' and reassigned freely. item is reused as the loop variable below.
            Dim Items As Object
            Dim item As Object

            For Each lin As String In Lines
                ' Upper-casing makes keys and values match without regard to case. Only NAME is
                ' re-cased afterwards; every other text value is stored upper-case.
                lin = UCase(lin)
                ' Lines without a "<" that comes before a ">" are skipped silently. Spaces are not
                ' removed, so each key and value relies on the Trim calls below.
                If InStr(lin, "<") < InStr(lin, ">") And Not InStr(lin, "<") = 0 Then

                    ' Keeps the text between the first "<" and the first ">"; for example
                    ' "<TYPE=VENT, N=V1>" gives "TYPE=VENT, N=V1".
                    lin = Mid(lin, InStr(lin, "<") + 1, InStr(lin, ">") - InStr(lin, "<") - 1)
                    Items = Split(lin, ",")

                    item = Split(Trim(Items(0)), "=")
                    ' With ChkErrors off, a line whose first field is not TYPE still goes through
                    ' the field loop and writes to whichever vent was added last.
                    If Not Trim(item(0)) = "TYPE" Then
                        If ChkErrors Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & Items(0), MsgBoxStyle.Critical)
                            Return False
                        End If
                    End If

                    For Each item In Items
                        item = Split(item, "=")
                        ' A field with no "=" fails the load even when ChkErrors is off; only the
                        ' message depends on the flag.
                        If UBound(item) < 1 Then
                            If ChkErrors Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & item(0), MsgBoxStyle.Critical)
                            End If
                            Return False
                        End If
                        ' Only the first two parts are used, so "A=B=C" is read as key A with
                        ' value B.
                        item(0) = Trim(item(0))
                        item(1) = Trim(item(1))

                        With TempA
                            Select Case item(0)
                                Case "TYPE"
                                    Select Case item(1)
                                        Case "VENT"
                                            ' ReDim Preserve needs TempA.AllVents to be an
                                            ' allocated array already; UBound on an unallocated
                                            ' array throws into the Catch.
                                            ReDim Preserve .AllVents(UBound(.AllVents) + 1)
                                            .AllVents(UBound(.AllVents)) = New Vents(Options, True)
                                            Cp = Cp + 1
                                        ' Lines of other types end this line's field loop, so none
                                        ' of their fields touch the last vent.
                                        Case "RAMP", "AREA", "HRR", "EXIT", "FLOOR", "STAIR", "LIFT"
                                            Exit For
                                        ' An unknown TYPE value fails the load with no message,
                                        ' even when ChkErrors is set.
                                        Case Else
                                            Return False
                                    End Select
                                Case "NATURAL"
                                    ' Flags are True only for the exact text TRUE. Because the
                                    ' line was upper-cased, "true" also counts; any other value
                                    ' gives False.
                                    .AllVents(UBound(.AllVents)).Nat.IsAvailable = (item(1) = "TRUE")
                                Case "VENTAREA"
                                    ' Values arrive as text and are converted to the field's type
                                    ' when assigned. A failed conversion lands in the Catch.
                                    .AllVents(UBound(.AllVents)).Nat.m2_vent = item(1)
                                Case "INLETAREA"
                                    .AllVents(UBound(.AllVents)).Nat.m2_Inlet = item(1)
                                Case "COEFFICIENT"
                                    .AllVents(UBound(.AllVents)).Nat.Coefficient = item(1)
                                Case "WINDOW"
                                    .AllVents(UBound(.AllVents)).Nat.Window = (item(1) = "TRUE")
                                Case "ROOF"
                                    ' ROOF writes the same Window flag inverted, so ROOF=TRUE
                                    ' gives Window=False. When both WINDOW and ROOF appear, the
                                    ' later one wins.
                                    .AllVents(UBound(.AllVents)).Nat.Window = Not (item(1) = "TRUE")
                                Case "WINDOWHEIGHT"
                                    .AllVents(UBound(.AllVents)).Nat.m_Height = item(1)
                                Case "NATURALSOFFIT"
                                    .AllVents(UBound(.AllVents)).Nat.m_Soffit = item(1)
                                Case "PLUMETYPE"
                                    .AllVents(UBound(.AllVents)).Nat.PlumeType = item(1)
                                Case "CHANNELLINGSCREENWIDTH"
                                    .AllVents(UBound(.AllVents)).Nat.ChannellingScreenWidth = item(1)
                                Case "BALDEPTH"
                                    .AllVents(UBound(.AllVents)).Nat.BalDepth = item(1)
                                Case "BALHEIGHT"
                                    .AllVents(UBound(.AllVents)).Nat.BalHeight = item(1)
                                Case "ADHERRED"
                                    .AllVents(UBound(.AllVents)).Nat.Adherred = (item(1) = "TRUE")
                                Case "NATURALACTIVATION"
                                    ' The value is already upper-case, so it matches the words in
                                    ' VentActivation directly.
                                    .AllVents(UBound(.AllVents)).Nat.ActivationType = VentActivation(item(1))
                                Case "NATACTIVATIONVALUE"
                                    .AllVents(UBound(.AllVents)).Nat.ActivationValue = item(1)
                                Case "MECHANICAL"
                                    .AllVents(UBound(.AllVents)).Mech.IsAvailable = (item(1) = "TRUE")
                                Case "EXTRACTRATE"
                                    .AllVents(UBound(.AllVents)).Mech.m3s_vent = item(1)
                                Case "MECHANICALSOFFIT"
                                    .AllVents(UBound(.AllVents)).Mech.m_Height = item(1)
                                Case "EXTRACTPOINTS"
                                    .AllVents(UBound(.AllVents)).Mech.NumperOfExtractPoints = item(1)
                                Case "MECHANICALACTIVATION"
                                    .AllVents(UBound(.AllVents)).Mech.ActivationType = VentActivation(item(1))
                                Case "MECHACTIVATIONVALUE"
                                    .AllVents(UBound(.AllVents)).Mech.ActivationValue = item(1)
                                Case "NAME", "N"
                                    If Len(item(1)) > 0 Then
                                        ' Re-cases the name so that only its first letter is
                                        ' capital, e.g. "VENT1" becomes "Vent1".
                                        .AllVents(UBound(.AllVents)).Name = UCase(Left(item(1), 1)) & LCase(Right(item(1), Len(item(1)) - 1))
                                    Else
                                        If ChkErrors Then
                                            MsgBox("A Vent must have a name:" & vbCr & item(1), MsgBoxStyle.Critical)
                                        End If
                                        ' An empty name always fails here, unlike stairs, which
                                        ' accept it when ChkErrors is off.
                                        Return False
                                    End If
                                    ' The check uses the upper-case input, so names that differ
                                    ' only in case clash. AvailableVents is a separate list from
                                    ' the floor, stair, ramp and exit names.
                                    If AvailableVents.Contains(item(1)) Then
                                        If ChkErrors Then
                                            MsgBox("A Vent has been named with the same name as another Vent.  This is not permitted: " & vbCr & item(1), MsgBoxStyle.Critical)
                                        End If
                                        Return False
                                    Else
                                        AvailableVents.Add(item(1))
                                    End If
                                ' Any key not listed above fails the whole load, so a new vent key
                                ' must be added here before it appears in input.
                                Case Else
                                    If ChkErrors Then
                                        MsgBox("An unrecognised input was found please correct:" & vbCr & item(0), MsgBoxStyle.Critical)
                                    End If
                                    Return False
                            End Select
                        End With
                    Next
                End If
            Next

            Return True

        Catch ex As Exception
            ' The message is shown even when ChkErrors is off.
            MsgBox("Error reading input.  Check Vent Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The activation words LoadSurface writes; anything else is taken as Time.
    ''' </summary>
    Private Function VentActivation(ByVal Value As String) As Vents.When_
        ' The words match only in upper case, which holds for values from the upper-cased vent
        ' lines. For example "TEMP" gives Temperature, while "TIME" or an empty value falls to
        ' Time.
        Select Case Value
            Case "SPRINKLERS" : Return Vents.When_.Sprinkers
            Case "TEMP" : Return Vents.When_.Temperature
            Case "VISIBILITY" : Return Vents.When_.Visibility
            Case Else : Return Vents.When_.Time
        End Select
    End Function

    ''' <summary>
    ''' Parses every STAIR line into TempA.AllStairs, adding one to Cp per stair. GenerateStairZones
    ''' later turns each stair into one zone per landing.
    ''' </summary>
    Private Function LoadStairs(ByVal Lines() As String, ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        ' These late-bound Objects hold Split results; Pair is reused as the field loop variable.
        Dim rawdata, Pair, datum, rawExitData As Object
        Dim newExit As Exits.ExitData
        Dim aVent As Vents

        Try
            For Each line As String In Lines
                line = UCase(line)
                If InStr(line, "<") < InStr(line, ">") And InStr(line, "<") <> 0 Then

                    ' The same bracket extraction as for vents: the text between the first "<" and
                    ' the first ">".
                    line = Mid(line, InStr(line, "<") + 1, (InStr(line, ">") - InStr(line, "<")) - 1)
                    rawdata = Split(line, ",")
                    Pair = Split(Trim(rawdata(0)), "=")
                    ' With ChkErrors off, a line that doesn't start with TYPE is still read, and
                    ' its fields write to the last stair added.
                    If Trim(Pair(0)) <> "TYPE" Then
                        If ChkErrors = True Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & rawdata(0), MsgBoxStyle.Critical)
                            Return (False)
                        End If
                    End If
                    For Each Pair In rawdata
                        Pair = Split(Pair, "=")
                        If UBound(Pair) < 1 Then
                            If ChkErrors = True Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                            End If
                            Return (False)
                        End If
                        Pair(0) = Trim(Pair(0))
                        Pair(1) = Trim(Pair(1))
                        Select Case Pair(0)
                            Case "TYPE"
                                Select Case Pair(1)
                                    Case "STAIR"
                                        ' Needs TempA.AllStairs to be an allocated array. Every
                                        ' later field on the line writes to this new last element,
                                        ' so TYPE must come first.
                                        ReDim Preserve TempA.AllStairs(UBound(TempA.AllStairs) + 1)
                                        TempA.AllStairs(UBound(TempA.AllStairs)) = New Zones(Options, True, False)
                                        TempA.AllStairs(UBound(TempA.AllStairs)).Type = Zones.ZoneType.Stair
                                        Cp += 1
                                    ' Other element types end this line's field loop without
                                    ' changing the stairs.
                                    Case "RAMP", "AREA", "HRR", "LIFT", "VENT", "EXIT", "FLOOR"
                                        Exit For
                                    Case Else
                                        Return (False)
                                End Select

                            Case "LENGTH", "L"
                                ' The text is converted when assigned; a value that doesn't
                                ' convert throws into the Catch.
                                TempA.AllStairs(UBound(TempA.AllStairs)).Length = Pair(1)
                            Case "WIDTH", "W"
                                TempA.AllStairs(UBound(TempA.AllStairs)).Width = Pair(1)
                            Case "HEIGHT", "H"
                                TempA.AllStairs(UBound(TempA.AllStairs)).Height = Pair(1)
                            Case "TREADWIDTH", "T"
                                TempA.AllStairs(UBound(TempA.AllStairs)).TreadWidth = Pair(1)
                            Case "FLOORS", "F"
                                ' FLOORS (or F) sets the landing count that GenerateStairZones
                                ' later expands into zones.
                                TempA.AllStairs(UBound(TempA.AllStairs)).Landings = Pair(1)
                            Case "DIRECTION"
                                ' Any value but DOWN sets DirectionDown to False.
                                TempA.AllStairs(UBound(TempA.AllStairs)).DirectionDown = (Pair(1) = "DOWN")
                            Case "EXITTOSTAIR"
                                ' A value other than TOP, BOTTOM, LEFT or RIGHT leaves the
                                ' direction as it was, with no error.
                                Select Case Pair(1)
                                    Case "TOP"
                                        TempA.AllStairs(UBound(TempA.AllStairs)).ExitToStairLiftDirection = Zones.Direction.North
                                    Case "BOTTOM"
                                        TempA.AllStairs(UBound(TempA.AllStairs)).ExitToStairLiftDirection = Zones.Direction.South
                                    Case "LEFT"
                                        TempA.AllStairs(UBound(TempA.AllStairs)).ExitToStairLiftDirection = Zones.Direction.West
                                    Case "RIGHT"
                                        TempA.AllStairs(UBound(TempA.AllStairs)).ExitToStairLiftDirection = Zones.Direction.East
                                End Select
                            Case "ORIGIN", "O"
                                ' Expects "X:Y:Z"; fewer than three parts throws into the Catch.
                                datum = Split(Pair(1), ":")
                                If Options.General.SnapToGrid = True Then
                                    ' Fix truncates toward zero, so "2.7:-1.3:0" becomes 2, -1 and
                                    ' 0 when snapping is on.
                                    datum(0) = Fix(datum(0))
                                    datum(1) = Fix(datum(1))
                                    datum(2) = Fix(datum(2))
                                End If
                                TempA.AllStairs(UBound(TempA.AllStairs)).Position.X = datum(0)
                                TempA.AllStairs(UBound(TempA.AllStairs)).Position.Y = datum(1)
                                TempA.AllStairs(UBound(TempA.AllStairs)).Position.Z = datum(2)

                            Case "EXIT", "E"
                                ' Name(spec):Zone, read as the floor and lift exits are.
                                rawExitData = Split(Pair(1), ":")
                                newExit = New Exits.ExitData
                                rawExitData(0) = Trim(rawExitData(0))
                                rawExitData(1) = Trim(rawExitData(1))
                                ' ReadLocationSpec strips the bracket from rawExitData(0) in place
                                ' and returns the side. For example "D1(N2.5)" leaves "D1", offset
                                ' 2.5 and the side for N.
                                newExit.Direction = ReadLocationSpec(rawExitData(0), newExit.Offset)
                                newExit.ExitName = rawExitData(0)
                                newExit.ZoneName = rawExitData(1)
                                ' Every EXIT adds a new entry here, so a stair can keep several
                                ' exits.
                                TempA.AllStairs(UBound(TempA.AllStairs)).ExitTo_.Add(newExit)
                                ' The reference keeps the trimmed input text with its bracket,
                                ' e.g. "D1(N2.5):LOBBY", not the stripped name.
                                TempA.AllStairs(UBound(TempA.AllStairs)).MyExits_Ref.Add(Trim(Pair(1)))

                            Case "VENT", "V"
                                datum = Split(Pair(1), ":")
                                aVent = New Vents(Options, True)
                                datum(0) = Trim(datum(0))
                                ' Read the same way as an exit. Only the name part is trimmed, so
                                ' the target zone keeps any spaces around it.
                                aVent.myLandE.Direction = ReadLocationSpec(datum(0), aVent.myLandE.Offset)
                                aVent.myLandE.VentName = datum(0)
                                aVent.myLandE.ZoneToVentName = datum(1)
                                ' The vent lives only in this stair's MyVents; it is not added to
                                ' TempA.AllVents.
                                TempA.AllStairs(UBound(TempA.AllStairs)).MyVents.Add(aVent)
                                TempA.AllStairs(UBound(TempA.AllStairs)).MyVents_Ref.Add(Trim(Pair(1)))

                            Case "POPULATION", "P"
                                TempA.AllStairs(UBound(TempA.AllStairs)).InitialPopulation = Pair(1)
                            Case "DENSITY", "DEN"
                                TempA.AllStairs(UBound(TempA.AllStairs)).Density = Pair(1)
                            Case "PREMOVEMENTTIME", "PRE"
                                TempA.AllStairs(UBound(TempA.AllStairs)).t_preDist = Pair(1)
                            Case "WALKINGSPEED"
                                TempA.AllStairs(UBound(TempA.AllStairs)).WalkingSpeedDist = Pair(1)

                            Case "NAME", "N"
                                If Len(Pair(1)) > 0 Then
                                    TempA.AllStairs(UBound(TempA.AllStairs)).Name = UCase(Left$(Pair(1), 1)) & LCase(Right$(Pair(1), Len(Pair(1)) - 1))
                                Else
                                    If ChkErrors = True Then
                                        MsgBox("A Stair must have a name:" & vbCr & Pair(1), MsgBoxStyle.Critical)
                                        Return (False)
                                    Else
                                        ' With ChkErrors off, an empty name is stored as "". The
                                        ' empty text is then checked and added to the shared list
                                        ' below, so a second unnamed stair fails as a duplicate.
                                        TempA.AllStairs(UBound(TempA.AllStairs)).Name = ""
                                    End If
                                End If
                                ' The list is shared with floors, ramps and exits, and the check
                                ' uses the upper-case input, so names that differ only in case
                                ' clash.
                                If AvailableFloorsAndStairsAndRampsAndExits.Contains(Pair(1)) Then
                                    ' The duplicate stops the load and shows this message even
                                    ' when ChkErrors is off.
                                    MsgBox("A Stair has been named with the same name as another stair or floor.  This is not permitted: " & vbCr & Pair(1), MsgBoxStyle.Critical)
                                    Return (False)
                                Else
                                    AvailableFloorsAndStairsAndRampsAndExits.Add(Pair(1))
                                End If

                            ' An unrecognised key fails the load; the message is shown only when
                            ' ChkErrors is set.
                            Case Else
                                If ChkErrors = True Then
                                    MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                                End If
                                Return (False)
                        End Select
                    Next
                End If
            Next
            Return (True)
        Catch ex As Exception
            ' Shown regardless of ChkErrors; stairs added before the failure stay in
            ' TempA.AllStairs.
            MsgBox("Error reading input.  Check Stair Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Reads the bracket of Name(spec) as the floor and lift loaders do: a number is the offset,
    ''' otherwise the first letter (N, S, E, W) gives the side and its digits the offset. Name is
    ''' left without the bracket; the side is returned as an OutsideDirection value (0 =
    ''' Automatic), and with no bracket the offset is -1.
    ''' </summary>
    Private Function ReadLocationSpec(ByRef Name As Object, ByRef Offset As Single) As Integer
        Dim Spec As String = "", Digits As String = ""
        ' Defaults are side 0 and offset -1, which stand when there is no valid bracket.
        ReadLocationSpec = 0
        Offset = -1
        ' The bracket is read only when a "(" comes before a ")".
        If InStr(Name, "(") < InStr(Name, ")") And InStr(Name, "(") <> 0 Then
            ' Takes the text between the first "(" and the last ")"; for example "D1(N2.5)" gives
            ' "N2.5".
            Spec = Left(Name, InStrRev(Name, ")") - 1)
            Spec = Right(Spec, Spec.Length - Spec.IndexOf("(") - 1)
            ' Because Name is passed ByRef, the caller's text loses the bracket, e.g. "D1(N2.5)"
            ' becomes "D1".
            Name = Trim(Replace(Name, "(" & Spec & ")", ""))
            Spec = Trim(Spec)
            ' A purely numeric bracket such as "(3)" sets offset 3 and keeps side 0.
            If IsNumeric(Spec) Then
                Offset = CSng(Spec)
            Else
                For Each c As Char In Spec
                    If Char.IsLetter(c) Then
                        ' Only the first letter counts. Its position in "NSEW" gives N 1, S 2, E 3
                        ' and W 4, and any other letter gives 0.
                        ReadLocationSpec = InStr("NSEW", c)
                        Exit For
                    End If
                Next
                For Each c As Char In Spec
                    ' Digits and dots are gathered from anywhere in the bracket, so "N2.5" gives
                    ' "2.5".
                    If Char.IsNumber(c) Or c = "."c Then Digits &= c
                Next
                ' When nothing numeric remains, as in "N" or "N1.2.3", the offset becomes 0, not
                ' -1.
                Offset = If(IsNumeric(Digits), CSng(Digits), 0)
            End If
        End If
    End Function

End Module
