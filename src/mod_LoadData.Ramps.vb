' Parses ramp definitions from text lines into new entries of TempA.AllRamps. Each line whose text
' sits between "<" and ">" is uppercased and split into comma-separated KEY=VALUE fields, and the
' first field must be TYPE. TYPE=RAMP appends a new ramp zone. Every later key on that line then
' writes to the last element of the array, so a ramp's fields must follow its TYPE on the same
' line. Any rejected input makes the function return False, with a message shown when ChkErrors is
' set, and conversion exceptions are caught and reported once.
Partial Module mod_LoadData
    ''' <summary>
    ''' Returns True only if every bracketed line is accepted. Cp is increased by one per ramp
    ''' created, so the caller sees the running count. TempA.AllRamps must already be an allocated
    ''' array, because UBound is read before each resize.
    ''' </summary>
    Private Function LoadRamps(ByVal Lines() As String, ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        Try

            For Each Line As String In Lines

                ' Uppercasing makes both keys and values case-insensitive, so the later Case
                ' labels can all be written in upper case.
                Line = UCase(Line)

                ' Lines with no "<", or with the first ">" before the "<", are skipped silently
                ' rather than treated as errors.
                If InStr(Line, "<") < InStr(Line, ">") And InStr(Line, "<") <> 0 Then

                    Replace(Line, " ", "")

                    ' Keeps only the text between the brackets, e.g. "<TYPE=RAMP, L=10>" becomes
                    ' "TYPE=RAMP, L=10".
                    Line = Mid(Line, InStr(Line, "<") + 1, InStr(Line, ">") - InStr(Line, "<") - 1)

                    'Get the first string
                    Dim Fields = Split(Line, ",")

                    Dim LineType = Split(Trim(Fields(0)), "=")

                    ' Without ChkErrors a missing TYPE is not fatal, and the keys on this line
                    ' then update whatever ramp was created last.
                    If Trim(LineType(0)) <> "TYPE" Then
                        If ChkErrors Then MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & Fields(0), MsgBoxStyle.Critical) : Return False
                    End If

                    For Each Pair As Object In Fields

                        'find the equals.
                        Pair = Split(Pair, "=")
                        ' A field with no "=" fails even when ChkErrors is off; only the message
                        ' is conditional.
                        If UBound(Pair) < 1 Then
                            If ChkErrors Then MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                            Return False
                        End If

                        Pair(0) = Trim(Pair(0))
                        Pair(1) = Trim(Pair(1))

                        ' The TYPE field is visited again here, since Fields(0) is part of the
                        ' loop.
                        Select Case Pair(0)
                            Case "TYPE"
                                Select Case Pair(1)
                                    Case "RAMP"
                                        'We've encountered a new ramp. This is super simple as all of the other details can be added to the class
                                        ReDim Preserve TempA.AllRamps(UBound(TempA.AllRamps) + 1)
                                        TempA.AllRamps(UBound(TempA.AllRamps)) = New Zones(Options, True, False)
                                        TempA.AllRamps(UBound(TempA.AllRamps)).Type = Zones.ZoneType.Ramp
                                        Cp = Cp + 1
                                    ' Lines for other object types are left for other loaders:
                                    ' Exit For skips the rest of this line only.
                                    Case "STAIR", "AREA", "HRR", "VENT", "EXIT", "FLOOR", "LIFT"
                                        Exit For
                                    ' An unknown TYPE value rejects the whole input without a
                                    ' message.
                                    Case Else
                                        Return False
                                End Select
                            Case "LENGTH", "L"
                                TempA.AllRamps(UBound(TempA.AllRamps)).Length = CSng(Pair(1))
                            Case "WIDTH", "W"
                                TempA.AllRamps(UBound(TempA.AllRamps)).Width = CSng(Pair(1))
                            Case "HEIGHT", "H"
                                TempA.AllRamps(UBound(TempA.AllRamps)).Height = CSng(Pair(1))
                            Case "TREADWIDTH", "T"
                                TempA.AllRamps(UBound(TempA.AllRamps)).TreadWidth = CSng(Pair(1))
                            Case "SPINVERT", "SV"
                                TempA.AllRamps(UBound(TempA.AllRamps)).SpinVert = CSng(Pair(1))
                            Case "LOOPS"
                                TempA.AllRamps(UBound(TempA.AllRamps)).Loops = CSng(Pair(1))
                            Case "SPINHORZ", "SH"
                                TempA.AllRamps(UBound(TempA.AllRamps)).SpinHorz = CSng(Pair(1))
                            Case "SPEED"
                                TempA.AllRamps(UBound(TempA.AllRamps)).RampSpeed = CSng(Pair(1))
                            Case "ORIGIN", "O"
                                ' ORIGIN expects x:y:z, e.g. O=1:2.5:0 gives X=1, Y=2.5, Z=0.
                                ' Fewer parts throw and end in the Catch.
                                Dim Parts = Split(Pair(1), ":")
                                TempA.AllRamps(UBound(TempA.AllRamps)).Position.X = CSng(Parts(0))
                                TempA.AllRamps(UBound(TempA.AllRamps)).Position.Y = CSng(Parts(1))
                                TempA.AllRamps(UBound(TempA.AllRamps)).Position.Z = CSng(Parts(2))
                            Case "EXIT", "E"
                                ' EXIT expects NAME(extra):ZONE. Offset -1 with Automatic
                                ' direction marks an exit that has no bracket part.
                                Dim Parts = Split(Pair(1), ":")
                                Dim Edata As New Exits.ExitData
                                Parts(0) = Trim(Parts(0))
                                Parts(1) = Trim(Parts(1))
                                Edata.Direction = Exits.ExitData.OutsideDirection.Automatic
                                Edata.Offset = -1
                                ' Line now holds the bracket text. The fields are already in Fields, so
                                ' later fields are not affected.
                                Line = ""
                                ' Worked example for E=DOOR1(N2.5):FLOOR1. Line becomes "N2.5" and
                                ' Parts(0) becomes "DOOR1". N sets North, and the digits "2.5" set
                                ' Offset=2.5. A bracket holding only "3" sets Offset=3 and keeps
                                ' the Automatic direction.
                                If InStr(Parts(0), "(") < InStr(Parts(0), ")") And InStr(Parts(0), "(") <> 0 Then
                                    Line = Left(Parts(0), InStrRev(Parts(0), ")") - 1)
                                    Line = Right(Line, Line.Length - Line.IndexOf("(") - 1)
                                    Parts(0) = Trim(Replace(Parts(0), "(" & Line & ")", ""))
                                    Line = Trim(Line)
                                    If IsNumeric(Line) Then
                                        Edata.Offset = CSng(Line)
                                    Else
                                        'Need to see if there is a direction letter (NESW) and remove it
                                        For i As Integer = 0 To Line.Length - 1
                                            If Char.IsLetter(Line(i)) Then
                                                Select Case UCase(Line(i))
                                                    ' Only the first letter in the bracket matters, and
                                                    ' any letter other than N, E, S or W gives
                                                    ' Automatic.
                                                    Case "N"c : Edata.Direction = Exits.ExitData.OutsideDirection.North : GoTo GotDir
                                                    Case "E"c : Edata.Direction = Exits.ExitData.OutsideDirection.East : GoTo GotDir
                                                    Case "S"c : Edata.Direction = Exits.ExitData.OutsideDirection.South : GoTo GotDir
                                                    Case "W"c : Edata.Direction = Exits.ExitData.OutsideDirection.West : GoTo GotDir
                                                    Case Else : Edata.Direction = Exits.ExitData.OutsideDirection.Automatic : GoTo GotDir
                                                End Select
                                            End If
                                        Next
GotDir:
                                        Dim Digits As String = ""
                                        For i As Integer = 0 To Line.Length - 1
                                            ' Digits and dots are gathered wherever they appear
                                            ' around the letter. An empty or malformed result such
                                            ' as "1.2.3" falls back to an offset of 0.
                                            If Char.IsNumber(Line(i)) Or Line(i).ToString = "." Then
                                                Digits = Digits & Line(i)
                                            End If
                                        Next
                                        If IsNumeric(Digits) Then
                                            Edata.Offset = CSng(Digits)
                                        Else
                                            Edata.Offset = 0
                                        End If
                                    End If
                                End If
                                Edata.ExitName = Parts(0)
                                Edata.ZoneName = Parts(1)
                                ' ExitTo_ keeps a single exit, so a second EXIT field replaces the
                                ' first one. MyExits_Ref, by contrast, collects every one.
                                If TempA.AllRamps(UBound(TempA.AllRamps)).ExitTo_.Count = 0 Then
                                    TempA.AllRamps(UBound(TempA.AllRamps)).ExitTo_.Add(Edata)
                                Else
                                    TempA.AllRamps(UBound(TempA.AllRamps)).ExitTo_(0) = Edata
                                End If
                                ' The stored reference rebuilds the original text, with the
                                ' bracket part only when there was one, e.g. "DOOR1(N2.5):FLOOR1".
                                If Line = "" Then
                                    TempA.AllRamps(UBound(TempA.AllRamps)).MyExits_Ref.Add(Parts(0) & ":" & Parts(1))
                                Else
                                    TempA.AllRamps(UBound(TempA.AllRamps)).MyExits_Ref.Add(Parts(0) & "(" & Line & ")" & ":" & Parts(1))
                                End If
                            ' EXITTO is accepted and ignored.
                            Case "EXITTO"

                            Case "NAME", "N"
                                If Len(Pair(1)) > 0 Then
                                    ' Capitalises only the first letter, e.g. "RAMPA" becomes
                                    ' "Rampa".
                                    TempA.AllRamps(UBound(TempA.AllRamps)).Name = UCase(Left(Pair(1), 1)) & LCase(Right(Pair(1), Len(Pair(1)) - 1))
                                Else
                                    If ChkErrors Then MsgBox("A Stair must have a name:" & vbCr & Pair(1), MsgBoxStyle.Critical) : Return False
                                    TempA.AllRamps(UBound(TempA.AllRamps)).Name = ""
                                End If
                                ' The duplicate check uses the uppercased raw value, and its
                                ' message shows whatever ChkErrors says. With ChkErrors off, an
                                ' empty name is registered too, so a second empty name fails here.
                                If AvailableFloorsAndStairsAndRampsAndExits.Contains(Pair(1)) Then
                                    MsgBox("A Stair has been named with the same name as another stair or floor.  This is not permitted: " & vbCr & Pair(1), MsgBoxStyle.Critical) : Return False
                                End If

                                ' Registering the name in the shared collection makes later
                                ' floors, stairs, ramps or exits with the same name fail.
                                AvailableFloorsAndStairsAndRampsAndExits.Add(Pair(1))


                            ' Any key not listed above rejects the input.
                            Case Else
                                If ChkErrors Then MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                                Return False

                        End Select

                    Next
                End If

            Next


            Return True

        Catch ex As Exception
            ' Non-numeric values passed to CSng, or missing ":" parts, land here, and this message
            ' appears even when ChkErrors is off.
            MsgBox("Error reading input.  Check Ramp Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

    End Function
End Module
