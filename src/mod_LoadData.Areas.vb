' Reads text lines of tagged records and builds area definitions on a TTAMAnalysis from them. Each
' line whose first "<" comes before its first ">" is uppercased, and the text between the brackets
' is split into comma-separated key=value fields. A TYPE=AREA field appends a new Areas object,
' and every later property field, on the same line or a following one, fills in that newest area.
' Records of the other listed types are dropped at their type field. Names are checked against,
' and then added to, the module-level AvailableAreas collection so that repeated names are
' rejected.
Partial Module mod_LoadData

    ''' <summary>
    ''' ChkErrors turns on the message boxes and makes a missing leading TYPE field or an empty name
    ''' fatal. Unrecognised keys and fields without "=" return False either way. Cp goes up once for
    ''' each area appended. TempA.AllAreas must already be an array, even an empty one, because its
    ''' upper bound is read before each append.
    ''' </summary>
    Private Function LoadAreas(ByVal Lines As String(), ByVal ChkErrors As Boolean, ByRef Cp As Integer, ByRef TempA As TTAMAnalysis) As Boolean
        Dim Data As Object, Fields As Object, bits As Object
        Dim tempCoord As Areas.Coordinate

        Try

            For Each ln As String In Lines
                ln = UCase(ln)

                ' Only the first "<" and the first ">" count, and other lines are skipped quietly.
                ' For example, "abc <Type=Area, N=hall> x" yields "TYPE=AREA, N=HALL".
                If InStr(ln, "<") < InStr(ln, ">") And InStr(ln, "<") <> 0 Then
                    Replace(ln, " ", "")

                    ln = Mid(ln, InStr(ln, "<") + 1, InStr(ln, ">") - InStr(ln, "<") - 1)
                    Fields = Split(ln, ",")

                    Data = Split(Trim(Fields(0)), "=")

                    ' With ChkErrors off, a line that does not start with TYPE is still processed,
                    ' and its fields go to the most recently added area.
                    If Trim(Data(0)) <> "TYPE" Then
                        If ChkErrors Then
                            MsgBox("The first variable (only) should be declared as 'Type' :" & vbCr & Fields(0), MsgBoxStyle.Critical)
                            LoadAreas = False
                            Exit Function
                        End If
                    End If


                    For Each Data In Fields

                        ' In a field with several "=" signs, only the text between the first and
                        ' the second is kept as the value. For example, "A=B=C" gives the value B.
                        Data = Split(Data, "=")

                        If UBound(Data) < 1 Then
                            If ChkErrors Then MsgBox("An unrecognised input was found please correct:" & vbCr & Data(0), MsgBoxStyle.Critical)
                            LoadAreas = False
                            Exit Function
                        End If

                        Data(0) = Trim(Data(0))
                        Data(1) = Trim(Data(1))

                        Select Case Data(0)
                            Case "TYPE"
                                Select Case Data(1)
                                    Case "AREA"
                                        ' Later keys write to the last element, so properties
                                        ' always attach to the newest area.
                                        ReDim Preserve TempA.AllAreas(UBound(TempA.AllAreas) + 1)
                                        TempA.AllAreas(UBound(TempA.AllAreas)) = New Areas
                                        Cp = Cp + 1
                                    Case "RAMP", "STAIR", "HRR", "VENT", "EXIT", "FLOOR", "LIFT"
                                        ' Exit For drops the rest of this line's fields, and no
                                        ' area is created.
                                        Exit For
                                    Case Else
                                        ' An unknown type fails without a message, even when
                                        ' ChkErrors is set.
                                        LoadAreas = False
                                        Exit Function
                                End Select

                            Case "PICTUREFILEPATH"
                                TempA.AllAreas(UBound(TempA.AllAreas)).PicturePath = Data(1)
                            Case "SCALE"
                                TempA.AllAreas(UBound(TempA.AllAreas)).Scale = Data(1)
                            Case "OFFSETX"
                                TempA.AllAreas(UBound(TempA.AllAreas)).OffsetX = Data(1)
                            Case "OFFSETY"
                                TempA.AllAreas(UBound(TempA.AllAreas)).OffsetY = Data(1)
                            Case "WALL"
                                ' Points are separated by ":" and each point's X and Y by "*". For
                                ' example, "0*0:10*0:10*5" gives three points.
                                bits = Split(Data(1), ":")

                                ' Each WALL field starts a new list, so several WALL fields give
                                ' separate walls rather than one joined line.
                                If TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates Is Nothing Then
                                    ReDim Preserve TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates(0)
                                Else
                                    ReDim Preserve TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates(UBound(TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates) + 1)
                                End If

                                TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates(UBound(TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates)) = New List(Of Areas.Coordinate)

                                For Each PointText As String In bits
                                    Dim bits2() As String = Split(PointText, "*")

                                    ' Fix truncates toward zero, so "2.7*-1.4" becomes the point
                                    ' 2, -1.
                                    If Options.General.SnapToGrid = True Then
                                        bits2(0) = Fix(bits2(0))
                                        bits2(1) = Fix(bits2(1))
                                    End If

                                    tempCoord = New Areas.Coordinate(bits2(0), bits2(1))
                                    TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates(UBound(TempA.AllAreas(UBound(TempA.AllAreas)).WallCoordinates)).Add(tempCoord)

                                Next


                            ' Unlike walls, every COORDINATES field appends to the same existing
                            ' list, so repeated fields extend one outline.
                            Case "COORDINATES"
                                bits = Split(Data(1), ":")

                                For Each PointText As String In bits
                                    Dim bits2() As String = Split(PointText, "*")
                                    If Options.General.SnapToGrid = True Then
                                        bits2(0) = Fix(bits2(0))
                                        bits2(1) = Fix(bits2(1))
                                    End If
                                    tempCoord = New Areas.Coordinate(bits2(0), bits2(1))
                                    TempA.AllAreas(UBound(TempA.AllAreas)).Coordinates.Add(tempCoord)
                                Next

                            Case "NAME", "N"
                                If Len(Data(1)) > 0 Then
                                    ' The line was uppercased earlier, so only the first letter
                                    ' stays capital. For example, "LOBBY" becomes "Lobby".
                                    TempA.AllAreas(UBound(TempA.AllAreas)).Name = UCase(Left(Data(1), 1)) & LCase(Right(Data(1), Len(Data(1)) - 1))
                                Else
                                    If ChkErrors Then
                                        MsgBox("An Area must have a name:" & vbCr & Data(1), MsgBoxStyle.Critical)
                                        LoadAreas = False
                                        Exit Function
                                    Else
                                        TempA.AllAreas(UBound(TempA.AllAreas)).Name = ""
                                    End If
                                End If

                                ' The duplicate check compares the uppercased value, not the
                                ' reformatted Name. It runs whatever ChkErrors is set to.
                                If AvailableAreas.Contains(Data(1)) = True Then
                                    MsgBox("An Area has been named with the same name as another stair or floor.  This is not permitted: " & vbCr & Data(1), MsgBoxStyle.Critical)

                                    LoadAreas = False

                                    Exit Function
                                Else
                                    AvailableAreas.Add(Data(1))
                                End If

                            Case Else
                                If ChkErrors Then MsgBox("An unrecognised input was found please correct:" & vbCr & Data(0), MsgBoxStyle.Critical)
                                LoadAreas = False
                                Exit Function
                        End Select
                    Next
                End If

            Next
            ' An earlier Exit Function returns False but leaves any areas already appended in
            ' TempA.
            LoadAreas = True
        Catch Ex As Exception
            ' Any exception is reported here whatever ChkErrors is set to. Examples are a point
            ' with no "*", or a property key arriving while AllAreas is still empty.
            MsgBox("Error reading input.  Check Area Lines: " & Ex.Message, MsgBoxStyle.Exclamation)
            LoadAreas = False
            Exit Function
        End Try
    End Function

End Module
