' Reads exit definitions from text lines of the form "<TYPE=EXIT, KEY=VALUE, ...>" into the exit
' list of a TTAMAnalysis, then gives each exit a matching natural vent. Each line's key/value
' fields are applied to the most recently appended exit, so a line must open with TYPE=EXIT before
' its other keys take effect. Exit names are also recorded in the shared AvailableExits list,
' which rejects duplicates. Once all lines are read, every exit is finalised through SetExits and
' paired with a vent sized from its width.
Partial Module mod_LoadData

    Private Structure LandingDistance
        Dim distance As Single
        Dim Landing As Integer
    End Structure

   
#Region "Excel Sheets"

    ''' <summary>
    ''' Returns True only if every line parses. On any False return, exits and names added before
    ''' the failure stay in aTemp and AvailableExits. Cp is ByRef and goes up by one for each exit
    ''' appended, so it carries a running count back to the caller.
    ''' </summary>
    Private Function LoadExits(ByVal Lines As String(), ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByVal aTemp As TTAMAnalysis) As Boolean
        Try
            Dim i As Integer
            Dim Line As String
            Dim Pair As Object, Fields As Object
            For Each Line In Lines
                ' Every key and value is uppercased from here on, so all Select Case labels below
                ' are written in upper case.
                Line = UCase(Line)
                'If there is anything other than a space between the V/N & the first <
                If InStr(Line, "<") < InStr(Line, ">") And Not InStr(Line, "<") = 0 Then
                    'Remove all spaces
                    Replace(Line, " ", "")
                    ' Keeps only the text between the first "<" and the first ">", so anything
                    ' outside the brackets is ignored.
                    Line = Mid(Line, InStr(Line, "<") + 1, InStr(Line, ">") - InStr(Line, "<") - 1)
                    Fields = Split(Line, ",")
                    Pair = Split(Trim(CStr(Fields(0))), "=")
                    'First variable must be the type
                    If Not Trim(CStr(Pair(0))) = "TYPE" Then
                        ' When ChkErrors is False, a line whose first key is not TYPE is still
                        ' processed, and its fields are written to whichever exit was appended
                        ' last.
                        If ChkErrors = True Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & Fields(0), MsgBoxStyle.Critical)
                            LoadExits = False
                            Exit Function
                        End If
                    End If
                    For Each Pair In Fields
                        Pair = Split(CStr(Pair), "=")
                        ' A field with no "=" fails the load even when ChkErrors is False; only
                        ' the message is suppressed.
                        If UBound(Pair) < 1 Then
                            If ChkErrors = True Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                            End If
                            LoadExits = False
                            Exit Function
                        End If
                        Pair(0) = Trim(CStr(Pair(0)))
                        Pair(1) = Trim(CStr(Pair(1)))
                        Select Case Pair(0)
                            Case "TYPE"
                                Select Case Pair(1)
                                    Case "EXIT"
                                        'Data
                                        ReDim Preserve aTemp.AllExits(UBound(aTemp.AllExits) + 1)
                                        ' All later keys on this line index
                                        ' UBound(aTemp.AllExits), so they land on this new exit.
                                        aTemp.AllExits(UBound(aTemp.AllExits)) = New Exits(Options, Nothing, aTemp)
                                        Cp += 1
                                    Case "RAMP", "AREA", "HRR", "VENT", "FLOOR", "STAIR", "LIFT"
                                        ' Rows for other object types are skipped: Exit For leaves
                                        ' only the field loop, and reading continues with the next
                                        ' line.
                                        Exit For
                                    Case Else
                                        ' An unknown TYPE value fails the load without a message,
                                        ' whatever ChkErrors is.
                                        LoadExits = False
                                        Exit Function
                                End Select
                            Case "EXIT_WIDTH", "W"
                                If IsNumeric(Pair(1)) Then
                                    aTemp.AllExits(UBound(aTemp.AllExits)).Width = CSng(Pair(1))
                                Else
                                    LoadExits = False
                                    Exit Function
                                End If
                            Case "EXIT_TYPE"
                                ' Values other than DOOR, CORRIDOR or STAIR are ignored, and the
                                ' exit keeps the ExitType it already had.
                                Select Case Pair(1)
                                    Case "DOOR"
                                        aTemp.AllExits(UBound(aTemp.AllExits)).ExitType = Exits.Type.Door
                                    Case "CORRIDOR"
                                        aTemp.AllExits(UBound(aTemp.AllExits)).ExitType = Exits.Type.Corridor
                                    Case "STAIR"
                                        aTemp.AllExits(UBound(aTemp.AllExits)).ExitType = Exits.Type.Stair
                                End Select
                            Case "VENTPROB"
                                ' A non-numeric value makes CSng throw. The Catch below turns that
                                ' into a False return.
                                aTemp.AllExits(UBound(aTemp.AllExits)).ProbablityVent = CSng(Pair(1))
                            Case "ALLOCATEDEXIT"
                                aTemp.AllExits(UBound(aTemp.AllExits)).AllocationType = CInt(Pair(1))
                            Case "EXITTOALLOCATE"
                                aTemp.AllExits(UBound(aTemp.AllExits)).ExitToAllocate = CStr(Pair(1))
                            Case "START"
                                aTemp.AllExits(UBound(aTemp.AllExits)).OnOff.Start = CSng(Pair(1))
                            Case "ONDURATION"
                                aTemp.AllExits(UBound(aTemp.AllExits)).OnOff.On_ = CSng(Pair(1))
                            Case "OFFDURATION"
                                aTemp.AllExits(UBound(aTemp.AllExits)).OnOff.Off = CSng(Pair(1))
                            Case "ALWAYSTAKE"
                                aTemp.AllExits(UBound(aTemp.AllExits)).AlwaysTake = CBool(Pair(1))
                            Case "NAME", "N"
                                If Len(Pair(1)) > 0 Then
                                    ' Restores readable casing after the uppercasing. For example,
                                    ' "MAIN DOOR" becomes "Main door".
                                    aTemp.AllExits(UBound(aTemp.AllExits)).Name = UCase(Left(CStr(Pair(1)), 1)) & LCase(Right(CStr(Pair(1)), Len(Pair(1)) - 1))
                                Else
                                    If ChkErrors = True Then
                                        MsgBox("An exit must have a name:" & vbCr & Pair(1), MsgBoxStyle.Critical)
                                        LoadExits = False
                                        Exit Function
                                    Else
                                        aTemp.AllExits(UBound(aTemp.AllExits)).Name = ""
                                    End If
                                End If
                                ' The duplicate check uses the uppercased raw value, not the
                                ' reformatted name. With ChkErrors False, an empty name is added
                                ' as "", so a second unnamed exit is rejected as a duplicate.
                                If AvailableExits.Contains(CStr(Pair(1))) Then
                                    MsgBox("An Exit has been named with the same name as another exit.  This is not permitted: " & vbCr & Pair(1), MsgBoxStyle.Critical)
                                    LoadExits = False
                                    Exit Function
                                Else
                                    AvailableExits.Add(CStr(Pair(1)))
                                End If

                            ' Any unrecognised key fails the load. The message is only shown when
                            ' ChkErrors is True.
                            Case Else
                                If ChkErrors = True Then
                                    MsgBox("An unrecognised input was found please correct:" & vbCr & Pair(0), MsgBoxStyle.Critical)
                                End If
                                LoadExits = False
                                Exit Function

                        End Select
                    Next
                End If
            Next
            ' This loop runs over every entry in aTemp.AllExits, including any that were present
            ' before this call.
            For i = 0 To UBound(aTemp.AllExits)
                ' Each exit is finalised from the type and width that were last read for it.
                aTemp.AllExits(i).SetExits(aTemp.AllExits(i).ExitType, aTemp.AllExits(i).Width, False)
                ReDim Preserve aTemp.AllVents(UBound(aTemp.AllVents) + 1)
                aTemp.AllVents(UBound(aTemp.AllVents)) = New Vents(Options, False)
                With aTemp.AllVents(UBound(aTemp.AllVents))
                    .Nat.IsAvailable = True
                    ' The vent area is the exit width times the fixed 2 m height set below. For
                    ' example, a width of 0.9 gives an area of 1.8.
                    .Nat.m2_vent = aTemp.AllExits(i).Width * 2
                    .Nat.Coefficient = 1
                    .Nat.Window = True
                    .Nat.m_Height = 2
                    .Nat.m_Soffit = 2
                    ' Time-based activation with a value of 0 means the vent is available from the
                    ' start.
                    .Nat.ActivationType = Vents.When_.Time
                    .Nat.ActivationValue = 0
                    .Mech.IsAvailable = False
                    ' Ties the vent to its exit by name. For example, exit "Main door" gets the
                    ' vent "VENT_Main door".
                    .Name = "VENT_" & aTemp.AllExits(i).Name
                End With
            Next
            LoadExits = True
        Catch ex As Exception
            ' The message is shown even when ChkErrors is False.
            MsgBox("Error reading input.  Check Exit Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            LoadExits = False
        End Try
    End Function

#End Region

End Module
