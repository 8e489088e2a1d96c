' Reads heat release rate (fire) definitions out of text lines, where each record is a `<...>`
' block of comma-separated KEY=VALUE pairs. A `TYPE=HRR` pair appends a new HRRS to
' `TempA.AllHRRs` and adds one to `Cp`. Every later key sets a field on the last element of that
' array. Records of other types are skipped. Names are collected in `AvailableHRR` so that
' duplicates are refused. The function returns False at the first bad input, showing a message box
' only when `ChkErrors` is set, except for exceptions, which are always reported.
Partial Module mod_LoadData

    '======================================================================================================================================================================
    '========================================================BEGIN: LOAD DATA
    '======================================================================================================================================================================


    'This sub reads all data that is pased.

    Private Function LoadHRRS(ByVal Lines() As String, ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean

        ' Any exception, such as a value that cannot be converted to a numeric field or an index
        ' of -1 when no HRR exists yet, ends in the Catch below and returns False.
        Try

            Dim Items As Object
            Dim lin As String
            Dim item As Object

            ' Each line is handled on its own, so one record must fit on one line.
            For Each lin In Lines

                ' Uppercasing makes every key and value comparison below case-insensitive, and it
                ' is also why names arrive here fully in capitals.
                lin = UCase(lin)
                ' A line counts only if a `<` exists and comes before the first `>`. If `>` is
                ' missing, `InStr` gives 0 and the test fails, so comment lines and plain text are
                ' ignored.
                If InStr(lin, "<") < InStr(lin, ">") And Not InStr(lin, "<") = 0 Then

                    Replace(lin, " ", "")

                    ' Keeps the text between the first `<` and the first `>`. For example,
                    ' `<TYPE=HRR,N=A>` has `<` at 1 and `>` at 14, so `Mid(lin, 2, 12)` gives
                    ' `TYPE=HRR,N=A`.
                    lin = Mid(lin, InStr(lin, "<") + 1, InStr(lin, ">") - InStr(lin, "<") - 1)

                    ' Commas separate pairs, so no value can contain a comma. This is why D_Q uses
                    ' colons instead.
                    Items = Split(lin, ",")

                    'This segment allows role-over commands when working with one building.
                    item = Split(Trim(Items(0)), "=")
                    ' When `ChkErrors` is False, this check is skipped. A line without a leading
                    ' TYPE is then still parsed, and its keys land on the HRR most recently
                    ' appended.
                    If Not Trim(item(0)) = "TYPE" Then
                        If ChkErrors Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & Items(0), MsgBoxStyle.Critical)
                            Return False
                        End If
                    End If


                    ' The TYPE pair is met again here as the first item, and this pass is what
                    ' actually appends the new HRR.
                    For Each item In Items

                        ' Only parts 0 and 1 are used, so anything after a second `=` in a pair is
                        ' dropped.
                        item = Split(item, "=")

                        ' A pair with no `=` fails. The function returns False even when
                        ' `ChkErrors` suppresses the message.
                        If UBound(item) < 1 Then
                            If ChkErrors Then
                                MsgBox("An unrecognised input was found please correct:" & vbCr & item(0), MsgBoxStyle.Critical)
                            End If
                            Return False
                        End If
                        item(0) = Trim(item(0))
                        item(1) = Trim(item(1))

                        Select Case item(0)
                            Case "TYPE"

                                Select Case item(1)
                                    Case "HRR"
                                        ' This grows the array by one, for example from an upper
                                        ' bound of 2 to 3, with the new HRR stored at index 3. The
                                        ' array must already be allocated before this is called.
                                        ReDim Preserve TempA.AllHRRs(UBound(TempA.AllHRRs) + 1)
                                        TempA.AllHRRs(UBound(TempA.AllHRRs)) = New HRRS(Options, Nothing)
                                        ' `Cp` is ByRef, so the caller sees how many HRR records
                                        ' have been added.
                                        Cp = Cp + 1
                                    Case "RAMP", "AREA", "VENT", "EXIT", "FLOOR", "STAIR", "LIFT"
                                        ' Other record types are left to other readers. The jump
                                        ' goes to the label just before `Next`, so the rest of
                                        ' this line's pairs are not looked at.
                                        GoTo SkipNext3
                                    Case Else
                                        ' An unknown TYPE fails with no message, whatever
                                        ' `ChkErrors` says.
                                        Return False
                                End Select

                                '=====================================================
                            Case "MAXAREA"
                                ' String values are assigned to the fields through implicit
                                ' conversion. Text that does not convert raises an exception,
                                ' which the Catch handles.
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).m2_Max = item(1)
                            Case "USEZONEAREA"
                                ' Only the exact text TRUE sets the flag. Any other value, such as
                                ' YES or 1, gives False.
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).UseZoneArea = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).UseZoneArea = False
                                End If
                            Case "HRRPERUNITAREA"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Q_UnitArea = item(1)
                            Case "GROWING"
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Growing = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Growing = False
                                End If
                            Case "ALPHA"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Alpha_Text = item(1)
                            Case "FLASHOVER"
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Manual_Flashover = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Manual_Flashover = False
                                End If
                            Case "FLASHOVERTIME"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Manual_FlashTime_Sec = item(1)
                            Case "ACTIVATION"
                                ' The activation text picks the enum member that decides what
                                ' triggers this fire.
                                Select Case item(1)
                                    Case "TEMP"
                                        TempA.AllHRRs(UBound(TempA.AllHRRs)).ActivationType = TSAM.HRRS.When_.Temperature
                                    Case "TIME"
                                        TempA.AllHRRs(UBound(TempA.AllHRRs)).ActivationType = TSAM.HRRS.When_.Time
                                    Case "VISIBILITY"
                                        TempA.AllHRRs(UBound(TempA.AllHRRs)).ActivationType = TSAM.HRRS.When_.Visibility
                                    Case Else
                                        ' An unknown activation kind fails silently.
                                        Return False
                                End Select
                            Case "ACTIVATIONVALUE"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).ActivationValue = item(1)
                            Case "L"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).kg_m2 = item(1)
                            Case "CALORIFICVALUE"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).kJ_kg = item(1)
                            Case "SPRINKLERS"
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.Availible = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.Availible = False
                                End If
                            Case "DROPLAYER"
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.DropLayer = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.DropLayer = False
                                End If
                            Case "T_ACTIVATE"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.C_activation = item(1)
                            Case "RTI"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.RTI = item(1)
                            Case "VERTDIST"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.m_Vert = item(1)
                            Case "HORIDIST"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.m_Hori = item(1)
                            Case "LIMITTEMP"
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.LimitSmkTemp = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.LimitSmkTemp = False
                                End If
                            Case "MAXSMKTEMP"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.C_smk = item(1)
                            Case "LIMITHRR"
                                If item(1) = "TRUE" Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.LimitHRR = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Spk.LimitHRR = False
                                End If
                            Case "USERDATA"

                                ' Unlike the flags above, this compares against the Boolean True,
                                ' so the text is converted. A value such as YES cannot be
                                ' converted, raises an exception and is reported by the Catch.
                                If item(1) = True Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).UserData = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).UserData = False
                                End If

                            Case "BUILDINGQRADATA"
                                If item(1) = True Then
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).BuildingQRAData = True
                                Else
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).BuildingQRAData = False
                                End If
                            Case "D_Q"

                                ' The series is colon-separated. For example, `1.5:2:3` builds the
                                ' list 1.5, 2, 3. Each D_Q pair replaces any list set earlier for
                                ' this HRR.
                                Dim dqdt As Object = Split(item(1), ":")
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).dQ = New List(Of Single)()
                                For Each dqText As String In dqdt
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).dQ.Add(CType(dqText, Single))
                                Next

                            Case "FILEPATH"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).FilePath = item(1)
                            Case "DISCOUNTDISTANCE"
                                TempA.AllHRRs(UBound(TempA.AllHRRs)).DiscountExitDistance = item(1)
                            Case "NAME", "N"
                                If Len(item(1)) > 0 Then
                                    ' Capitalises only the first letter. `SOFA FIRE`, already
                                    ' uppercased above, becomes `Sofa fire`.
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Name = UCase(Microsoft.VisualBasic.Left(item(1), 1)) & LCase(Microsoft.VisualBasic.Right(item(1), Len(item(1)) - 1))
                                Else
                                    If ChkErrors Then
                                        MsgBox("A HRR must have a name:" & vbCr & item(1), MsgBoxStyle.Critical)
                                    End If
                                    TempA.AllHRRs(UBound(TempA.AllHRRs)).Name = ""
                                    ' An empty name leaves Name set to an empty string and fails.
                                    Return False
                                End If

                                ' The check uses the raw uppercased value, not the capitalised
                                ' Name. Since every line is uppercased, `sofa` and `SOFA` count as
                                ' the same name.
                                If AvailableHRR.Contains(item(1)) Then
                                    ' GUI Hate spilt streams the same name.
                                    If ChkErrors Then
                                        MsgBox("A HRR has been named with the same name as another HRR.  This is not permitted: " & vbCr & item(1), MsgBoxStyle.Critical)
                                    End If
                                    Return False
                                Else
                                    AvailableHRR.Add(item(1))
                                End If
                            ' Any key not listed above fails, so a misspelt key rejects the whole
                            ' input.
                            Case Else
                                If ChkErrors Then
                                    MsgBox("An unrecognised input was found please correct:" & vbCr & item(0), MsgBoxStyle.Critical)
                                End If
                                Return False
                        End Select
                    Next
                End If
' Target of the GoTo for non-HRR records; execution carries on with the next line.
SkipNext3:
            Next

            ' Reached only when every line has passed without a failure.
            Return True

        Catch ex As Exception
            ' This message is shown even when `ChkErrors` is False.
            MsgBox("Error reading input.  Check HRR Lines: " & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try

    End Function

End Module
