' Parses lift definitions from the angle-bracketed item lines of an input file into the
' TTAMAnalysis being built, appending one Zones object for each item whose TYPE is LIFT. Each
' bracketed item is split into comma-separated KEY=VALUE pairs; the TYPE pair creates the lift,
' and every later pair writes to the most recently appended lift, so TYPE has to come first. Exit
' and vent pairs can carry a parenthesised location spec, which is decoded into a compass
' direction and an offset, and the raw text is also kept in the lift's reference lists. Lift names
' are recorded in the AvailableFloorsAndStairsAndRampsAndExits list so that duplicates are
' rejected.
Partial Module mod_LoadData

    ''' <summary>
    ''' Returns True once every line has been read, and False on the first rejected pair or on any
    ''' exception; lifts appended before a failure stay in TempA.AllLifts. ChkErrors mainly decides
    ''' whether message boxes appear, and whether a few checks stop the load. Cp is raised once per
    ''' lift created, so the caller sees a running count. TempA.AllLifts must already be an array,
    ''' possibly empty, because UBound is taken on it before each append.
    ''' </summary>
    Private Function LoadLifts(ByVal Lines() As String, ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        Dim Pair As Object, line As String
        Dim datum
        Dim rawdata As Object
        Dim VentChar As Integer
        Dim newExit As Exits.ExitData
        Dim cLocationSpec As String
        Dim ExitChar As Integer
        Dim rawExitData As Object
        Dim ventDetails As Object
        Dim aVent As Vents

        Try
            For Each line In Lines
                ' Upper-casing the whole line makes key and value matching case-insensitive, but
                ' it also means every name, exit and vent text stored below is upper case.
                line = UCase(line)
                ' Only lines with a "<" that comes before a ">" are treated as items, and text
                ' outside the brackets is ignored.
                If InStr(line, "<") < InStr(line, ">") And InStr(line, "<") <> 0 Then

                    'We have a new item
                    Replace(line, " ", "")

                    ' Keeps the text strictly between the first "<" and the first ">", e.g.
                    ' "<TYPE=LIFT, NAME=L1>" gives "TYPE=LIFT, NAME=L1".
                    line = Mid(line, InStr(line, "<") + 1, (InStr(line, ">") - InStr(line, "<")) - 1)
                    rawdata = Split(line, ",")
                    ' At this point Pair holds only the first entry split on "=", so that its key
                    ' can be checked; the loop below overwrites it.
                    Pair = Split(Trim(rawdata(0)), "=")
                    'We expect the first data to be a Type variable.
                    If Trim(Pair(0)) <> "TYPE" Then
                        ' With ChkErrors off, a first entry that is not TYPE is tolerated and the
                        ' pairs are still processed.
                        If ChkErrors = True Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & rawdata(0), MsgBoxStyle.Critical)
                            Return (False)
                        End If
                    End If
                    ' The TYPE entry is visited again here and handled by the first Case, so the
                    ' lift exists before the following pairs are applied to it.
                    For Each Pair In rawdata
                        'Split the data into name/value pairs    
                        Pair = Split(Pair, "=")
                        'Check that we have at least 2 values
                        If UBound(Pair) < 1 Then
                            If ChkErrors = True Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                            End If
                            Return (False)
                        End If
                        Pair(0) = Trim(Pair(0))
                        Pair(1) = Trim(Pair(1))
                        ' Every key after TYPE writes to the last element of TempA.AllLifts, which
                        ' is the lift just created by this item's TYPE pair.
                        Select Case Pair(0)
                            Case "TYPE"
                                'Testing what type of data we are going to have
                                Select Case Pair(1)
                                    Case "LIFT"
                                        ' Grows the array by one and keeps earlier lifts; on an
                                        ' empty array UBound is -1, so the first lift lands at
                                        ' index 0.
                                        ReDim Preserve TempA.AllLifts(UBound(TempA.AllLifts) + 1)
                                        TempA.AllLifts(UBound(TempA.AllLifts)) = New Zones(Options, True, False)
                                        TempA.AllLifts(UBound(TempA.AllLifts)).Type = Zones.ZoneType.Lift
                                        ' Cp counts only lifts, not the item types that are
                                        ' skipped below.
                                        Cp += 1

                                    ' These types are accepted but not loaded here; Exit For
                                    ' abandons the rest of this item's pairs, and the outer loop
                                    ' moves on to the next line.
                                    Case "RAMP", "AREA", "HRR", "STAIR", "VENT", "EXIT", "FLOOR"
                                        'Allowable - skip the rest of this line
                                        'Not here with Lifts
                                        Exit For
                                    Case Else
                                        ' An unknown TYPE value fails the load without a message,
                                        ' even when ChkErrors is on.
                                        Return (False)
                                End Select

                            Case "LENGTH", "L"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Length = Pair(1)

                            Case "WIDTH", "W"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Width = Pair(1)

                            Case "HEIGHT", "H"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Height = Pair(1)

                            ' FLOORS is accepted so that it is not reported as unrecognised, but
                            ' its value is discarded.
                            Case "FLOORS", "F"
                                'Do nothing here, as we do not need to know

                            Case "EXITTOLIFT"

                                ' Maps side names onto compass directions (TOP to North, BOTTOM to
                                ' South, LEFT to West, RIGHT to East); any other value leaves the
                                ' direction as it was.
                                Select Case Pair(1)
                                    Case "TOP"
                                        TempA.AllLifts(UBound(TempA.AllLifts)).ExitToStairLiftDirection = Zones.Direction.North
                                    Case "BOTTOM"
                                        TempA.AllLifts(UBound(TempA.AllLifts)).ExitToStairLiftDirection = Zones.Direction.South
                                    Case "LEFT"
                                        TempA.AllLifts(UBound(TempA.AllLifts)).ExitToStairLiftDirection = Zones.Direction.West
                                    Case "RIGHT"
                                        TempA.AllLifts(UBound(TempA.AllLifts)).ExitToStairLiftDirection = Zones.Direction.East
                                End Select

                            Case "ORIGIN", "O"
                                ' ORIGIN is X:Y:Z separated by colons; fewer than three parts
                                ' raises an index error, which the Catch turns into a False
                                ' result.
                                datum = Split(Pair(1), ":")
                                If Options.General.SnapToGrid = True Then
                                    ' Fix truncates toward zero, so "3.7" becomes 3 and "-2.5"
                                    ' becomes -2, snapping each coordinate to whole units.
                                    datum(0) = Fix(datum(0))
                                    datum(1) = Fix(datum(1))
                                    datum(2) = Fix(datum(2))
                                End If
                                TempA.AllLifts(UBound(TempA.AllLifts)).Position.X = datum(0)
                                TempA.AllLifts(UBound(TempA.AllLifts)).Position.Y = datum(1)
                                TempA.AllLifts(UBound(TempA.AllLifts)).Position.Z = datum(2)

                            Case "EXIT", "E"
                                ' The EXIT value has the form NAME(spec):ZONE, with the spec
                                ' optional; the part before the colon is the exit and the part
                                ' after it is the zone it leads to.
                                rawExitData = Split(Pair(1), ":")
                                'Now we have to create a whole new exit data and add it to the list!!!
                                newExit = New Exits.ExitData
                                rawExitData(0) = Trim(rawExitData(0))
                                rawExitData(1) = Trim(rawExitData(1))
                                'Very often we will have not declared a direction, or if it is a Door
                                newExit.Direction = Exits.ExitData.OutsideDirection.Automatic
                                ' An Offset of -1 marks that no location spec was given, which is
                                ' distinct from 0; the code below sets 0 when a spec has letters
                                ' but no number.
                                newExit.Offset = -1

                                'Let's see whether or not we can input a direction 
                                'or a specific distance along a wall
                                cLocationSpec = ""
                                ' The spec is parsed only when an opening parenthesis appears
                                ' before a closing one in the exit name.
                                If InStr(rawExitData(0), "(") < InStr(rawExitData(0), ")") And InStr(rawExitData(0), "(") <> 0 Then
                                    'Let's see if there is an exit direction
                                    'Let's try and find the offset or 'w'also...
                                    cLocationSpec = Left(rawExitData(0), InStrRev(rawExitData(0), ")") - 1)
                                    cLocationSpec = Right(cLocationSpec, cLocationSpec.Length - cLocationSpec.IndexOf("(") - 1)
                                    ' Removes the parenthesised spec so that only the exit name is
                                    ' left, e.g. "DOOR1".
                                    rawExitData(0) = Trim(Replace(rawExitData(0), "(" & cLocationSpec & ")", ""))
                                    cLocationSpec = Trim(cLocationSpec)
                                    ' A purely numeric spec such as "(3)" sets only the offset and
                                    ' keeps the Automatic direction.
                                    If IsNumeric(cLocationSpec) Then
                                        newExit.Offset = CSng(cLocationSpec)
                                    Else
                                        ' Only the first letter in the spec decides the direction;
                                        ' any letter other than N, E, S or W gives Automatic.
                                        For ExitChar = 0 To cLocationSpec.Length - 1
                                            If Char.IsLetter(cLocationSpec(ExitChar)) Then
                                                Select Case UCase(cLocationSpec(ExitChar))
                                                    Case "N"
                                                        newExit.Direction = Exits.ExitData.OutsideDirection.North
                                                    Case "E"
                                                        newExit.Direction = Exits.ExitData.OutsideDirection.East
                                                    Case "S"
                                                        newExit.Direction = Exits.ExitData.OutsideDirection.South
                                                    Case "W"
                                                        newExit.Direction = Exits.ExitData.OutsideDirection.West
                                                    Case Else
                                                        newExit.Direction = Exits.ExitData.OutsideDirection.Automatic
                                                        'If a Door then Automatic is OK too...!
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                        'Let's try and find the distance into the zone
                                        Dim cDistance As String = ""
                                        ' Gathers every digit and dot in the spec, wherever they
                                        ' sit, so "N2.5" yields "2.5" and an offset of 2.5.
                                        For ExitChar = 0 To cLocationSpec.Length - 1
                                            If Char.IsNumber(cLocationSpec(ExitChar)) Or cLocationSpec(ExitChar).ToString = "." Then
                                                cDistance &= cLocationSpec(ExitChar)
                                            End If
                                        Next
                                        If IsNumeric(cDistance) = True Then
                                            newExit.Offset = CSng(cDistance)
                                        Else
                                            ' A spec with no usable number, such as "(W)", gets
                                            ' offset 0 rather than the -1 default.
                                            newExit.Offset = 0 'i.e. no offset
                                        End If
                                    End If
                                End If

                                newExit.ExitName = rawExitData(0)
                                newExit.ZoneName = rawExitData(1)
                                TempA.AllLifts(UBound(TempA.AllLifts)).ExitTo_.Add(newExit)
                                ' The reference string rebuilds the exit as it was written, with
                                ' the trimmed spec back in parentheses when one was given, e.g.
                                ' "DOOR1(N2.5):ZONE".
                                If cLocationSpec = "" Then
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyExits_Ref.Add(rawExitData(0) & ":" & rawExitData(1))
                                Else
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyExits_Ref.Add(rawExitData(0) & "(" & cLocationSpec & ")" & ":" & rawExitData(1))

                                End If

                            Case "VENT", "V"
                                ' VENT uses the same NAME(spec):ZONE form and the same spec
                                ' decoding as EXIT, but stores the results in the vent's myLandE.
                                ventDetails = Split(Pair(1), ":")
                                aVent = New Vents(Options, True)
                                'Very often we will have not declared a direction
                                aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                                aVent.myLandE.Offset = -1

                                'Let's see whether or not we can input a direction 
                                'or a specific distance along a wall
                                cLocationSpec = ""
                                If InStr(ventDetails(0), "(") < InStr(ventDetails(0), ")") And InStr(ventDetails(0), "(") <> 0 Then
                                    'Let's see if there is an exit direction
                                    'Let's try and find the offset or 'w'also...
                                    cLocationSpec = Left(ventDetails(0), InStrRev(ventDetails(0), ")") - 1)
                                    cLocationSpec = Right(cLocationSpec, cLocationSpec.Length - cLocationSpec.IndexOf("(") - 1)
                                    ventDetails(0) = Trim(Replace(ventDetails(0), "(" & cLocationSpec & ")", ""))
                                    cLocationSpec = Trim(cLocationSpec)
                                    If IsNumeric(cLocationSpec) Then
                                        aVent.myLandE.Offset = CSng(cLocationSpec)
                                    Else
                                        ' As for exits, the first letter picks the direction, and
                                        ' the digits and dots collected below give the offset.
                                        For VentChar = 0 To cLocationSpec.Length - 1
                                            If Char.IsLetter(cLocationSpec(VentChar)) Then
                                                Select Case UCase(cLocationSpec(VentChar))
                                                    Case "N"
                                                        aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.North
                                                    Case "E"
                                                        aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.East
                                                    Case "S"
                                                        aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.South
                                                    Case "W"
                                                        aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.West
                                                    Case Else
                                                        aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                        'Let's try and find the distance into the zone
                                        Dim cDistance As String = ""
                                        For VentChar = 0 To cLocationSpec.Length - 1
                                            If Char.IsNumber(cLocationSpec(VentChar)) Or cLocationSpec(VentChar).ToString = "." Then
                                                cDistance &= cLocationSpec(VentChar)
                                            End If
                                        Next
                                        If IsNumeric(cDistance) = True Then
                                            aVent.myLandE.Offset = CSng(cDistance)
                                        Else
                                            aVent.myLandE.Offset = 0 'i.e. no offset
                                        End If
                                    End If
                                End If

                                aVent.myLandE.VentName = ventDetails(0)
                                aVent.myLandE.ZoneToVentName = ventDetails(1)

                                ' A direction is kept only for vents that lead to OUTSIDE; any
                                ' other target zone resets it to Automatic after the spec has been
                                ' parsed.
                                If UCase(aVent.myLandE.ZoneToVentName) <> "OUTSIDE" Then
                                    aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                                End If
                                ' The vent is added to the lift even when its direction has been
                                ' reset.
                                TempA.AllLifts(UBound(TempA.AllLifts)).MyVents.Add(aVent)

                                ' The vent reference keeps the written form, such as
                                ' "V1(S2):OUTSIDE", in the same way as the exit references.
                                If cLocationSpec = "" Then
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyVents_Ref.Add(ventDetails(0) & ":" & ventDetails(1))
                                Else
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyVents_Ref.Add(ventDetails(0) & "(" & cLocationSpec & ")" & ":" & ventDetails(1))
                                End If


                            Case "SPEED"
                                ' These lift values are assigned straight from the text, and
                                ' conversion is left to the assignment.
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.Speed = Pair(1)

                            Case "MAXWAITTIME"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.MaxTimeWaiting = Pair(1)

                            Case "DOOROPENTIME"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.TimeDoorsOpen = Pair(1)

                            Case "TIMETOMAXSPEED"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.TimeToMaxSpeed = Pair(1)

                            Case "NAME", "N"
                                'Check if we've already named this item or if it has zero length

                                'Always make sure the first letter has a Capital

                                If Len(Pair(1)) > 0 Then
                                    ' Capitalises only the first letter and lower-cases the rest,
                                    ' e.g. "LIFTA" becomes "Lifta".
                                    TempA.AllLifts(UBound(TempA.AllLifts)).Name = UCase(Left$(Pair(1), 1)) & LCase(Right$(Pair(1), Len(Pair(1)) - 1))
                                Else
                                    ' When ChkErrors is off, an empty name is stored instead of
                                    ' stopping the load.
                                    If ChkErrors = True Then
                                        MsgBox("A Lift must have a name:" & vbCr & Pair(1), MsgBoxStyle.Critical)
                                        Return (False)
                                    Else
                                        'We need to make sure that we do get a name.
                                        TempA.AllLifts(UBound(TempA.AllLifts)).Name = ""
                                    End If
                                End If

                                ' The duplicate check compares the upper-case raw value, not the
                                ' capitalised Name, and it runs whatever ChkErrors is, showing its
                                ' message either way.
                                If AvailableFloorsAndStairsAndRampsAndExits.Contains(Pair(1)) Then
                                    'Error here - we have already named this floor/stair
                                    MsgBox("A Lift has been named with the same name as another Lift, Stair or Floor.  This is not permitted: " & vbCr & Pair(1), MsgBoxStyle.Critical)
                                    Return (False)
                                Else
                                    'Let's add it to the list
                                    AvailableFloorsAndStairsAndRampsAndExits.Add(Pair(1))
                                End If

                            Case Else
                                ' Any unknown key stops the load, and the message is shown only
                                ' when ChkErrors is on.
                                If ChkErrors = True Then
                                    MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                                End If
                                Return (False)
                        End Select
                    Next

                End If

            Next
            ' Reached only when every bracketed line was accepted.
            Return (True)
        Catch ex As Exception
            ' Any runtime error, such as an EXIT or VENT value without a colon or an ORIGIN with
            ' too few parts, is reported here and turned into a False result.
            MsgBox("Error reading input.  Check Lift Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            Return (False)
        End Try

    End Function

End Module
