Partial Module mod_LoadData

    ''' <summary>
    ''' Parses every lift entry in Lines into TempA.AllLifts and adds one to Cp for each lift
    ''' created. It returns False at the first entry it cannot accept, so later lines are not read.
    ''' Other item types on the same lines are skipped.
    ''' </summary>
    Private Function LoadLifts(ByVal Lines() As String, ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        Dim temp As Object, line As String
        Dim datum
        Dim rawdata As Object
        Dim cm As Integer
        Dim newExit As Exits.ExitData
        Dim cExitOffset As String
        Dim Direction As Integer
        Dim rawExitData As Object
        Dim ventDetails As Object
        Dim aVent As Vents

        Try
            For Each line In Lines
                ' The whole line is upper-cased, so keys and values match regardless of case, and
                ' exit, vent and zone names are stored in upper case.
                line = UCase(line)
                ' Only lines with a "<" before the first ">" are read. Everything outside that
                ' first pair of brackets is ignored.
                If InStr(line, "<") < InStr(line, ">") And InStr(line, "<") <> 0 Then

                    'We have a new item
                    Replace(line, " ", "")

                    ' For example, "<TYPE=LIFT, L=2>" gives "TYPE=LIFT, L=2".
                    line = Mid(line, InStr(line, "<") + 1, (InStr(line, ">") - InStr(line, "<")) - 1)
                    rawdata = Split(line, ",")
                    temp = Split(Trim(rawdata(0)), "=")
                    'We expect the first data to be a Type variable.
                    If Trim(temp(0)) <> "TYPE" Then
                        ' With ChkErrors off, a line whose first pair is not TYPE is still read
                        ' pair by pair.
                        If ChkErrors = True Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & rawdata(0), MsgBoxStyle.Critical)
                            Return (False)
                        End If
                    End If
                    ' Every key other than TYPE writes to the last element of AllLifts, so the
                    ' line relies on TYPE=LIFT having come first.
                    For Each temp In rawdata
                        'Split the data into name/value pairs    
                        temp = Split(temp, "=")
                        'Check that we have at least 2 values
                        If UBound(temp) < 1 Then
                            ' A pair with no "=" fails the load even when ChkErrors is off; only
                            ' the message is suppressed.
                            If ChkErrors = True Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & temp(0), MsgBoxStyle.Critical)
                            End If
                            Return (False)
                        End If
                        temp(0) = Trim(temp(0))
                        temp(1) = Trim(temp(1))
                        Select Case temp(0)
                            Case "TYPE"
                                'Testing what type of data we are going to have
                                Select Case temp(1)
                                    Case "LIFT"
                                        ReDim Preserve TempA.AllLifts(UBound(TempA.AllLifts) + 1)
                                        TempA.AllLifts(UBound(TempA.AllLifts)) = New Zones(Options, True, False)
                                        TempA.AllLifts(UBound(TempA.AllLifts)).Type = Zones.ZoneType.Lift
                                        Cp += 1

                                    ' Exit For leaves only the pair loop, so the rest of a
                                    ' non-lift line is ignored and the next line is read.
                                    Case "RAMP", "AREA", "HRR", "STAIR", "VENT", "EXIT", "FLOOR"
                                        'Allowable - skip the rest of this line
                                        'Not here with Lifts
                                        Exit For
                                    Case Else
                                        ' An unknown TYPE fails the load without a message.
                                        Return (False)
                                End Select

                            Case "LENGTH", "L"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Length = temp(1)

                            Case "WIDTH", "W"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Width = temp(1)

                            Case "HEIGHT", "H"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Height = temp(1)

                            Case "FLOORS", "F"
                                'Do nothing here, as we do not need to know

                            Case "EXITTOLIFT"

                                ' Any value other than the four listed leaves the lift's current
                                ' direction unchanged.
                                Select Case temp(1)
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
                                ' ORIGIN is X:Y:Z. With snapping on, Fix truncates toward zero, so
                                ' "1.7:-2.2:0" becomes 1, -2, 0. Fewer than three parts throws,
                                ' and the Catch below reports it.
                                datum = Split(temp(1), ":")
                                If Options.General.SnapToGrid = True Then
                                    datum(0) = Fix(datum(0))
                                    datum(1) = Fix(datum(1))
                                    datum(2) = Fix(datum(2))
                                End If
                                TempA.AllLifts(UBound(TempA.AllLifts)).Position.X = datum(0)
                                TempA.AllLifts(UBound(TempA.AllLifts)).Position.Y = datum(1)
                                TempA.AllLifts(UBound(TempA.AllLifts)).Position.Z = datum(2)

                            Case "EXIT", "E"
                                ' The value has the form Name(spec):Zone. With no ":",
                                ' rawExitData(1) throws, and the Catch below reports it.
                                rawExitData = Split(temp(1), ":")
                                'Now we have to create a whole new exit data and add it to the list!!!
                                newExit = New Exits.ExitData
                                rawExitData(0) = Trim(rawExitData(0))
                                rawExitData(1) = Trim(rawExitData(1))
                                'Very often we will have not declared a direction, or if it is a Door
                                newExit.Direction = Exits.ExitData.OutsideDirection.Automatic
                                ' Offset -1 marks that no position was given. Automatic is kept
                                ' unless a direction letter is found.
                                newExit.Offset = -1

                                'Let's see whether or not we can input a direction 
                                'or a specific distance along a wall
                                cExitOffset = ""
                                ' The spec is the text between the first "(" and the last ")" in
                                ' the exit name.
                                If InStr(rawExitData(0), "(") < InStr(rawExitData(0), ")") And InStr(rawExitData(0), "(") <> 0 Then
                                    'Let's see if there is an exit direction
                                    'Let's try and find the offset or 'w'also...
                                    cExitOffset = Left(rawExitData(0), InStrRev(rawExitData(0), ")") - 1)
                                    ' For example, "DOOR1(N2.5)" gives a spec of "N2.5" and leaves
                                    ' the name as "DOOR1".
                                    cExitOffset = Right(cExitOffset, cExitOffset.Length - cExitOffset.IndexOf("(") - 1)
                                    rawExitData(0) = Trim(Replace(rawExitData(0), "(" & cExitOffset & ")", ""))
                                    cExitOffset = Trim(cExitOffset)
                                    ' A purely numeric spec sets only the offset, and the
                                    ' direction stays Automatic.
                                    If IsNumeric(cExitOffset) Then
                                        newExit.Offset = CSng(cExitOffset)
                                    Else
                                        ' Only the first letter decides the direction. "X" gives
                                        ' Automatic, and any later letters are ignored.
                                        For Direction = 0 To cExitOffset.Length - 1
                                            If Char.IsLetter(cExitOffset(Direction)) Then
                                                Select Case UCase(cExitOffset(Direction))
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
                                        ' Digits and dots are gathered from anywhere in the spec.
                                        ' "N2.5" gives 2.5, while "N" alone or "1.2.3" gives 0.
                                        For Direction = 0 To cExitOffset.Length - 1
                                            If Char.IsNumber(cExitOffset(Direction)) Or cExitOffset(Direction).ToString = "." Then
                                                cDistance &= cExitOffset(Direction)
                                            End If
                                        Next
                                        If IsNumeric(cDistance) = True Then
                                            newExit.Offset = CSng(cDistance)
                                        Else
                                            newExit.Offset = 0 'i.e. no offset
                                        End If
                                    End If
                                End If

                                newExit.ExitName = rawExitData(0)
                                newExit.ZoneName = rawExitData(1)
                                TempA.AllLifts(UBound(TempA.AllLifts)).ExitTo_.Add(newExit)
                                ' The reference keeps the trimmed spec, for example
                                ' "DOOR1(N2.5):ZONE2", so the spec can be recovered later.
                                If cExitOffset = "" Then
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyExits_Ref.Add(rawExitData(0) & ":" & rawExitData(1))
                                Else
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyExits_Ref.Add(rawExitData(0) & "(" & cExitOffset & ")" & ":" & rawExitData(1))

                                End If

                            ' Vents use the same Name(spec):Zone syntax and parsing as exits.
                            Case "VENT", "V"
                                ventDetails = Split(temp(1), ":")
                                aVent = New Vents(Options, True)
                                'Very often we will have not declared a direction
                                aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                                aVent.myLandE.Offset = -1

                                'Let's see whether or not we can input a direction 
                                'or a specific distance along a wall
                                cExitOffset = ""
                                If InStr(ventDetails(0), "(") < InStr(ventDetails(0), ")") And InStr(ventDetails(0), "(") <> 0 Then
                                    'Let's see if there is an exit direction
                                    'Let's try and find the offset or 'w'also...
                                    cExitOffset = Left(ventDetails(0), InStrRev(ventDetails(0), ")") - 1)
                                    cExitOffset = Right(cExitOffset, cExitOffset.Length - cExitOffset.IndexOf("(") - 1)
                                    ventDetails(0) = Trim(Replace(ventDetails(0), "(" & cExitOffset & ")", ""))
                                    cExitOffset = Trim(cExitOffset)
                                    If IsNumeric(cExitOffset) Then
                                        aVent.myLandE.Offset = CSng(cExitOffset)
                                    Else
                                        For cm = 0 To cExitOffset.Length - 1
                                            If Char.IsLetter(cExitOffset(cm)) Then
                                                Select Case UCase(cExitOffset(cm))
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
                                        For cm = 0 To cExitOffset.Length - 1
                                            If Char.IsNumber(cExitOffset(cm)) Or cExitOffset(cm).ToString = "." Then
                                                cDistance &= cExitOffset(cm)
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

                                ' A direction is kept only for a vent to OUTSIDE. Any letter given
                                ' for a vent to another zone is discarded.
                                If UCase(aVent.myLandE.ZoneToVentName) <> "OUTSIDE" Then
                                    aVent.myLandE.Direction = Vents.VentLocation_Data.OutsideDirection.Automatic
                                End If
                                TempA.AllLifts(UBound(TempA.AllLifts)).MyVents.Add(aVent)

                                If cExitOffset = "" Then
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyVents_Ref.Add(ventDetails(0) & ":" & ventDetails(1))
                                Else
                                    TempA.AllLifts(UBound(TempA.AllLifts)).MyVents_Ref.Add(ventDetails(0) & "(" & cExitOffset & ")" & ":" & ventDetails(1))
                                End If


                            Case "SPEED"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.Speed = temp(1)

                            Case "MAXWAITTIME"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.MaxTimeWaiting = temp(1)

                            Case "DOOROPENTIME"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.TimeDoorsOpen = temp(1)

                            Case "TIMETOMAXSPEED"
                                TempA.AllLifts(UBound(TempA.AllLifts)).Lift.TimeToMaxSpeed = temp(1)

                            Case "NAME", "N"
                                'Check if we've already named this item or if it has zero length

                                'Always make sure the first letter has a Capital

                                If Len(temp(1)) > 0 Then
                                    ' Because the line was upper-cased, "LIFTA" becomes "Lifta".
                                    TempA.AllLifts(UBound(TempA.AllLifts)).Name = UCase(Left$(temp(1), 1)) & LCase(Right$(temp(1), Len(temp(1)) - 1))
                                Else
                                    ' With ChkErrors off, an empty name is stored as "", and the
                                    ' duplicate check below still runs on it.
                                    If ChkErrors = True Then
                                        MsgBox("A Lift must have a name:" & vbCr & temp(1), MsgBoxStyle.Critical)
                                        Return (False)
                                    Else
                                        'We need to make sure that we do get a name.
                                        TempA.AllLifts(UBound(TempA.AllLifts)).Name = ""
                                    End If
                                End If

                                ' The list is shared with stairs, ramps, floors and exits, and it
                                ' is checked with the upper-case text rather than the capitalised
                                ' name. This check reports and fails even when ChkErrors is off. A
                                ' second unnamed item with ChkErrors off also fails here, because
                                ' "" was added for the first.
                                If AvailableFloorsAndStairsAndRampsAndExits.Contains(temp(1)) Then
                                    'Error here - we have already named this floor/stair
                                    MsgBox("A Lift has been named with the same name as another Lift, Stair or Floor.  This is not permitted: " & vbCr & temp(1), MsgBoxStyle.Critical)
                                    Return (False)
                                Else
                                    'Let's add it to the list
                                    AvailableFloorsAndStairsAndRampsAndExits.Add(temp(1))
                                End If

                            Case Else
                                If ChkErrors = True Then
                                    MsgBox("An unrecognised input was found please correct:" & vbCr & temp(0), MsgBoxStyle.Critical)
                                End If
                                Return (False)
                        End Select
                    Next

                End If

            Next
            ' Reached only when no entry caused an early return.
            Return (True)
        Catch ex As Exception
            ' Any runtime error, such as a missing ":" part or a value that cannot be converted,
            ' is always shown, whatever ChkErrors is set to.
            MsgBox("Error reading input.  Check Lift Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            Return (False)
        End Try

    End Function

End Module
