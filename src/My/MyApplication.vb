Namespace My
    Partial Class MyApplication
        ''' <summary>
        ''' The main window instance; Startup creates it, and other code reaches the form's controls
        ''' through My.Application.frmMain.
        ''' </summary>
        Public frmMain As frm_Main
        Public FileName As String, Movie As frm_Movie, Name As String, cmdLine As String, Key_Code As String
        Public StopUNLOAD, MovieRunning, SaveCancelled, FileChange, LoadingOccs, FileLoading, Loaded As Boolean
        ''' <summary>
        ''' Startup sets this from the product name, so it stays Nothing when the product name is
        ''' not TTAM, TSAM or TSEA.
        ''' </summary>
        Public [Type] As AppType = Nothing
        Public AutoRun As Boolean = False
        Public ImportFileName As String

        ''' <summary>
        ''' Startup checks the licence or trial before any window is built, then creates the case
        ''' data, the main form and its DirectX view, and fills the input and value lists for the
        ''' product variant.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                ' When the licence or trial check fails, the login dialog gets one chance, and End
                ' stops the whole process if it does not report LoadOK.
                If ConfirmUser() = False Then
                    Dim f As New frm_Login
                    f.ShowDialog()
                    If f.LoadOK = False Then End
                End If
                ' SelectedCase has to exist before the DirectXClass is built, because its Options
                ' object is passed into that constructor.
                SelectedCase = New TTAMdataCls_00
                With My.Application
                    .frmMain = New frm_Main()
                    .frmMain.DirectX_ = New DirectXClass(.frmMain, .frmMain.pic_DirectX, .frmMain.cmb_GraphicZones, .frmMain.trk_Time, .frmMain.num_ExitNumber, .frmMain.num_Person, .frmMain.cmbShowCellPaths, .frmMain.NumX_Int, .frmMain.NumY_Int, .frmMain.trk_Clipper, DirectXClass.ProgramType_.TTAM, SelectedCase.Options)
                    ' Both text boxes route edits to SaveData, so any change to the input or
                    ' results text goes through the same handler.
                    AddHandler .frmMain.txt_Results.TextChanged, AddressOf .frmMain.SaveData
                    AddHandler .frmMain.txt_Input.TextChanged, AddressOf .frmMain.SaveData
                    .frmMain.Icon = My.Resources.Icon
                    .frmMain.chk_ViewExitInfo.Visible = False
                End With
                With My.Application.frmMain
                    ' The product name picks the variant: TTAM gets 8 input types and 22 value
                    ' types, TSAM keeps only the 4 fire and smoke inputs with 19 values, and TSEA
                    ' keeps the 6 evacuation inputs with 2 population values.
                    Select Case My.Application.Info.ProductName
                        Case "TTAM"
                            [Type] = AppType.TTAM
                            Name = "TTAM"
                            .cmb_Input.Items.AddRange(New Object() {"Floor", "Area", "Stair", "Ramp/ Escalator", "Lift", "Exit", "Heat Release Rate", "Ventilation"})
                            .cmb_Values.Items.AddRange(New Object() {"Fire - HRR(kW)", "Fire - Diameter of Source(m)", "Fire - Fire Load(kg)", "Fire - Flame Height(m)", "Plume - HRR(kW)", "Plume - Av.Temp(C)", "Plume - Axial.Temp(C)", "Plume - Entrainment of Smoke(kg/s)", "Ceiling Jet - Velocity(m/s)", "Ceiling Jet - Temperature(C)", "Hot Layer - Temperature(C)", "Hot Layer - Height(m)", "Hot Layer - Visibility to reflective sign(m)", "Hot Layer - Visibility to light emitting sign(m)", "Hot Layer - Radiative loss(kW/m2)", "Reservoir - Number of extract points needed to prevent plugholing (#)", "Reservoir - Mass of smoke vented (kg/s)", "CO Concentration(kg/m3)", "Smoke Particulate Concentration (kg/m3)", "Population", "Population Density", "Population Queuing"})
                        Case "TSAM"
                            [Type] = AppType.TSAM
                            Name = "TSAM"
                            .cmb_Input.Items.AddRange(New Object() {"Floor", "Area", "Heat Release Rate", "Ventilation"})
                            .cmb_Values.Items.AddRange(New Object() {"Fire - HRR(kW)", "Fire - Diameter of Source(m)", "Fire - Fire Load(kg)", "Fire - Flame Height(m)", "Plume - HRR(kW)", "Plume - Av.Temp(C)", "Plume - Axial.Temp(C)", "Plume - Entrainment of Smoke(kg/s)", "Ceiling Jet - Velocity(m/s)", "Ceiling Jet - Temperature(C)", "Hot Layer - Temperature(C)", "Hot Layer - Height(m)", "Hot Layer - Visibility to reflective sign(m)", "Hot Layer - Visibility to light emitting sign(m)", "Hot Layer - Radiative loss(kW/m2)", "Reservoir - Number of extract points needed to prevent plugholing (#)", "Reservoir - Mass of smoke vented (kg/s)", "CO Concentration(kg/m3)", "Smoke Particulate Concentration (kg/m3)"})
                        Case "TSEA"
                            [Type] = AppType.TSEA
                            Name = "TSEA"
                            .cmb_Input.Items.AddRange(New Object() {"Floor", "Area", "Stair", "Ramp/ Escalator", "Lift", "Exit"})
                            .cmb_Values.Items.AddRange(New Object() {"Population", "Population Density"})
                    End Select
                    .cmb_Input.SelectedIndex = 0
                    .Text = Name
                End With
                ' Default paths are filled in only when the stored option is empty, so a path the
                ' user already set is kept.
                If SelectedCase.Options.General.ManualPath.Length = 0 Then SelectedCase.Options.General.ManualPath = My.Application.Info.DirectoryPath & "\User manual and examples\User Manual.pdf"
                If SelectedCase.Options.General.ExcelPath.Length = 0 Then SelectedCase.Options.General.ExcelPath = My.Application.Info.DirectoryPath & "\Input Data.xls"
                My.Application.FileLoading = False
            Catch ex As Exception
                ' Any exception during startup ends up here, and the process then ends, so a
                ' partly built form is never shown.
                MsgBox("A problem occured opening this application, please contact TORVANIA.  Error: " & ex.Message, MsgBoxStyle.Critical)
                End
            End Try
        End Sub
        ''' <summary>
        ''' Returns True for a registered key that decodes to this product and machine with valid
        ''' dates, or for a trial that is still valid, creating a new 30-day trial file on first
        ''' run.
        ''' </summary>
        Function ConfirmUser() As Boolean
            Try
                ' A missing value comes back as "False", and a missing key path as Nothing;
                ' because VB compares Nothing as an empty string, both cases skip the block below
                ' and go to the trial file at Part2.
                Dim theKey As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "UserCode", "False")
                If theKey <> Nothing Then
                    If theKey = "False" Then GoTo Part2
                    ' The three dates are stored as DateTime.ToBinary longs under the value names
                    ' "1", "2" and "3", in the order licensed, last used, installed.
                    Dim dateLicensed As Long = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "1", 0), Long)
                    Dim dateLastUsed As Long = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "2", 0), Long)
                    Dim dataInstalled As Long = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "3", 0), Long)

                    theKey = Trim(theKey)
                    ' Only a key made entirely of spaces gets here, and it fails without trying
                    ' the trial file.
                    If theKey = "" Then GoTo Start
                    ' The decoded key must equal the product name followed by the machine name,
                    ' lower-cased with spaces removed.
                    Dim ProductName As String = My.Application.Info.ProductName & LCase(Replace(My.Computer.Name, " ", ""))
                    'Convert words into 3 digit numbers
                    Dim strTemp() As String

                    strTemp = Split(theKey, "-")
                    ' The last dash-separated segment is dropped before decoding.
                    ReDim Preserve strTemp(UBound(strTemp) - 1)
                    Dim Answer As String = strTemp(0)
                    Dim Answer2 As String = ""
                    ' Each step subtracts a running value from the segment and then makes that
                    ' difference the new running value; segments "5-12-20" seed 5, then give
                    ' 12-5=7 and 20-7=13, producing "-7-13".
                    For i As Integer = 1 To UBound(strTemp)
                        Answer2 &= "-" & CType(Val(strTemp(i)) - Answer, String)
                        Answer = Val(strTemp(i)) - Answer
                    Next
                    Answer2 = Trim(Answer2)
                    ' This strips the leading dash; a key with too few segments leaves Answer2
                    ' empty, Right$ then throws, and the Catch returns False.
                    Answer2 = Right$(Answer2, Len(Answer2) - 1)
                    'Convert numbers into letters
                    strTemp = Split(Answer2, "-")
                    Answer = strTemp(0)
                    Answer2 = ""
                    ' The same running-difference pass runs again, turning each difference into a
                    ' character with Chr; the first number only seeds the chain.
                    For i As Integer = 1 To UBound(strTemp)
                        Answer2 &= CType(Chr(Val(strTemp(i)) - Answer), String)
                        Answer = Val(strTemp(i)) - Answer
                    Next
                    ' And evaluates both sides, so CheckDate runs, and can show its messages and
                    ' update the registry dates, even when the decoded name does not match.
                    If Answer2 = ProductName And CheckDate(DateTime.FromBinary(dateLicensed), DateTime.FromBinary(dateLastUsed), DateTime.FromBinary(dataInstalled), False) = True Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch
                ' Any failure while reading or decoding the key counts as unlicensed, which sends
                ' Startup to the login dialog.
                Return False
            End Try
Part2:
            Dim strFileName As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\S258456" & My.Application.Info.ProductName
            Dim boolFileExists As Boolean = My.Computer.FileSystem.FileExists(strFileName)
            If boolFileExists = True Then
                Dim oFile As IO.StreamReader = New IO.StreamReader(strFileName)
                ' The lines are read back in the same order the first-run branch writes them:
                ' licence expiry, last used, installed.
                Dim dateLicensed As Long = CType(oFile.ReadLine, Long)
                Dim dateLastUsed As Long = CType(oFile.ReadLine, Long)
                Dim dataInstalled As Long = CType(oFile.ReadLine, Long)
                oFile.Close()
                If CheckDate(DateTime.FromBinary(dateLicensed), DateTime.FromBinary(dateLastUsed), DateTime.FromBinary(dataInstalled), True) Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' The first run with no key and no trial file passes, recording an expiry 30 days
                ' from today and today as both the last-used and install dates.
                ConfirmUser = True
                Dim oFile As IO.StreamWriter = New IO.StreamWriter(strFileName)
                oFile.WriteLine(DateTime.Today.AddDays(30).ToBinary)
                oFile.WriteLine(DateTime.Today.ToBinary)
                oFile.WriteLine(DateTime.Today.ToBinary)
                oFile.Close()
            End If
            Exit Function
Start:
            Return False
        End Function
        ''' <summary>
        ''' Fails if the licence date is today or earlier, or if the clock is behind the last
        ''' recorded use; otherwise it records today as last used, in the trial file or the
        ''' registry, and returns True.
        ''' </summary>
        Function CheckDate(ByVal dateLicensed As DateTime, ByVal dateLastUsed As DateTime, ByVal dataInstalled As DateTime, ByVal UpdateHidenFiles As Boolean) As Boolean
            If dateLicensed.Ticks <= DateTime.Today.Ticks Then
                MsgBox("Your license period has expired.  Please seek a license key from www.licence-desk.example")
                Return False
            End If
            ' DateDiff counts calendar-day boundaries, and the last-used value is stored as Today
            ' at midnight, so a second run on the same day gives 0 and passes.
            Dim lngDaysUsed As Integer = DateDiff("d", dateLastUsed, Now) 'Current days - last used days
            If lngDaysUsed < 0 Then
                MsgBox("Your system date is invalid." & Chr(10) & Chr(13) & "Please change it now.", MsgBoxStyle.Critical, "Invalid date")
                Return False
            End If
            ' The flag chooses which store is rewritten, matching where ConfirmUser read the dates
            ' from, so the trial file and the registry each track their own dates.
            If UpdateHidenFiles = True Then
                Dim oFile As IO.StreamWriter = New IO.StreamWriter(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\S258456" & My.Application.Info.ProductName)
                oFile.WriteLine(dateLicensed.ToBinary)
                oFile.WriteLine(DateTime.Today.ToBinary)
                oFile.WriteLine(dataInstalled.ToBinary)
                oFile.Close()
            Else
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "1", dateLicensed.ToBinary)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "2", DateTime.Today.ToBinary)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "3", dataInstalled.ToBinary)
            End If
            Return True
        End Function
    End Class
End Namespace
