Imports Microsoft.DirectX.Direct3D
Imports System.Runtime.InteropServices
Imports System.Drawing.Color
Imports TSAM.mod_TTAMRun
Imports System.Math
Imports Microsoft.DirectX
Imports TSAM.mod_variables
Imports TSAM.Zones
Imports TSAM.TTAMdataCls_00

''' <summary>
''' One instance owns one Direct3D device bound to one picture box. Its camera fields (SpinX, SpinY,
''' ZoomZ, LeftRight, UpDown, ClippingDist) and the scene bounds in LookAt are read by every Draw
''' method through the world and projection matrices.
''' </summary>
Public Class DirectXClass

    ''' <summary>
    ''' Display settings read on every frame: background colour, axis grid, which overlays to show,
    ''' time step and tenability limits.
    ''' </summary>
    Public Options As TTAMdataCls_00.cls_Options

    ''' <summary>
    ''' Created in InitializeGraphics. Render and the handlers return early or fail while it is
    ''' Nothing.
    ''' </summary>
    Public device As Device
    Private MainForm As Form
    Private pic_DirectX As PictureBox
    Private cmb_Zone, cmbShowCellPaths As ComboBox
    Private trk_Time, trk_Clipper As TrackBar
    Private num_ExitNumber, num_PersonNumber As NumericUpDown
    Private NumY_Int, NumX_Int As NumericUpDown


    Private ZoneEndMesh As Mesh
    Private StairMesh As Mesh
    Private LiftMesh As Mesh
    Private RampMesh As Mesh

    Public NewWallsVertics() As CustomVertex.PositionOnly
    Public NewNPPVertics() As CustomVertex.PositionOnly
    Public NewAreaVertics() As CustomVertex.PositionOnly

    ''' <summary>
    ''' BuildingQRA makes LookAt_Set and the key handler use every zone regardless of the zone combo
    ''' box.
    ''' </summary>
    Private ProgramType As ProgramType_
    Public Enum ProgramType_
        BuildingQRA
        TTAM
    End Enum

    '' Wall Colour, need to reset for each wall
    Private pR, pG, pB As Single

    ' Mesh to hold the 3D model
    Private HRRMesh, VentNPPMesh, VentMesh, VentFlow As Mesh
    ''' <summary>
    ''' PersonMesh is the detailed figure loaded from Person.x. BoxPersonMesh is the plain box drawn
    ''' instead when too many people would be shown.
    ''' </summary>
    Private PersonMesh, BoxPersonMesh As Mesh
    Private ExitMesh As Mesh
    Private ExitWayPoint As Mesh
    Private APlane As Mesh
    ''' <summary>
    ''' Public value that is held here for other code and is not read in this class.
    ''' </summary>
    Public MaxTD As Single
    Private ExitInfo As Mesh, ExitFont As System.Drawing.Font
    Private Axis As Mesh
    Public Pause As Boolean


    ''' <summary>
    ''' Filled from the materials stored in Person.x. DrawPeopleInZone indexes it by subset number
    ''' for the subsets it does not recolour.
    ''' </summary>
    Private meshMaterials() As Material   '// Storage the material(s) of the mesh
    Private meshTextures() As Texture     ' Storage the texture(s)  of the mesh
    Private presentParams As PresentParameters    ' A structure that defines how Direct3D will utilize the hardware
    ''' <summary>
    ''' Fixed translucent colours for ramps, stairs, lift cars and zone edges. The constructor sets
    ''' the colours and OnResetDevice copies them into the materials' Ambient and Diffuse.
    ''' </summary>
    Dim RampMaterial As Material, RampColor As Color
    Dim StairMaterial As Material, StairColor As Color
    Dim LiftMaterial As Material, LiftColor As Color
    Dim zoneEndMaterial As Material, ZoneEndColor As Color
    ''' <summary>
    ''' WorldMatix is a scratch matrix shared by the Draw methods. Each method rebuilds it from
    ''' scratch and assigns it to device.Transform.World before every draw call.
    ''' </summary>
    Private MatrixScale, WorldCentre, WorldMatix As Matrix
    Public Drawfont As Microsoft.DirectX.Direct3D.Font
    ''' <summary>
    ''' Whole-scene rotation in radians, applied as yaw (SpinX) and pitch (SpinY). The mouse and key
    ''' handlers change it in steps of 0.025.
    ''' </summary>
    Public SpinX As Single, SpinY As Single
    ''' <summary>
    ''' ZoomZ moves the camera along its axis in SetupMatrices. LeftRight and UpDown scale the pan
    ''' offset that ends every world matrix.
    ''' </summary>
    Public ZoomZ, LeftRight, UpDown As Single
    ''' <summary>
    ''' Fraction of the camera distance used for the near clipping plane. It comes from trk_Clipper
    ''' and is lowered to 0.1 while people are drawn.
    ''' </summary>
    Public ClippingDist As Single
    ''' <summary>
    ''' Per-axis bounds. Mid holds the negated centre, -(min + (max - min)/2), so adding Mid to a
    ''' coordinate moves the scene centre to the origin.
    ''' </summary>
    Private Structure MinMinMax
        Dim min, Mid, max As Single
    End Structure
    ''' <summary>
    ''' Groups the X, Y and Z bounds of a box. It is used for the visible zone extent (LookAt) and
    ''' the axis grid extent (AxisLimit).
    ''' </summary>
    Private Structure Point
        Dim X As MinMinMax
        Dim Y As MinMinMax
        Dim Z As MinMinMax
    End Structure
    ''' <summary>
    ''' The zone extent widened so each range also contains 0. DrawAxis uses it so the grid always
    ''' reaches the model origin.
    ''' </summary>
    Private AxisLimit As Point
    Private Camera As Point
    Private LookAt As Point
    ''' <summary>
    ''' Negative of the largest side of the visible scene box. SetupMatrices uses it to set the
    ''' camera distance and the near plane.
    ''' </summary>
    Private OffsetCamera As Single

    ''' <summary>
    ''' Twelve-entry palette built in OnResetDevice. The Draw methods pick entries by index, for
    ''' example 11 (black) for axis lines at non-negative coordinates and 2 (red) for negative ones,
    ''' closed exits and fires.
    ''' </summary>
    Private Materials_() As Material
    Private Colors_() As Color

    ''' <summary>
    ''' Every field must be stored before InitializeGraphics runs at the end, because OnResetDevice
    ''' and LookAt_Set read cmb_Zone, ProgramType and the palette arrays.
    ''' </summary>
    Public Sub New(ByVal MainForm As Form, ByVal pic_DirectX As PictureBox, ByVal cmb_Zone As ComboBox, ByVal trk_Time As TrackBar, ByVal num_ExitNumber As NumericUpDown, ByVal num_PersonNumber As NumericUpDown, ByVal cmbShowCellPaths As ComboBox, ByVal NumX_Int As NumericUpDown, ByVal NumY_Int As NumericUpDown, ByVal trk_Clipper As TrackBar, ByVal ProgramType As ProgramType_, ByVal Options As TTAMdataCls_00.cls_Options)
        Me.MainForm = MainForm
        Me.pic_DirectX = pic_DirectX
        Me.cmb_Zone = cmb_Zone
        Me.trk_Time = trk_Time
        Me.num_ExitNumber = num_ExitNumber
        Me.num_PersonNumber = num_PersonNumber
        Me.cmbShowCellPaths = cmbShowCellPaths
        Me.NumX_Int = NumX_Int
        Me.NumY_Int = NumY_Int
        Me.trk_Clipper = trk_Clipper
        Me.ProgramType = ProgramType
        Me.Options = Options
        ' ReDim takes the upper bound, so both arrays get twelve entries (0 to 11), matching the
        ' loop in OnResetDevice.
        ReDim Materials_(11)
        ReDim Colors_(11)
        RampColor = Color.FromArgb(200, Color.Gray)
        StairColor = Color.FromArgb(200, Color.SteelBlue)
        LiftColor = Color.FromArgb(200, Color.DimGray)
        ZoneEndColor = Color.FromArgb(200, Color.Black)
        ' Each mouse move over the picture box and each key press on the main form changes the
        ' camera and calls Render.
        AddHandler pic_DirectX.MouseMove, AddressOf Meshes_MouseMove
        AddHandler MainForm.KeyDown, AddressOf QRA_KeyPress
        InitializeGraphics()
    End Sub

    ''' <summary>
    ''' Returns True when the device was created. On a DirectXException it shows the error text and
    ''' code and returns False, and device stays Nothing, so later Render calls return at once.
    ''' </summary>
    Public Function InitializeGraphics() As Boolean
        Try
            ' Now let's setup our D3D stuff
            presentParams.Windowed = True
            ' Windowed rendering with a 16-bit depth buffer. The depth buffer is needed because
            ' Render clears ClearFlags.ZBuffer and OnResetDevice turns on z-buffering.
            presentParams.SwapEffect = SwapEffect.Discard
            presentParams.EnableAutoDepthStencil = True
            presentParams.AutoDepthStencilFormat = DepthFormat.D16
            ' Adapter 0 with hardware rasterising and software vertex processing, drawing into
            ' pic_DirectX.
            device = New Device(0, DeviceType.Hardware, pic_DirectX, CreateFlags.SoftwareVertexProcessing, presentParams)
            ' DeviceReset fires only on later resets, so OnResetDevice is also called directly
            ' below to build the meshes the first time.
            AddHandler device.DeviceReset, AddressOf OnResetDevice
            AddHandler device.DeviceResizing, AddressOf OnSizeChange
            OnResetDevice(device, Nothing)
            Drawfont = New Font(device, New System.Drawing.Font("Arial", 18, FontStyle.Regular))
            Pause = False
        Catch ex As DirectXException
            MsgBox(ex.Message + vbCr + "Error String: " + ex.ErrorString.ToString + vbCr + "Error Code: " + ex.ErrorCode.ToString + vbCr, MsgBoxStyle.Critical, Nothing)
            Application.DoEvents()
            InitializeGraphics = False
            Exit Function
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Cancels the device's resize while the main form is minimized. Any exception raised here is
    ''' ignored.
    ''' </summary>
    Public Sub OnSizeChange(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' if form is minimized dont do a thing
            If My.Application.frmMain.WindowState = FormWindowState.Minimized Then
                Dim ev As System.ComponentModel.CancelEventArgs = e
                ev.Cancel = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds everything tied to the device: the person mesh from Person.x, the unit box and
    ''' cylinder meshes, the Materials_ palette and the fixed stair, ramp, lift and zone-end
    ''' materials, then the scene bounds through LookAt_Set. An exception anywhere ends the method
    ''' with no message.
    ''' </summary>
    Public Sub OnResetDevice(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim materials() As ExtendedMaterial = Nothing
            Dim adjacencyBuffer As GraphicsStream = Nothing
            '// Load the mesh from the specified file
            'setup default directory
            System.IO.Directory.SetCurrentDirectory(Application.StartupPath)
            ' Uses the device that raised the event rather than the field, so the direct call from
            ' InitializeGraphics must pass the new device as sender.
            Dim device As Device = CType(sender, Device)

            ' Enable zbuffer (not done automatically)
            device.RenderState.ZBufferEnable = True
            ' With a white ambient render state, each material's Ambient colour is shown at full
            ' strength, which is why every material below sets Ambient equal to Diffuse.
            device.RenderState.Ambient = White

            ' Person.x is loaded relative to the startup folder set above. It is skipped in TSAM
            ' mode, where DrawPeopleInZone returns before it would use the mesh.
            If My.Application.Type <> AppType.TSAM Then
                PersonMesh = Mesh.FromFile("Person.x", MeshFlags.SystemMemory, device, adjacencyBuffer, materials)
                ' Clean the loaded mesh
                PersonMesh = Mesh.Clean(CleanType.Optimization, PersonMesh, adjacencyBuffer, adjacencyBuffer)
                ' Optimize the clean mesh
                Dim flags As MeshFlags = MeshFlags.OptimizeVertexCache Or MeshFlags.OptimizeCompact Or MeshFlags.OptimizeAttributeSort
                PersonMesh.OptimizeInPlace(flags, adjacencyBuffer)
                ' Clean up adjBuffer
                adjacencyBuffer.Close()
            End If

            ' Unit-size primitives are scaled per draw by the world matrix. For example the 1 x 1
            ' x 1 box becomes a wall, an edge bar or a vent, and the 0.25 x 1 x 0.25 box becomes a
            ' simple person.
            BoxPersonMesh = Mesh.Box(device, 0.25, 1, 0.25)

            ZoneEndMesh = Mesh.Box(device, 1, 1, 1)

            VentMesh = Mesh.Box(device, 1, 1, 1)
            VentFlow = Mesh.Box(device, 1, 1, 1)

            VentNPPMesh = Mesh.Box(device, 1, 1, 1)
            ' A cylinder with radii 1 and 0 is a cone. DrawFires scales it to the fire's diameter
            ' and flame height.
            HRRMesh = Mesh.Cylinder(device, 1, 0, 1, 10, 10)

            StairMesh = Mesh.Box(device, 1, 1, 1)
            LiftMesh = Mesh.Box(device, 1, 1, 1)
            RampMesh = Mesh.Box(device, 1, 1, 1)
            ' The exit box is 2.1 high, so DrawExits lifts it by 1.05 to stand its base on the
            ' floor.
            ExitMesh = Mesh.Box(device, 1, 2.1, 1)
            Axis = Mesh.Box(device, 1, 1, 1)
            ExitWayPoint = Mesh.Box(device, 1, 1, 1)


            ' Slots 5 and 6 hold the same green. Alpha 200 makes most entries translucent under
            ' the alpha blending that Render turns on.
            For i As Integer = 0 To 11
                Select Case i
                    Case 0
                        Colors_(i) = (Color.FromArgb(100, Color.Blue))
                    Case 1
                        Colors_(i) = (Color.FromArgb(255, 255, 0, 0))
                    Case 2
                        Colors_(i) = (Color.FromArgb(255, Color.Red))

                    Case 3
                        Colors_(i) = Color.FromArgb(200, Color.Black)
                    Case 4
                        Colors_(i) = Color.FromArgb(200, Color.DarkSlateBlue)
                    Case 5
                        Colors_(i) = Color.FromArgb(200, Color.Green)
                    Case 6
                        Colors_(i) = Color.FromArgb(200, Color.Green)
                    Case 7
                        Colors_(i) = Color.FromArgb(200, Color.SlateBlue)
                    Case 8
                        Colors_(i) = Color.FromArgb(200, Color.OliveDrab)
                    Case 9
                        Colors_(i) = Color.FromArgb(200, Color.Orange)
                    Case 10
                        Colors_(i) = Color.FromArgb(200, Color.Blue)
                    Case 11
                        Colors_(i) = Color.Black
                End Select
                Materials_(i).Ambient = Colors_(i)
                Materials_(i).Diffuse = Colors_(i)

            Next

            ' In TSAM mode Person.x is not loaded and materials stays Nothing, so this block is
            ' skipped.
            If meshTextures Is Nothing AndAlso materials IsNot Nothing Then
                ' ReDim takes the upper bound, so meshMaterials gets materials.Length + 1 entries
                ' and the last keeps default values.
                ReDim meshMaterials(materials.Length)
                '// Convert .x Material into Managed Direct3D Material
                For i As Integer = 0 To materials.Length - 1
                    ' Material3D converts the file's material record into a Direct3D Material.
                    meshMaterials(i) = materials(i).Material3D
                    'Set the ambient color for the materials as the same as the diffusive material, otherwise the color will be very dark
                    meshMaterials(i).Ambient = meshMaterials(i).Diffuse
                Next
            End If
            ' The fixed translucent materials are rebuilt here because the structures themselves
            ' are device-independent and cost nothing to reset.
            RampMaterial.Ambient = RampColor
            RampMaterial.Diffuse = RampColor
            StairMaterial.Ambient = StairColor
            StairMaterial.Diffuse = StairColor

            LiftMaterial.Ambient = LiftColor
            LiftMaterial.Diffuse = LiftColor
            zoneEndMaterial.Ambient = ZoneEndColor
            zoneEndMaterial.Diffuse = ZoneEndColor

            ' LookAt_Set returns True early when no results are loaded, so this message appears
            ' only when computing bounds throws.
            If Not LookAt_Set() Then
                MessageBox.Show("Could not initialize Direct3D.")
                Return
            End If


            adjacencyBuffer.Dispose()
            adjacencyBuffer = Nothing
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Finds the axis-aligned box around the zones that Render would show for the current
    ''' selection, skipping ramps and outside zones, and derives the centring offsets and camera
    ''' distance from it. Returns True with the old values when no results are loaded and False when
    ''' an exception is raised.
    ''' </summary>
    Public Function LookAt_Set() As Boolean
        Try
            If mod_TTAMRun.TTAMdata_Result Is Nothing Then Return True

            ' Start values that any real zone replaces. If no zone matches, LookAt keeps them, and
            ' AxisLimit below collapses to 0 on every axis.
            LookAt.X.min = 1000000
            LookAt.X.max = -10000000
            LookAt.Y.min = 1000000
            LookAt.Y.max = -10000000
            LookAt.Z.min = 1000000
            LookAt.Z.max = -10000000

            ' The combo box item is the zone name, or the literal "(all zones)" to include every
            ' zone.
            Dim SelectedName As String = cmb_Zone.SelectedItem
            ' QRA builds always fit the view to the whole building.
            If ProgramType = ProgramType_.BuildingQRA Then
                SelectedName = "(all zones)"
            End If
            ' Ramps are left out of the bounds, so a ramp can reach beyond the framed area.
            For Each Zone As Zones In mod_TTAMRun.TTAMdata_Result.AllZones
                ' Example: zone A at (0,0,0) sized 10 x 4 x 3 and zone B at (10,0,3) sized 5 x 4 x
                ' 3 give X 0..15, Y 0..4 and Z 0..6.
                If (Zone.Name = SelectedName Or SelectedName = "(all zones)") And Zone.Visible And Not Zone.Type = Zones.ZoneType.Ramp AndAlso Not Zone.isOutside Then
                    If LookAt.X.max <= Zone.Position.X + Zone.Length Then LookAt.X.max = Zone.Position.X + Zone.Length
                    If LookAt.X.min >= Zone.Position.X Then LookAt.X.min = Zone.Position.X
                    If LookAt.Y.max <= Zone.Position.Y + Zone.Width Then LookAt.Y.max = Zone.Position.Y + Zone.Width
                    If LookAt.Y.min >= Zone.Position.Y Then LookAt.Y.min = Zone.Position.Y
                    If LookAt.Z.max <= Zone.Position.Z + Zone.Height Then LookAt.Z.max = Zone.Position.Z + Zone.Height
                    If LookAt.Z.min >= Zone.Position.Z Then LookAt.Z.min = Zone.Position.Z
                End If
            Next
            ' Widening every range to include 0 keeps the axis grid anchored at the model origin
            ' even when the zones lie far from it.
            AxisLimit.X.max = Math.Max(LookAt.X.max, 0)
            AxisLimit.Y.max = Math.Max(LookAt.Y.max, 0)
            AxisLimit.Z.max = Math.Max(LookAt.Z.max, 0)
            AxisLimit.X.min = Math.Min(LookAt.X.min, 0)
            AxisLimit.Y.min = Math.Min(LookAt.Y.min, 0)
            AxisLimit.Z.min = Math.Min(LookAt.Z.min, 0)

            ' The negated centre. For X 0..15 this gives -7.5, and adding it to a coordinate moves
            ' the centre to 0.
            AxisLimit.X.Mid = -(AxisLimit.X.min + (AxisLimit.X.max - AxisLimit.X.min) / 2)
            AxisLimit.Y.Mid = -(AxisLimit.Y.min + (AxisLimit.Y.max - AxisLimit.Y.min) / 2)
            AxisLimit.Z.Mid = -(AxisLimit.Z.min + (AxisLimit.Z.max - AxisLimit.Z.min) / 2)

            ' These Mid values are added to positions in every Draw method, so the view rotates
            ' about the centre of the selected zones.
            LookAt.X.Mid = -(LookAt.X.min + (LookAt.X.max - LookAt.X.min) / 2)
            LookAt.Y.Mid = -(LookAt.Y.min + (LookAt.Y.max - LookAt.Y.min) / 2)
            LookAt.Z.Mid = -(LookAt.Z.min + (LookAt.Z.max - LookAt.Z.min) / 2)

            ' The largest side of the box. For the example above, max(15, 4, 6) = 15, stored as
            ' -15.
            OffsetCamera = Math.Max(LookAt.X.max - LookAt.X.min, Math.Max(LookAt.Y.max - LookAt.Y.min, (LookAt.Z.max - LookAt.Z.min)))
            OffsetCamera = OffsetCamera * 1 * -1
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Places the camera on the -Z axis looking at the origin, where the scene centre sits after
    ''' the LookAt translation. Sets a perspective projection with a 45-degree field of view, the
    ''' picture box's aspect ratio and a far plane of 1500.
    ''' </summary>
    Public Sub SetupMatrices()

        '// Set up a view matrix
        With device.Transform
            ' With OffsetCamera = -15 and ZoomZ = 0 the eye is at z = -15. Raising ZoomZ toward 1
            ' brings it toward the origin, and above 1 the eye passes to the other side.
            .View = Matrix.LookAtLH(New Vector3(0.0F, 0.0F, -OffsetCamera * (ZoomZ - 1)), _
                               New Vector3(0.0F, 0.0F, 0.0F), New Vector3(0.0F, 1.0F, 0.0F))
        End With
        ' Near plane = OffsetCamera*(ZoomZ-1)*ClippingDist*2. For -15, ZoomZ 0 and ClippingDist
        ' 0.25 this is 7.5, so geometry nearer the eye than that is cut away.
        Dim clipper As Single = OffsetCamera * (ZoomZ - 1) * ClippingDist * 2 'camera to look down cliper is black
        device.Transform.Projection = Matrix.PerspectiveFovLH(Math.PI / 4, pic_DirectX.Width / pic_DirectX.Height, clipper, 1500)


    End Sub
    ''' <summary>
    ''' Set between BeginScene and EndScene so that a nested Render call, such as one from a mouse
    ''' move, returns instead of starting a second scene.
    ''' </summary>
    Public Rendering As Boolean
    Dim RenderErrorShown As Boolean
    Public DrawPeople As Boolean
    ''' <summary>
    ''' Draws one frame for the zone named SelectedName, or for every zone with "(all zones)". Time
    ''' is a time-step index. The default -1 means the time track bar's value, and a time is
    ''' required while a movie is running.
    ''' </summary>
    Public Sub Render(ByVal SelectedName As String, Optional ByVal Time As Integer = -1)
        '// Clear the backbuffer to a blue color
        If My.Application.MovieRunning = True And Time = -1 Then Return
        ' The guards below skip the frame when a frame is already in progress, when there is no
        ' device, while paused, or when there is no case or no result set.
        If Rendering Then Return
        If device Is Nothing Then Exit Sub
        If Pause Then Exit Sub
        ' SelectedCase comes from an imported module. Nothing is drawn until it is set.
        If SelectedCase Is Nothing Then Exit Sub
        If mod_TTAMRun.TTAMdata_Result Is Nothing Then Return
        Try
            ' Culling is off so the inside faces of boxes and the floor polygons show from either
            ' side as the view rotates.
            device.RenderState.CullMode = Cull.None
            device.RenderState.FillMode = FillMode.Solid
            ' Clears colour and depth every frame. The background colour is stored as an ARGB
            ' integer in the options.
            device.Clear(ClearFlags.Target Or ClearFlags.ZBuffer, System.Drawing.Color.FromArgb(Options.General.BackColor), 1.0F, 0)

            ' The flag is raised after BeginScene. The guard at the top therefore only blocks
            ' calls made during drawing.
            device.BeginScene()
            Rendering = True
            SetupMatrices()
            ' Standard alpha blending: the source alpha weighs the new colour against the colour
            ' already drawn, which is how the alpha values in the palette make zones and smoke
            ' translucent.
            device.RenderState.AlphaBlendEnable = True
            device.RenderState.SourceBlend = Blend.SourceAlpha
            device.RenderState.DestinationBlend = Blend.InvSourceAlpha


            SetupLights()
            Dim time_ As Integer
            ' An explicit non-negative time wins over the track bar.
            If Time > -1 Then
                time_ = Time
            Else
                time_ = trk_Time.Value
            End If
            ' A step past AnalysisTime / TimeStepSmk wraps to 0. For example, with 600 s and 2 s
            ' steps, step 301 draws step 0.
            If time_ > (Options.Analysis.AnalysisTime / Options.Analysis.TimeStepSmk) Then
                time_ = 0
            End If
            ' The axis grid is drawn first and once per frame. The per-zone drawing follows in an
            ' order that puts floors and walls before the translucent smoke and the objects inside
            ' it.
            DrawAxis()
            ' Outside zones and hidden zones are skipped even when "(all zones)" is chosen.
            For Each Zone As Zones In mod_TTAMRun.TTAMdata_Result.AllZones
                If Zone.Name = SelectedName Or SelectedName = "(all zones)" Then
                    If Not Zone.isOutside And Zone.Visible Then
                        DrawImages(Zone)
                        ' HideZones removes the outline, floor and walls but keeps the contents of
                        ' the zones.
                        If Not Options.General.HideZones Then
                            DrawZone(Zone)
                            DrawWalls(Zone)
                        End If
                        DrawStairs(Zone)
                        DrawLiftCar(Zone, time_)
                        DrawRamps(Zone)
                        DrawSmoke(Zone, time_)
                        DrawVents(Zone, time_)
                        DrawExits(Zone, time_)
                        DrawFires(Zone, time_)
                        DrawPeopleInZone(Zone, time_)
                        DrawExitZoneMesh(Zone, time_)
                        DrawZoneCellMesh(Zone, time_)
                    End If
                End If
            Next
            ' The text overlay is drawn last, in screen pixels, so it ignores the world matrix.
            DrawText(time_)


            ' The scene must be closed before Present shows the back buffer.
            device.EndScene()
            Rendering = False
            device.Present()

            ' Update the movie form if movie is running and the form is shown
            If My.Application.Movie IsNot Nothing Then
                ' Mirrors the current camera values into the movie form's text boxes while one of
                ' its camera rows is selected.
                With My.Application.Movie
                    If Not .data_Camera.CurrentRow Is Nothing Then
                        .txt_Rotate_X.Text = Format(SpinX, "0.00")
                        .txt_Rotate_Y.Text = Format(SpinY, "0.00")
                        .txt_Zoom.Text = Format(ZoomZ, "0.00")
                        .txt_UpDown.Text = Format(UpDown, "0.00")
                        .txt_LeftRight.Text = Format(LeftRight, "0.00")
                    End If
                End With
            End If

        Catch ex As Exception
            ' The message box appears once per instance. Later failures only close the scene.
            If RenderErrorShown = False Then
                MsgBox("Error rendering scene. Error message: " & ex.Message, MsgBoxStyle.Exclamation)
                RenderErrorShown = True
            End If
            ' Closing and presenting the scene after a failure keeps the device ready for the next
            ' BeginScene. Errors from this step are ignored.
            Try
                device.EndScene()
                device.Present()
            Catch ex_ As Exception

            End Try
            Rendering = False
            Exit Sub
        End Try
        Rendering = False
    End Sub
    ''' <summary>
    ''' Builds a world matrix in Direct3D's row-vector order, where Multiply(A, B) applies A first.
    ''' The order is: scale the unit mesh; shift it by Centre (the pivot offset); rotate about X, Y,
    ''' then Z; move it to Location; add the LookAt centring with Y and Z swapped to model axes;
    ''' rotate the whole scene by SpinX (yaw) and SpinY (pitch); then pan. The pan is
    ''' LookAt.X.Mid*LeftRight sideways and LookAt.Z.Mid*UpDown vertically, so a step of 0.025 with
    ''' Mid -7.5 shifts the scene by about 0.19.
    ''' </summary>
    Private Function DXMatrix(ByVal Scale_X As Single, ByVal Scale_Y As Single, ByVal Scale_Z As Single, ByVal Spin_X As Single, ByVal Spin_Y As Single, ByVal Spin_Z As Single, ByVal Centre_X As Single, ByVal Centre_Y As Single, ByVal Centre_Z As Single, ByVal Location_X As Single, ByVal Location_Y As Single, ByVal Location_Z As Single) As Matrix
        ' Its initial value is overwritten on the next line.
        Dim tempMatrix As New Matrix
        'Scale
        tempMatrix = Microsoft.DirectX.Matrix.Scaling(Scale_X, Scale_Y, Scale_Z)
        'Centre
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.Translation(Centre_X, Centre_Y, Centre_Z))
        'Rotate
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.RotationX(Spin_X))
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.RotationY(Spin_Y))
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.RotationZ(Spin_Z))
        'location
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.Translation(Location_X, Location_Y, Location_Z))
        'Cam
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.Translation(LookAt.X.Mid, LookAt.Z.Mid, LookAt.Y.Mid))
        'Rotate  All
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
        'Move
        tempMatrix = Matrix.Multiply(tempMatrix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

        Return tempMatrix
    End Function
    ''' <summary>
    ''' Pairs a zone name with a Direct3D mesh.
    ''' </summary>
    Public Class MeshData
        Public ZoneName As String
        Public DirectXmesh As Mesh
        Public Sub New(ByVal ZoneName_ As String, ByVal Mesh_ As Mesh)
            ZoneName = ZoneName_
            DirectXmesh = Mesh_
        End Sub
    End Class
    ''' <summary>
    ''' Lighting is left at the device defaults. Colours come from the white ambient state and each
    ''' material's Ambient colour.
    ''' </summary>
    Private Sub SetupLights()

    End Sub

    ''' <summary>
    ''' Draws grid lines as thin boxes (0.1 across) on up to three planes, each switched by its
    ''' GridAxis option and all switched by AllAxisOnOff. Each plane is placed at its GridAxis
    ''' Location. Lines are spaced Grid apart from the axis minimum to its maximum. Lines at
    ''' non-negative coordinates are black (11) and negative ones red (2). Grid must be positive for
    ''' the For loops to advance.
    ''' </summary>
    Private Sub DrawAxis()
        Dim Grid As Single = Options.General.AxisGridSize
        Dim X_locn As Single = Options.General.GridAxis(0).Location
        Dim Y_locn As Single = Options.General.GridAxis(1).Location
        Dim Z_locn As Single = Options.General.GridAxis(2).Location
        ' Line lengths per axis: LineLengths(0) along X, LineLengths(1) along Y, LineLengths(2) in height.
        Dim LineLengths() As Single = {AxisLimit.X.max - AxisLimit.X.min, AxisLimit.Y.max - AxisLimit.Y.min, AxisLimit.Z.max - AxisLimit.Z.min}
        ' Each case draws two families of lines that cross to form one plane's grid.
        If Options.General.AllAxisOnOff Then
            ' Case 0 is the horizontal plane at height X_locn. Case 1 is the vertical plane at X =
            ' Y_locn. Case 2 is the vertical plane at plan Y = Z_locn.
            For i As Integer = 0 To 2
                Select Case i
                    Case 0
                        If Options.General.GridAxis(0).AxisOnOff Then
                            ' Lines Y
                            For X As Single = AxisLimit.X.min To Max(AxisLimit.X.max, 0) Step Grid
                                ' The Axis box is centred on its origin, so putting its centre at
                                ' -AxisLimit.Y.Mid (the centre of the Y range) with a length of
                                ' LineLengths(1) makes the line span the whole Y range.
                                device.Transform.World = DXMatrix(0.1, 0.1, LineLengths(1), 0, 0, 0, 0, 0, 0, X, X_locn, -AxisLimit.Y.Mid)
                                ' Colour marks the sign of the line's own coordinate, so the
                                ' origin's lines are black.
                                If X >= 0 Then
                                    device.Material = Materials_(11)
                                Else
                                    device.Material = Materials_(2)
                                End If
                                Axis.DrawSubset(0)
                            Next
                            For Y As Single = AxisLimit.Y.min To Max(AxisLimit.Y.max, 0) Step Grid
                                device.Transform.World = DXMatrix(LineLengths(0), 0.1, 0.1, 0, 0, 0, 0, 0, 0, -AxisLimit.X.Mid, X_locn, Y)
                                If Y >= 0 Then
                                    device.Material = Materials_(11)
                                Else
                                    device.Material = Materials_(2)
                                End If
                                Axis.DrawSubset(0)
                            Next
                        End If

                    ' Vertical lines at each plan Y, plus horizontal lines at each height Z, on
                    ' the plane at model X = Y_locn.
                    Case 1
                        If Options.General.GridAxis(1).AxisOnOff Then
                            ' Lines Y
                            For Y As Single = AxisLimit.Y.min To Max(AxisLimit.Y.max, 0) Step Grid

                                ' LineLengths(2) is the height range, centred at -AxisLimit.Z.Mid.
                                device.Transform.World = DXMatrix(0.1, LineLengths(2), 0.1, 0, 0, 0, 0, 0, 0, Y_locn, -AxisLimit.Z.Mid, Y)

                                If Y >= 0 Then
                                    device.Material = Materials_(11)
                                Else
                                    device.Material = Materials_(2)
                                End If
                                Axis.DrawSubset(0)
                            Next
                            ' Lines Z
                            For Z As Single = AxisLimit.Z.min To Max(AxisLimit.Z.max, 0) Step Grid
                                device.Transform.World = DXMatrix(0.1, 0.1, LineLengths(1), 0, 0, 0, 0, 0, 0, Y_locn, Z, -AxisLimit.Y.Mid)
                                If Z >= 0 Then
                                    device.Material = Materials_(11)
                                Else
                                    device.Material = Materials_(2)
                                End If
                                Axis.DrawSubset(0)
                            Next
                        End If
                    ' Lines at each height Z running along X, plus vertical lines at each X, on
                    ' the plane at plan Y = Z_locn.
                    Case 2
                        If Options.General.GridAxis(2).AxisOnOff Then 'lInes X
                            For Z As Single = AxisLimit.Z.min To Max(AxisLimit.Z.max, 0) Step Grid
                                device.Transform.World = DXMatrix(LineLengths(0), 0.1, 0.1, 0, 0, 0, 0, 0, 0, -AxisLimit.X.Mid, Z, Z_locn)
                                If Z >= 0 Then
                                    device.Material = Materials_(11)
                                Else
                                    device.Material = Materials_(2)
                                End If
                                Axis.DrawSubset(0)
                            Next
                            ' Lines Y
                            MatrixScale = Microsoft.DirectX.Matrix.Scaling(0.1, LineLengths(2), 0.1)
                            ' The scale set just above is not used. DXMatrix below builds its own
                            ' scaling.
                            For X As Single = AxisLimit.X.min To Max(AxisLimit.X.max, 0) Step Grid
                                device.Transform.World = DXMatrix(0.1, LineLengths(2), 0.1, 0, 0, 0, 0, 0, 0, X, -AxisLimit.Z.Mid, Z_locn)
                                If X >= 0 Then
                                    device.Material = Materials_(11)
                                Else
                                    device.Material = Materials_(2)
                                End If
                                Axis.DrawSubset(0)
                            Next
                        End If
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws every person in the zone at step t. When TotalPeopleToDraw does not exceed the
    ''' txtMaxPopulation option, each person is the Person.x figure with its face, shirt and jacket
    ''' subsets recoloured by hazard and exit choice. Otherwise each person is a box coloured by CO
    ''' FED. The projection is narrowed to a near plane of 0.1 of the usual distance while people
    ''' are drawn and rebuilt from the clipper track bar afterwards.
    ''' </summary>
    Private Sub DrawPeopleInZone(ByVal Zone As Zones, ByVal t As Integer)
        Dim PersonMaterial As Material
        ' Person.x is not loaded in TSAM mode, so people are never drawn there.
        If My.Application.Type = AppType.TSAM Then Return

        ' DrawPeople is public and is set again for each zone from the population total.
        If TotalPeopleToDraw <= Options.Egress.txtMaxPopulation Then
            DrawPeople = True
        Else
            DrawPeople = False
        End If

        ' Setting this field and rebuilding the projection keeps nearby figures from being cut by
        ' a deep near plane chosen with the track bar.
        ClippingDist = 0.1 '  clipper distance so people are not clipped

        ' Commence Clipping For People
        Dim clipper As Single = OffsetCamera * (ZoomZ - 1) * ClippingDist * 2 'camera to look down cliper is black
        ' Same formula as SetupMatrices. It must be repeated here because SetupMatrices has
        ' already set the projection for this frame.
        device.Transform.Projection = Matrix.PerspectiveFovLH(Math.PI / 4, pic_DirectX.Width / pic_DirectX.Height, clipper, 1500)

        ' Counts the people drawn in this zone, starting at -1 so the first person gives 0.
        Dim PeopleCount As Integer = -1
        ' Pop_t(t) is the zone's list of people at step t. Each person's state at that step is in
        ' Person.t(t).
        If Not Zone.Pop_t Is Nothing Then
            For Each Person As Person In Zone.Pop_t(t)
                PeopleCount += 1
                If DrawPeople Then
                    ' Person.x is scaled by 0.01 and stretched in height by Height/1.8, so a
                    ' 1.8-unit person keeps the model's proportions. The Centre offset (-0.3, 0,
                    ' -0.15) shifts the model before it is yawed to Direction minus a quarter turn
                    ' and moved to the person's position.
                    device.Transform.World = DXMatrix(0.01, 0.01 * (Person.General.Height / 1.8), 0.01, 0, Person.t(t).Direction - (Math.PI / 2), 0, -0.3, 0, -0.15, Person.t(t).Position.X, Person.t(t).Position.Z, Person.t(t).Position.Y)

                    'Now attempting to deal with hazard and RSET
                    'do CO as a colour
                    Dim FEDSum As Integer = CInt(Math.Min(255, (Person.t(t).Hazard.CO_FED * 255)))
                    ' CO FED maps to 0..255. For example FED 0.4 gives 102, later a shirt of (102,
                    ' 153, 0), shifting from green to red as FED rises. Negative values clamp to
                    ' 0.
                    If FEDSum < 0 Then FEDSum = 0
                    'do rad as a colour
                    Dim RadSum As Integer = CInt(Math.Min(255, Person.t(t).Hazard.Rad / Options.Tenability.MaxRadiationFlux * 255))
                    ' Radiation as a share of MaxRadiationFlux on the same 0..255 scale. At half
                    ' the limit, 127 gives a face colour of (127, 0, 128).
                    If RadSum < 0 Then RadSum = 0

                    ' Loops over the subsets of Person.x by index into meshMaterials. Subsets 1,
                    ' 3, 4 and 6 get computed colours, the others keep their file materials, and
                    ' subset 8 is not drawn.
                    For I As Integer = 0 To UBound(meshMaterials)
                        'Set fill mode depending on whether you want to
                        'see the entire mesh, just the frame, or any points.
                        'between
                        device.RenderState.FillMode = FillMode.Solid
                        Dim AVC_Col As Color
                        ' PersonMaterial is a local structure reused for each recoloured subset.
                        ' Only Ambient and Diffuse are set.
                        Select Case I
                            ' The face goes from blue to red with radiation, and turns black at or
                            ' above the flux limit.
                            Case 1
                                'Face
                                AVC_Col = Color.FromArgb(RadSum, 0, 255 - RadSum)
                                If Person.t(t).Hazard.Rad >= Options.Tenability.MaxRadiationFlux Then
                                    AVC_Col = Color.Black
                                End If
                                PersonMaterial.Ambient = AVC_Col
                                PersonMaterial.Diffuse = AVC_Col
                                device.Material = PersonMaterial

                            ' The trousers subset is always drawn in a fixed Peru colour.
                            Case 6
                                'Trouser
                                PersonMaterial.Ambient = Color.Peru
                                PersonMaterial.Diffuse = Color.Peru
                                device.Material = PersonMaterial
                            Case 4
                                'Shirt
                                AVC_Col = Color.FromArgb(FEDSum, 255 - FEDSum, 0)
                                ' Later checks override earlier ones: the FED colour, then cyan
                                ' for incapacitated or FED at its limit, then black at FED_max *
                                ' FED_Lethal, then the exit colour.
                                If Person.t(t).Incapcitated Then
                                    AVC_Col = Color.Cyan
                                End If
                                If Person.t(t).Hazard.CO_FED >= Person.Tenability.FED_max Then
                                    AVC_Col = Color.Cyan
                                End If
                                If Person.t(t).Hazard.CO_FED >= Person.Tenability.FED_max * Options.Tenability.FED_Lethal Then
                                    AVC_Col = Color.Black
                                End If

                                ' The exit-target colour replaces the hazard colour only for
                                ' people who are not incapacitated and have exactly zero FED.
                                ' Types 1 to 16 have colours, and any other type keeps the colour
                                ' chosen above.
                                If Person.t(t).ExitTowardsType > 0 And Person.t(t).Incapcitated = False And Person.t(t).Hazard.CO_FED = 0 Then
                                    Select Case Person.t(t).ExitTowardsType
                                        Case 1
                                            AVC_Col = Color.Red
                                        Case 2
                                            AVC_Col = Color.Blue
                                        Case 3
                                            AVC_Col = Color.Green
                                        Case 4
                                            AVC_Col = Color.Indigo
                                        Case 5
                                            AVC_Col = Color.Violet
                                        Case 6
                                            AVC_Col = Color.Orange
                                        Case 7
                                            AVC_Col = Color.PowderBlue
                                        Case 8
                                            AVC_Col = Color.Maroon
                                        Case 9
                                            AVC_Col = Color.RosyBrown
                                        Case 10
                                            AVC_Col = Color.BlueViolet
                                        Case 11
                                            AVC_Col = Color.GreenYellow
                                        Case 12
                                            AVC_Col = Color.Ivory
                                        Case 13
                                            AVC_Col = Color.YellowGreen
                                        Case 14
                                            AVC_Col = Color.Purple
                                        Case 15
                                            AVC_Col = Color.MediumAquamarine
                                        Case 16
                                            AVC_Col = Color.Moccasin
                                        Case Else
                                    End Select
                                End If

                                PersonMaterial.Ambient = AVC_Col
                                PersonMaterial.Diffuse = AVC_Col
                                device.Material = PersonMaterial
                            Case 3
                                'Jacket
                                Dim TrouserColour As Single = Person.General.TrouserColour
                                ' The jacket colour comes from TrouserColour in thirds: below 1/3
                                ' it is reddish (0.2 gives 150, 40, 40); in the middle it is blue
                                ' (0.5 gives about 33, 33, 200); above 2/3 it is grey (0.9 gives
                                ' about 60, 60, 60).
                                If TrouserColour < 0.33333333F Then
                                    'Darkblue
                                    pR = 150
                                    pG = 200 * Person.General.TrouserColour
                                    pB = 200 * Person.General.TrouserColour
                                ElseIf TrouserColour > 0.66666667F Then
                                    pR = 255 * (Person.General.TrouserColour - 0.6666666666666666)
                                    pG = 255 * (Person.General.TrouserColour - 0.6666666666666666)
                                    pB = 255 * (Person.General.TrouserColour - 0.6666666666666666)
                                Else
                                    pR = 200 * (Person.General.TrouserColour - 0.3333333333333333)
                                    pG = 200 * (Person.General.TrouserColour - 0.3333333333333333)
                                    pB = 200
                                End If
                                ' pR, pG and pB are class fields shared between people, so each
                                ' jacket must set all three before this line.
                                AVC_Col = Color.FromArgb(pR, pG, pB)
                                PersonMaterial.Ambient = AVC_Col
                                PersonMaterial.Diffuse = AVC_Col
                                device.Material = PersonMaterial
                            ' The remaining subsets use the colours stored in Person.x.
                            Case Else
                                device.Material = meshMaterials(I)
                        End Select

                        If I <> 8 Then PersonMesh.DrawSubset(I)
                    Next
                Else
                    ' The box person is 0.25 x 2 x 0.25 after scaling. Raising it by 1 stands its
                    ' base on the person's floor height.
                    device.Transform.World = DXMatrix(1, 2, 1, 0, 0, 0, 0, 0, 0, Person.t(t).Position.X, Person.t(t).Position.Z + 1, Person.t(t).Position.Y)
                    'Now attempting to deal with hazard and RSET
                    'do CO as a colour
                    Dim FEDSum As Integer = CInt(Math.Min(255, (Person.t(t).Hazard.CO_FED * 255)))
                    If FEDSum < 0 Then FEDSum = 0
                    Dim AVC_Col As Color = Color.FromArgb(FEDSum, 255 - FEDSum, 0)
                    ' Unlike the full figure, the box turns black once FED reaches 1.
                    If Person.t(t).Hazard.CO_FED >= 1 Then
                        AVC_Col = Color.Black
                    End If

                    PersonMaterial.Ambient = AVC_Col
                    PersonMaterial.Diffuse = AVC_Col
                    device.Material = PersonMaterial

                    For I As Integer = 0 To BoxPersonMesh.GetAttributeTable.Length
                        BoxPersonMesh.DrawSubset(I)
                    Next
                End If
            Next
        End If


        ' Restores the track bar's clip fraction, for example Value 25 of Maximum 100 gives 0.25,
        ' and rebuilds the projection so the drawing after people uses the user's near plane
        ' again.
        ClippingDist = (trk_Clipper.Value / trk_Clipper.Maximum)

        clipper = OffsetCamera * (ZoomZ - 1) * ClippingDist * 2 'camera to look down cliper is black
        device.Transform.Projection = Matrix.PerspectiveFovLH(Math.PI / 4, pic_DirectX.Width / pic_DirectX.Height, clipper, 1500)
    End Sub

    ''' <summary>
    ''' Draws each non-stair exit in the zone as a thin 2.1-high slab whose width follows the exit's
    ''' Width and Orintation. Closed exits (Off_t) are red and open ones translucent green. When
    ''' RenderExitData is on, it also draws 3D text labels and wireframe density columns for the
    ''' cells near the exit.
    ''' </summary>
    Private Sub DrawExits(ByVal Zone As Zones, ByVal t As Integer)
        If My.Application.Type = AppType.TSAM Then Return
        Dim ExitColor As Color = Color.FromArgb(200, 0, 255, 0)
        Dim str As String
        Dim Material As Material
        Dim Orient As Integer
        Dim AngFlip As Single
        ' Deviation is the chord tolerance passed to Mesh.TextFromFont when it turns a string into
        ' 3D text. The text is extruded 0.1 deep.
        Dim Deviation As Integer = 100
        For Each e As Exits In Zone.MyExits
            If Not e Is Nothing Then
                With e
                    ' Vertical and horizontal exits differ only in where the labels sit: at the
                    ' middle of the width along plan Y for vertical exits, along X for the others.
                    If .ExitType <> Exits.Type.Stair Then
                        If .Vertical Then
                            If Options.General.RenderExitData Then
                                ' The top label at 4.5 above the exit shows density and flow rates
                                ' for step t. The allocation type sits at 2.5 and the exit it
                                ' allocates to at 3.5.
                                str = .Name & " : Density " & Format(.t(t).Density, "#.##") & "p/m2 : FlowRateSought " & Format(.t(t).Flowrate, "#.##") & "p/m/s: FlowRateActual " & Format(.t(t).FlowrateActual, "#.##") & "p(in time step)"
                                ' A text mesh is built, drawn and disposed for every label on
                                ' every frame, so the labels follow the current step.
                                ExitInfo = Mesh.TextFromFont(device, ExitFont, str, Deviation, 0.1)

                                ' Shifting by -(length * 0.4)/2 roughly centres the text. A
                                ' 30-character label moves 6 units left.
                                device.Transform.World = DXMatrix(1, 1, 1, 0, 0, 0, -(str.Length * 0.4) / 2, 0, 0, .Position.x, .Position.z + 4.5, .Position.y + (.Width / 2))
                                device.Material = Materials_(11)
                                ExitInfo.DrawSubset(0)
                                ' Each text mesh is disposed before ExitInfo is reused for the
                                ' next label.
                                ExitInfo.Dispose()
                                str = .AllocationType
                                ExitInfo = Mesh.TextFromFont(device, ExitFont, str, Deviation, 0.1)
                                ' The allocation label is red when the exit is closed at t and
                                ' blue when it is open.
                                device.Transform.World = DXMatrix(1, 1, 1, 0, 0, 0, 0, 0, 0, .Position.x, .Position.z + 2.5, .Position.y + (.Width / 2))
                                If .t(t).Off_t Then
                                    device.Material = Materials_(2)
                                Else
                                    device.Material = Materials_(10)
                                End If
                                ExitInfo.DrawSubset(0)
                                ExitInfo.Dispose()
                                ' An empty ExitToAllocate has no label.
                                If .ExitToAllocate <> "" Then
                                    str = .ExitToAllocate
                                    ExitInfo = Mesh.TextFromFont(device, ExitFont, str, Deviation, 0.1)
                                    device.Transform.World = DXMatrix(1, 1, 1, 0, 0, 0, 0, 0, 0, .Position.x, .Position.z + 3.5, .Position.y + (.Width / 2))
                                    device.Material = Materials_(2)
                                    ExitInfo.DrawSubset(0)
                                    ExitInfo.Dispose()

                                End If
                                'draw the cells
                                For Each zc As ZoneCell In .Waypoint.NearExitCells
                                    ' Each near-exit cell is a unit box stretched to its density
                                    ' in height and raised by half the density, so the column
                                    ' stands on the zone floor. A density of 2 gives a column 2
                                    ' high.
                                    WorldMatix = Matrix.Scaling(1, zc.Density, 1)
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(zc.ParentZone.Position.X + LookAt.X.Mid, (zc.Density * 0.5) + zc.ParentZone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + zc.ParentZone.Position.Y))

                                    ' Cell X and Y are relative to the parent zone's position,
                                    ' which the previous translation has already added.
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(zc.X, 0, zc.Y))
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                                    device.Transform.World = WorldMatix

                                    ' Wireframe is switched on for the column and back to solid at
                                    ' once, so later draws are not affected.
                                    device.RenderState.FillMode = FillMode.WireFrame
                                    ExitWayPoint.DrawSubset(0)
                                    device.RenderState.FillMode = FillMode.Solid
                                Next

                            End If
                            ' The slab is 0.2 thick and as wide as the exit. Shifting by half the
                            ' width before the rotation makes the exit start at its Position and
                            ' extend along its orientation.
                            WorldMatix = Matrix.Scaling(0.2, 1, .Width)
                            'Rotate to X
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(0, 0, .Width / 2))
                            ' Orintation is the yaw about the vertical axis in radians.
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationY(.Orintation))

                            ' The extra 1.05 lifts the 2.1-high ExitMesh so its base is at the
                            ' exit's floor height.
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.Position.x + LookAt.X.Mid, .Position.z + LookAt.Z.Mid + 1.05, .Position.y + LookAt.Y.Mid))
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))
                        Else
                            ' Same labels and cell columns as above, offset along X by half the
                            ' width. The top label here is blue and omits the actual flow rate.
                            If Options.General.RenderExitData Then
                                str = .Name & " : Density " & Format(.t(t).Density, "#.##") & "p/m2 : Flowrate " & Format(.t(t).Flowrate, "#.##") & "p/m/s"
                                ExitInfo = Mesh.TextFromFont(device, ExitFont, str, Deviation, 0.1)
                                device.Transform.World = DXMatrix(1, 1, 1, 0, 0, 0, -(str.Length * 0.4) / 2, 0, 0, .Position.x + (.Width / 2), .Position.z + 4.5, .Position.y)
                                device.Material = Materials_(10)
                                ExitInfo.DrawSubset(0)
                                ExitInfo.Dispose()
                                str = .AllocationType
                                ExitInfo = Mesh.TextFromFont(device, ExitFont, str, Deviation, 0.1)
                                device.Transform.World = DXMatrix(1, 1, 1, 0, 0, 0, 0, 0, 0, .Position.x + (.Width / 2), .Position.z + 2.5, .Position.y)
                                If .t(t).Off_t Then
                                    device.Material = Materials_(2)
                                Else
                                    device.Material = Materials_(10)
                                End If
                                ExitInfo.DrawSubset(0)
                                ExitInfo.Dispose()
                                If .ExitToAllocate <> "" Then
                                    str = .ExitToAllocate
                                    ExitInfo = Mesh.TextFromFont(device, ExitFont, str, Deviation, 0.1)
                                    device.Transform.World = DXMatrix(1, 1, 1, 0, 0, 0, 0, 0, 0, .Position.x + (.Width / 2), .Position.z + 3.5, .Position.y)
                                    device.Material = Materials_(2)
                                    ExitInfo.DrawSubset(0)
                                    ExitInfo.Dispose()
                                End If
                                'draw the cells
                                For Each zc As ZoneCell In .Waypoint.NearExitCells
                                    WorldMatix = Matrix.Scaling(1, zc.Density, 1)
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(zc.ParentZone.Position.X + LookAt.X.Mid, (zc.Density * 0.5) + zc.ParentZone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + zc.ParentZone.Position.Y))

                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(zc.X, 0, zc.Y))
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                                    device.Transform.World = WorldMatix

                                    device.RenderState.FillMode = FillMode.WireFrame
                                    ExitWayPoint.DrawSubset(0)
                                    device.RenderState.FillMode = FillMode.Solid
                                Next

                            End If
                            WorldMatix = Matrix.Scaling(0.2, 1, .Width)
                            'Rotate to X
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(0, 0, .Width / 2))
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationY(.Orintation))

                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.Position.x + LookAt.X.Mid, .Position.z + LookAt.Z.Mid + 1.05, .Position.y + LookAt.Y.Mid))
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))
                        End If

                        'DrawExits
                        device.Transform.World = WorldMatix
                        ' WorldMatix was left by one of the two branches above. The slab itself is
                        ' drawn whether or not the labels are shown.
                        If .t(t).Off_t Then
                            device.Material = Materials_(2)
                        Else
                            Material.Ambient = ExitColor
                            Material.Diffuse = ExitColor
                            device.Material = Material
                        End If
                        ' Stair exits draw nothing here.
                        ExitMesh.DrawSubset(0)
                    End If
                End With
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws each wall polyline of the zone's area as a chain of thin boxes, one per pair of
    ''' consecutive coordinates. A list with fewer than two points draws nothing. Lift cars, ramps
    ''' and zones without wall coordinates are skipped.
    ''' </summary>
    Private Sub DrawWalls(ByVal aZone As Zones)
        If aZone.LiftCar Or aZone.Type = Zones.ZoneType.Ramp Then Exit Sub

        If aZone.MyArea.WallCoordinates Is Nothing Then Exit Sub
        Dim StartY_ As Single, StartX_ As Single, Angle_ As Single
        Dim EndY_ As Single, EndX_ As Single, Length_ As Single
        For Each WallCoords As List(Of Areas.Coordinate) In aZone.MyArea.WallCoordinates
            ' Coordinates are relative to the zone position, which is added in the translation
            ' below.
            For i As Integer = 0 To WallCoords.Count - 2
                StartX_ = WallCoords(i).X
                StartY_ = WallCoords(i).Y
                EndX_ = WallCoords(i + 1).X
                EndY_ = WallCoords(i + 1).Y
                ' Distance takes its arguments as X0, X1, Y0, Y1, Z0, Z1, so this is the plan
                ' length of the segment.
                Length_ = Distance(StartX_, EndX_, StartY_, EndY_, 0, 0)
                ' Each wall is 0.1 thick and 0.8 of the zone height, centred at half height, so it
                ' spans 0.1 to 0.9 of the height.
                WorldMatix = Matrix.Scaling(0.1, aZone.Height * 0.8, Length_)
                ' Shifting the box back by half its length puts one end at the local origin. After
                ' the rotation that end sits at the start point.
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(0, 0, -Length_ / 2))
                ' Yaw from the plan direction. For a segment from (0,0) to (0,4), Atan2(0, -4) =
                ' pi turns the box, which ran from z -4 to 0, to run from 0 to 4 along plan Y.
                Angle_ = Math.Atan2(StartX_ - EndX_, StartY_ - EndY_)

                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationY(Angle_))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(aZone.Position.X + StartX_ + LookAt.X.Mid, aZone.Position.Z + LookAt.Z.Mid + (aZone.Height / 2), LookAt.Y.Mid + StartY_ + aZone.Position.Y))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                device.Transform.World = WorldMatix
                ' Walls use palette entry 8, a translucent olive.
                device.Material = Materials_(8)
                ZoneEndMesh.DrawSubset(0)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Euclidean distance between (X0, Y0, Z0) and (X1, Y1, Z1).
    ''' </summary>
    Private Function Distance(ByVal X0 As Single, ByVal X1 As Single, ByVal Y0 As Single, ByVal Y1 As Single, ByVal Z0 As Single, ByVal Z1 As Single) As Single
        Return (((X0 - X1) ^ 2 + (Y0 - Y1) ^ 2 + (Z0 - Z1) ^ 2) ^ 0.5)
    End Function
    ''' <summary>
    ''' Draws a zone's outline and floor. With RenderBox on it draws 12 edge bars (4 at floor level,
    ''' 4 at ceiling height, 4 vertical corners). It then draws a post at each vertex of the area
    ''' polygon and the area polygon itself as a triangle mesh built for this frame. Lift cars and
    ''' ramps are skipped, and an exception ends the method without a message.
    ''' </summary>
    Private Sub DrawZone(ByVal Zone As Zones)

        Try
            If Zone.LiftCar Or Zone.Type = Zones.ZoneType.Ramp Then Exit Sub
            ' Palette 0 is translucent blue. Turning off ColorVertex makes the mesh take its
            ' colour from the material instead of any vertex colour.
            device.Material = Materials_(0)
            device.SetRenderState(RenderStates.ColorVertex, False)
            ' The bars are 0.1 across and centred on each edge. For example the bars along X sit
            ' at Position.X + Length/2 and span the full length.
            If Options.General.RenderBox Then

                ' The four bars at floor level.
                For i As Integer = 1 To 4
                    Select Case i
                        Case 1
                            'Back  Left
                            WorldMatix = Matrix.Scaling(Zone.Length, 0.1, 0.1)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Width * 1 + Zone.Position.Y))


                        Case 2
                            WorldMatix = Matrix.Scaling(Zone.Length, 0.1, 0.1)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y))
                        Case 3
                            WorldMatix = Matrix.Scaling(0.1, 0.1, Zone.Width)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y + Zone.Width / 2))
                        Case 4
                            WorldMatix = Matrix.Scaling(0.1, 0.1, Zone.Width)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid + Zone.Length, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y + Zone.Width / 2))
                    End Select
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                    device.Transform.World = WorldMatix
                    ZoneEndMesh.DrawSubset(0)

                Next

                ' The same four bars raised by Zone.Height to the ceiling.
                For i As Integer = 1 To 4
                    Select Case i
                        Case 1
                            'Front  Left
                            WorldMatix = Matrix.Scaling(Zone.Length, 0.1, 0.1)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height, LookAt.Y.Mid + Zone.Width * 1 + Zone.Position.Y))
                        Case 2
                            'Front right
                            WorldMatix = Matrix.Scaling(Zone.Length, 0.1, 0.1)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height, LookAt.Y.Mid + Zone.Position.Y))
                        Case 3
                            WorldMatix = Matrix.Scaling(0.1, 0.1, Zone.Width)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height, LookAt.Y.Mid + Zone.Position.Y + Zone.Width / 2))
                        Case 4
                            WorldMatix = Matrix.Scaling(0.1, 0.1, Zone.Width)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid + Zone.Length, Zone.Position.Z + LookAt.Z.Mid + Zone.Height, LookAt.Y.Mid + Zone.Position.Y + Zone.Width / 2))
                    End Select
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                    device.Transform.World = WorldMatix
                    ZoneEndMesh.DrawSubset(0)
                Next

                ' Vertical bars at the four corners of the bounding box, each Zone.Height tall and
                ' centred at half height.
                For i As Integer = 1 To 4
                    WorldMatix = Matrix.Scaling(0.1, Zone.Height, 0.1)
                    Select Case i
                        Case 1
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + Zone.Position.Y))
                        Case 2
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + Zone.Length + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + Zone.Position.Y))
                        Case 3
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + Zone.Position.Y + Zone.Width))
                        Case 4
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid + Zone.Length, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + Zone.Position.Y + Zone.Width))
                    End Select
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                    device.Transform.World = WorldMatix
                    ZoneEndMesh.DrawSubset(0)

                Next
            End If
            ' One post per polygon vertex. Vertex coordinates are moved by the area's
            ' OffsetOrigin, so they land relative to the zone position.
            For Each Vertex As Areas.Coordinate In Zone.MyArea.Coordinates
                WorldMatix = Matrix.Scaling(0.1, Zone.Height, 0.1)
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Vertex.X - Zone.MyArea.OffsetOrigin.X) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + (Vertex.Y - Zone.MyArea.OffsetOrigin.Y) + Zone.Position.Y))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                device.Transform.World = WorldMatix
                ' Posts are black (3) in lift shafts and red (1) elsewhere. The same lift shaft
                ' colour fills the floor polygon below.
                Select Case Zone.Type
                    Case Zones.ZoneType.LiftShaft
                        device.Material = Materials_(3)
                    Case Else
                        device.Material = Materials_(1)
                End Select
                ZoneEndMesh.DrawSubset(0)
            Next

            ' Lift shafts are black, stair zones dark slate blue and other zones translucent blue.
            Select Case Zone.Type
                Case Zones.ZoneType.LiftShaft
                    device.Material = Materials_(3)
                Case Zones.ZoneType.Stair
                    device.Material = Materials_(4)
                Case Else
                    device.Material = Materials_(0)
            End Select

            ' Scaling Z by -Height and then turning a quarter turn about X maps a vertex's y to
            ' plan Y and its z, times Height, to height. A vertex with z = 0 lies on the zone
            ' floor and one with z = 1 at the ceiling.
            WorldMatix = Matrix.Scaling(1, 1, -Zone.Height)
            'Rotate to X
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationX(Math.PI / 2))
            'Move to
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y))
            'Rotate all
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
            'Move all
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

            device.Transform.World = WorldMatix
            ' NewAreaVertics is a shared array that DrawSmoke also fills. It is refilled from the
            ' area's vertices when there are at least two.
            If UBound(Zone.MyArea.VerticesNotserilised) > 0 Then
                ReDim NewAreaVertics(UBound(Zone.MyArea.VerticesNotserilised))
                Dim I0 As Integer = 0
                For Each Vertic As Areas.CustomVertexPositionOnly In Zone.MyArea.VerticesNotserilised
                    NewAreaVertics(I0).X = Vertic.x
                    NewAreaVertics(I0).Y = Vertic.y
                    NewAreaVertics(I0).Z = Vertic.z
                    I0 += 1
                Next
            End If
            ' The mesh is sized from the index count: Indices.Length/3 triangles and
            ' Indices.Length vertices.
            Dim areaMesh As New Mesh(Zone.MyArea.Indices.Length / 3, Zone.MyArea.Indices.Length, 0, VertexFormats.Position, device)

            ' Fill the vertices and indices and draw the mesh

            areaMesh.VertexBuffer.SetData(NewAreaVertics, 0, 0)
            ' One call to DrawSubset(0) draws all the triangles, since a new mesh has one
            ' attribute subset.
            areaMesh.IndexBuffer.SetData(Zone.MyArea.Indices, 0, 0)
            areaMesh.DrawSubset(0)
            ' The mesh is built and disposed on every frame, so changes to the area appear on the
            ' next Render.
            areaMesh.Dispose()
            areaMesh = Nothing


        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Draws the zone's background image as a textured quad of two triangles from the area's
    ''' vertexImageBuffer, when the main form's image check box is ticked and the area has a
    ''' texture.
    ''' </summary>
    Private Sub DrawImages(ByVal aZone As Zones)
        ' Reads the check box on the main form directly, so the setting applies to every zone.
        If My.Application.frmMain.chk_RenderImage.Checked = False Then Exit Sub

        'zone images
        If aZone.MyArea.ImageTexture Is Nothing Then Exit Sub

        ' Lighting is turned off so the image keeps its own colours, and back on at the end of the
        ' method.
        device.RenderState.Lighting = False

        ' Same quarter-turn mapping as the floor polygon in DrawZone. Only the zone's height and
        ' the centring are added, so the buffer's vertices must hold full plan coordinates.
        WorldMatix = Matrix.Scaling(1, 1, -aZone.Height)
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationX(Math.PI / 2))
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid, aZone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid)) 'Move to
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0)) 'Rotate all 
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

        device.Transform.World = WorldMatix
        ' Stream 0 and the PositionTextured vertex format must match the layout of
        ' vertexImageBuffer, and they stay set for the next DrawPrimitives call.
        device.SetTexture(0, aZone.MyArea.ImageTexture)
        device.SetStreamSource(0, aZone.MyArea.vertexImageBuffer, 0)


        device.VertexFormat = CustomVertex.PositionTextured.Format
        device.DrawPrimitives(PrimitiveType.TriangleList, 0, 2)
        ' Unbound again, so the image does not tint the meshes drawn after it.
        device.SetTexture(0, Nothing)
        ' Resets the alpha stage to take alpha from the diffuse colour, so the meshes drawn next
        ' get their translucency from the material.
        device.TextureState(0).AlphaArgument0 = TextureArgument.Diffuse
        device.TextureState(0).AlphaArgument1 = TextureArgument.Diffuse

        device.TextureState(0).AlphaArgument2 = TextureArgument.Diffuse
        device.TextureState(0).AlphaOperation = TextureOperation.BlendDiffuseAlpha
        device.TextureState(0).AlphaOperation = TextureOperation.BlendTextureAlpha
        device.RenderState.Lighting = True


    End Sub

    ''' <summary>
    ''' Draws a stair zone as one translucent steel-blue box filling the zone, plus four thin black
    ''' bars tracing the floor edge. Outside zones and other zone types are skipped.
    ''' </summary>
    Private Sub DrawStairs(ByVal Zone As Zones)
        'Stairs tread
        Dim StairTread As Single = 0.25
        If Not Zone.isOutside Then
            If Zone.Type = Zones.ZoneType.Stair Then
                ' StairMesh is a unit box centred on its origin, so it is moved by half the
                ' length, height and width to fill the zone from its Position.
                WorldMatix = Matrix.Scaling(Zone.Length, Zone.Height, Zone.Width)
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + (Zone.Width / 2) + Zone.Position.Y))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                device.Transform.World = WorldMatix
                device.Material = StairMaterial
                StairMesh.DrawSubset(0)

                ' zoneEndMaterial is translucent black, set up in OnResetDevice.
                device.Material = zoneEndMaterial

                ' Same four floor-level edges as DrawZone, but 0.25 high (the StairTread value)
                ' instead of 0.1.
                For i As Integer = 1 To 4
                    Select Case i
                        Case 1
                            'Back  Left
                            WorldMatix = Matrix.Scaling(Zone.Length, StairTread, 0.1)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Width * 1 + Zone.Position.Y))
                        Case 2

                            WorldMatix = Matrix.Scaling(Zone.Length, StairTread, 0.1)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y))
                        Case 3
                            WorldMatix = Matrix.Scaling(0.1, StairTread, Zone.Width)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y + Zone.Width / 2))
                        Case 4
                            WorldMatix = Matrix.Scaling(0.1, StairTread, Zone.Width)
                            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid + Zone.Length, Zone.Position.Z + LookAt.Z.Mid, LookAt.Y.Mid + Zone.Position.Y + Zone.Width / 2))
                    End Select
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                    device.Transform.World = WorldMatix
                    ZoneEndMesh.DrawSubset(0)


                Next

            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws a lift car as a translucent grey box the size of the zone, at the height
    ''' Zone.Lift.Z(t) for step t. It does nothing in TSAM mode or for zones that are not lift cars.
    ''' </summary>
    Private Sub DrawLiftCar(ByVal Zone As Zones, ByVal t As Integer)
        If My.Application.Type = AppType.TSAM Then Return
        If Not Zone.LiftCar Then Exit Sub
        WorldMatix = Matrix.Scaling(Zone.Length, Zone.Height, Zone.Width)
        ' Lift.Z(t) replaces Position.Z, so the car moves with the time slider while its plan
        ' position stays fixed.
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Lift.Z(t) + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + (Zone.Width / 2) + Zone.Position.Y))
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

        device.Transform.World = WorldMatix
        device.Material = LiftMaterial
        LiftMesh.DrawSubset(0)

    End Sub
    ''' <summary>
    ''' Draws a ramp zone. With a non-zero Loops it is a spiral of short boxes climbing by the
    ''' vertical angle. Otherwise it is one box tilted by SpinVert and turned by SpinHorz. Angles
    ''' come in degrees and are converted as PI2 * degrees / 360.
    ''' </summary>
    Private Sub DrawRamps(ByVal Zone As Zones)
        'Ramps
        Dim AngFlyHorz As Single = -PI2 * (Zone.SpinHorz / 360)
        ' The horizontal angle has the opposite sign to the vertical one.
        Dim AngFlyVert As Single = PI2 * (Zone.SpinVert / 360)
        If Not Zone.isOutside Then
            If Zone.Type = Zones.ZoneType.Ramp Then
                'Work out grad of ramp. if loops >1 deal with it differently
                '/////////////////////////////////////////////////////////
                If Math.Abs(Zone.Loops) > 0 Then
                    ' The plan length of the slope is Length*cos(angle). GradBot is that length
                    ' spread over Loops turns divided by 2*pi: the radius of a circle whose
                    ' circumference equals the plan length of one turn.
                    Dim PlanLength, RampAngle, SegmentLength, GradBot As Single
                    'work out angle of ramp:
                    RampAngle = PI2 * (Zone.SpinVert / 360)
                    'initial adjusted length
                    PlanLength = (Zone.Length * Math.Cos(RampAngle))
                    'work out grad
                    GradBot = PlanLength / Zone.Loops / Math.PI / 2
                    'sub zones scale
                    SegmentLength = (Int(Zone.Length) + 1) / Zone.Length

                    '/////////////////////////////////////////////////////////
                    For i As Integer = 0 To (Int(Zone.Length) - 1)
                        ' There are Int(Length) segments, and segment i is turned by i/Int(Length)
                        ' of Loops full turns. Loops = 1 with Length 10 turns each segment a tenth
                        ' of a turn more than the last.
                        Dim SegmentAngle As Single = ((PI2 * (Zone.Loops) * (i / Int(Zone.Length))) - AngFlyHorz)
                        ' SegmentLength is (Int(Length)+1)/Length, slightly over 1. For Length
                        ' 10.5 it is 11/10.5, about 1.05, so neighbouring segments overlap a
                        ' little.
                        WorldMatix = Matrix.Scaling(SegmentLength, Zone.Height, Zone.Width)
                        ' Moving by half the size before the yaw and back afterwards turns the
                        ' segment about its lower corner, not its centre.
                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(SegmentLength / 2, Zone.Height / 2, Zone.Width / 2))
                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SegmentAngle, 0, 0))
                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(-SegmentLength / 2, -Zone.Height / 2, -Zone.Width / 2))
                        'move in x
                        Dim CircleOffsetX, CircleOffsetY, Rise As Single
                        ' Sin and cos of the segment angle times GradBot place it on a circle of
                        ' that radius. The -GradBot keeps the first segment at the zone position.
                        CircleOffsetX = (Math.Sin(SegmentAngle)) * GradBot
                        CircleOffsetY = ((Math.Cos(SegmentAngle) * GradBot) - GradBot)
                        ' Each segment rises by sin(vertical angle) times the distance along the
                        ' spiral so far.
                        Rise = (Math.Sin(AngFlyVert) * i * SegmentLength)
                        ' Segments use StairMesh with the grey ramp material.
                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (SegmentLength / 2) + LookAt.X.Mid + CircleOffsetX, Zone.Position.Z + LookAt.Z.Mid + (Zone.Height / 2) + Rise, LookAt.Y.Mid + (Zone.Width / 2) + Zone.Position.Y + CircleOffsetY))


                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                        device.Transform.World = WorldMatix
                        device.Material = RampMaterial
                        StairMesh.DrawSubset(0)
                    Next
                Else

                    ' The straight ramp is one box the size of the zone.
                    WorldMatix = Matrix.Scaling(Zone.Length, Zone.Height, Zone.Width)
                    ' This shift makes the turn pivot about the box's low end at mid-width. The
                    ' roll by AngFlyVert tilts it into a slope and the yaw by AngFlyHorz turns it
                    ' in plan.
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Length / 2, Zone.Height / 2, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(AngFlyHorz, 0, AngFlyVert))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation((-Zone.Length / 2), -Zone.Height / 2, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + (Zone.Length / 2) + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + Zone.Height / 2, LookAt.Y.Mid + (Zone.Width / 2) + Zone.Position.Y))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                    WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                    device.Transform.World = WorldMatix
                    device.Material = RampMaterial
                    StairMesh.DrawSubset(0)
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the fire at step t as a red wireframe cone whose base width is the fire diameter and
    ''' whose length is its flame height, standing at the HRR position. Skipped in TSEA mode and for
    ''' zones without an HRR.
    ''' </summary>
    Private Sub DrawFires(ByVal Zone As Zones, ByVal t As Integer)

        If My.Application.Type = AppType.TSEA Then Return
        With Zone
            If Not .MyHRR Is Nothing Then
                'Try to draw fire
                '// Set up world matrix to size and rotate our mesh
                WorldMatix = Matrix.Scaling(.MyHRR.Fire(t).Dia / 2, .MyHRR.Fire(t).Dia / 2, .MyHRR.Fire(t).m_height)
                ' The cone mesh runs along its Z axis. Pitching by -pi/2 stands it upright, so its
                ' length becomes the flame height.
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(0, -PI / 2, 0))
                ' Lifting by half the flame height puts the cone's base at the fire's floor
                ' height.
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.MyHRR.Position.X + LookAt.X.Mid, .MyHRR.Position.Z + LookAt.Z.Mid + (.MyHRR.Fire(t).m_height / 2), .MyHRR.Position.Y + LookAt.Y.Mid))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                device.Transform.World = WorldMatix
                device.Material = Materials_(2)
                ' Wireframe keeps objects inside the fire visible and is switched back to solid
                ' straight after.
                device.RenderState.FillMode = FillMode.WireFrame
                HRRMesh.DrawSubset(0)
                device.RenderState.FillMode = FillMode.Solid
            End If
        End With


    End Sub
    ''' <summary>
    ''' Draws each non-reciprocal vent of the zone at step t. Natural vents are drawn when available
    ''' and not tied to an exit: windows as wall slabs with optional flow layers and a neutral-plane
    ''' marker, other natural vents as square ceiling openings. When Nat.IsAvailable is False, the
    ''' vent goes to DrawMechVents. Skipped in TSEA mode and for ramps.
    ''' </summary>
    Private Sub DrawVents(ByVal Zone As Zones, ByVal t As Integer)
        If My.Application.Type = AppType.TSEA Then Return
        If Zone.Type = Zones.ZoneType.Ramp Then Return
        For Each Vent_ As Vents In Zone.MyVents
            With Vent_
                ' Reciprocal vents are skipped here. They are assumed to be drawn from the zone on
                ' the other side.
                If Not .Reciprocal Then

                    If .Nat.IsAvailable = True Then
                        ' A vent linked to an exit is left to DrawExits.
                        If Vent_.myLandE.myExit Is Nothing Then


                            Dim Direct As Integer, AngFlip As Single
                            ' Flip turns the vent half a turn and sets Direct to -1, so the flow
                            ' boxes below extend to the other side of the opening.
                            If .Flip Then
                                Direct = -1
                                AngFlip = 180 * (Math.PI / 180)
                            Else
                                Direct = 1
                                AngFlip = 0
                            End If
                            If .Nat.Window Then
                                ' The window is a slab 0.2 thick, m_Height tall and Width wide,
                                ' starting at its Position and raised by half its height so it
                                ' stands on the vent's base height.
                                WorldMatix = Matrix.Scaling(0.2, .Nat.m_Height, .Width)
                                'Rotate to X
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(0, 0, .Width / 2))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationY(.Orintation + AngFlip))

                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.Position.X + LookAt.X.Mid, .Position.Z + LookAt.Z.Mid + .Nat.m_Height / 2, .Position.Y + LookAt.Y.Mid))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                            Else
                                ' A ceiling or floor vent is a 0.2-thick square whose side is the
                                ' square root of its area, so 4 m2 gives 2 x 2.
                                WorldMatix = Matrix.Scaling(Math.Pow(.Nat.m2_vent, 0.5), 0.2, Math.Pow(.Nat.m2_vent, 0.5))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.Position.X + LookAt.X.Mid, .Position.Z + LookAt.Z.Mid, .Position.Y + LookAt.Y.Mid))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                            End If
                            device.Transform.World = WorldMatix
                            ' Open natural vents are green (5) and closed ones slate blue (7).
                            If .VentOnOff_Log(t) = True Then
                                device.Material = Materials_(5)
                                VentMesh.DrawSubset(0)
                            Else
                                device.Material = Materials_(7)
                                VentMesh.DrawSubset(0)
                            End If

                            If .Nat.Window Then
                                ' Three flow layers (i = 0 to 2) from VentFlow(i, t). Each is a
                                ' box Length deep out from the wall, Depth tall and as wide as the
                                ' window, starting at its Bottom height.
                                If Options.Smoke.ShowNPP Then
                                    For i As Integer = 0 To 2
                                        ' Scaling by Length*Direct mirrors the box for a flipped
                                        ' vent. The box is shifted by half its size so it starts
                                        ' at the vent face.
                                        WorldMatix = Matrix.Scaling(.Nat.VentFlow(i, t).Length * Direct, .Nat.VentFlow(i, t).Depth, .Width)
                                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation((.Nat.VentFlow(i, t).Length * Direct) / 2, (.Nat.VentFlow(i, t).Depth) / 2, (.Width) / 2))

                                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationY(.Orintation + AngFlip))

                                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.Position.X + LookAt.X.Mid, .Position.Z + LookAt.Z.Mid + .Nat.VentFlow(i, t).Bottom, .Position.Y + LookAt.Y.Mid))
                                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                                        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                                        device.Transform.World = WorldMatix
                                        ' Materials 8, 7 and 6 (olive, slate blue and green) tell
                                        ' the three layers apart.
                                        device.Material = Materials_(8 - i)
                                        VentFlow.DrawSubset(0)
                                    Next
                                End If

                                ' A thin blue bar across the window at NPP(t) + 0.05 marks the
                                ' neutral plane height at step t.
                                WorldMatix = Matrix.Scaling(0.5, 0.1, .Width)
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(0, 0, .Width / 2))

                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationY(.Orintation + AngFlip))

                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(.Position.X + LookAt.X.Mid, .Position.Z + LookAt.Z.Mid + .Nat.NPP(t) + 0.05, .Position.Y + LookAt.Y.Mid))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                                device.Transform.World = WorldMatix


                                device.Material = Materials_(10)
                                VentNPPMesh.DrawSubset(0)
                            End If
                        End If
                    Else
                        'mech vents;
                        DrawMechVents(Zone, Vent_, t)
                    End If
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Draws the extract points of a mechanical vent as small 0.5 x 0.5 markers at the vent's
    ''' height above the zone floor: green when on at step t, slate blue when off. Points are placed
    ''' at evenly spaced cells when the zone has cells, otherwise on a grid over the zone's bounding
    ''' box. Any exception stops drawing the rest of this vent with no message.
    ''' </summary>
    Private Sub DrawMechVents(ByVal Zone As Zones, ByVal Vent_ As Vents, ByVal t As Integer)
        If My.Application.Type = AppType.TSEA Then Return
        Try
            Dim CellNo As Integer = Zone.AllCells.Count
            Dim AreaPerPoint As Single = 0, PointDimension As Single, NewPointDepth As Integer, NewPointLength As Integer
            Dim NewXrow As Integer, NewYrow As Integer
            ' With zero extract points AreaPerPoint stays 0 and the loop below has no passes.
            If Vent_.Mech.NumperOfExtractPoints > 0 Then AreaPerPoint = (Zone.Area_Nett / (Vent_.Mech.NumperOfExtractPoints))
            ' Each point covers a square of the nett area per point. For example 100 m2 and 4
            ' points give 25 m2, so squares 5 units across.
            PointDimension = AreaPerPoint ^ 0.5
            ' Grid rows and columns the zone fits. A 10 x 20 zone with 5-unit squares gives 2 rows
            ' across the width and 4 along the length.
            NewPointDepth = CInt(Zone.Width / PointDimension)
            NewPointLength = CInt(Zone.Length / PointDimension)
            Dim Cell As Integer, AreaFromTotalArea As Single, XPoint, YPoint, ZPoint As Single
            ZPoint = Zone.Position.Z + Vent_.Mech.m_Height
            'Cordingate := LengthInArray[NewXrow, NewYrow];
            For i As Integer = 1 To Vent_.Mech.NumperOfExtractPoints
                ' With cells available, point i takes the cell at i/(N+1) of the way through
                ' AllCells. Three points over 100 cells use cells 25, 50 and 75.
                If Zone.AllCells.Count > 0 Then
                    AreaFromTotalArea = i / (Vent_.Mech.NumperOfExtractPoints + 1)
                    Cell = CInt(AreaFromTotalArea * CellNo)
                    XPoint = Zone.Position.X + Zone.AllCells(Cell).X
                    YPoint = Zone.Position.Y + Zone.AllCells(Cell).Y
                Else
                    ' The grid walk fills a column along plan Y, then steps to the next X. Each
                    ' point sits at the centre of its square.
                    If ((NewXrow * PointDimension) + (PointDimension / 2)) > Zone.Length Then NewYrow += 1
                    XPoint = Zone.Position.X + ((NewXrow * PointDimension) + (PointDimension / 2))
                    If ((NewYrow * PointDimension) + (PointDimension / 2)) > Zone.Width Then
                        NewXrow += 1
                        NewYrow = 0
                    End If
                    YPoint = Zone.Position.Y + ((NewYrow * PointDimension) + (PointDimension / 2))
                    NewYrow += 1
                    If NewYrow >= NewPointDepth Then
                        NewYrow = 0
                        NewXrow += 1

                    End If

                    ' A point that falls outside the zone in X is moved to the middle of the zone,
                    ' or to its centre line if half a square would still fall short.
                    If XPoint > Zone.Position.X + Zone.Length Or XPoint < Zone.Position.X Then
                        XPoint = Zone.Position.X + (Zone.Length / 2) - (PointDimension / 2)
                        If XPoint < Zone.Position.X Then
                            XPoint = Zone.Position.X + (Zone.Length / 2)
                        End If
                    End If
                    ' The same move toward the middle in Y, applied only when the point passes the
                    ' far side.
                    If YPoint > Zone.Position.Y + Zone.Width Then
                        YPoint = Zone.Position.Y + (Zone.Width / 2) - (PointDimension / 2)
                        If YPoint < Zone.Position.Y Then YPoint = Zone.Position.Y + (Zone.Width / 2)
                    End If
                End If

                ' Markers are flat 0.5 x 0.2 x 0.5 boxes centred on the extract point.
                WorldMatix = Matrix.Scaling(0.5, 0.2, 0.5)

                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(XPoint + LookAt.X.Mid, ZPoint + LookAt.Z.Mid, YPoint + LookAt.Y.Mid))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
                WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))

                device.Transform.World = WorldMatix
                If Vent_.VentOnOff_Log(t) Then
                    device.Material = Materials_(6)
                Else
                    device.Material = Materials_(7)
                End If
                VentMesh.DrawSubset(0)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Working colour and material reused by DrawSmoke for every zone.
    ''' </summary>
    Dim SmkColour As Color
    Dim SmkMaterial As Material
    ''' <summary>
    ''' Draws the hot smoke layer at step t as a black, partly transparent volume from the ceiling
    ''' down to the layer height smk(t).m. It draws the zone's wall mesh and then its area polygon.
    ''' Skipped in TSEA mode, for ramps and when the layer has no depth.
    ''' </summary>
    Private Sub DrawSmoke(ByVal Zone As Zones, ByVal t As Integer)

        If My.Application.Type = AppType.TSEA Then Return
        If Zone.Type = Zones.ZoneType.Ramp Then Return
        Dim I1 As Integer = 0
        ' Requires a layer below the ceiling and m above -1. For example Height 3 and m 1.2 give a
        ' layer 1.8 deep.
        If Zone.Height - Zone.smk(t).m > 0 And Zone.smk(t).m > -1 Then

            ' Like the floor in DrawZone, but anchored at the ceiling and scaled by the layer
            ' depth: a vertex with z = 0 stays at the ceiling and one with z = 1 lands at the
            ' layer height, 3 - 1.8 = 1.2 in the example.
            WorldMatix = Matrix.Scaling(1, 1, Zone.Height - Zone.smk(t).m)
            'Rotate to X
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationX(Math.PI / 2))
            'Move to
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(Zone.Position.X + LookAt.X.Mid, Zone.Position.Z + LookAt.Z.Mid + (Zone.Height), LookAt.Y.Mid + Zone.Position.Y))
            'Rotate all
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
            'Move all
            WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))


            device.Transform.World = WorldMatix
            ' Opacity = -20*ln(Vis_Emit) + 200, clamped to 0..255, over black. Vis_Emit 1 gives
            ' 200, 10 gives about 154 and 0.1 about 246, so the layer grows more opaque as
            ' Vis_Emit falls.
            SmkColour = Color.FromArgb(CType(Math.Max(Math.Min(((-20) * Math.Log(Zone.smk(t).Vis_Emit)) + 200, 255), 0), Integer), Black)
            SmkMaterial.Ambient = SmkColour
            SmkMaterial.Diffuse = SmkColour
            device.Material = SmkMaterial
            ' The walls of the layer come from the zone's wall mesh data and are drawn only when
            ' it has at least two vertices. The area polygon below is drawn only in that case too.
            If UBound(Zone.NewWallsVerticsNoneSerilised) > 0 Then
                ReDim NewWallsVertics(UBound(Zone.NewWallsVerticsNoneSerilised))
                I1 = 0
                For Each Vertic As Zones.CustomVertexPositionOnly In Zone.NewWallsVerticsNoneSerilised
                    NewWallsVertics(I1).X = Vertic.x
                    NewWallsVertics(I1).Y = Vertic.y
                    NewWallsVertics(I1).Z = Vertic.z
                    I1 += 1
                Next
                ' Create the mesh
                Dim smokeMesh As New Mesh(Zone.NewWallsIndices.Length / 3, NewWallsVertics.Length, 0, VertexFormats.Position, device)

                ' Fill the vertices and indices and draw the mesh

                smokeMesh.VertexBuffer.SetData(NewWallsVertics, 0, 0)
                ' The index and vertex arrays must match: the face count is
                ' NewWallsIndices.Length/3 and the vertex count is the length of the copied array.
                smokeMesh.IndexBuffer.SetData(Zone.NewWallsIndices, 0, 0)
                ' Both smoke meshes are rebuilt and disposed each frame, as the layer depth
                ' changes with t.
                smokeMesh.DrawSubset(0) ' no overlap
                smokeMesh.Dispose()
                smokeMesh = Nothing
                '
                'Floor Cloud
                If UBound(Zone.MyArea.VerticesNotserilised) > 0 Then
                    ' Refills the NewAreaVertics array it shares with DrawZone, then draws the
                    ' area polygon with the smoke transform.
                    ReDim NewAreaVertics(UBound(Zone.MyArea.VerticesNotserilised))
                    I1 = 0
                    For Each Vertic As Areas.CustomVertexPositionOnly In Zone.MyArea.VerticesNotserilised
                        NewAreaVertics(I1).X = Vertic.x
                        NewAreaVertics(I1).Y = Vertic.y
                        NewAreaVertics(I1).Z = Vertic.z
                        I1 += 1
                    Next
                End If
                ' Create the mesh
                smokeMesh = New Mesh(Zone.MyArea.Indices.Length / 3, Zone.MyArea.Indices.Length, 0, VertexFormats.Position, device)

                '// Fill the vertices and indices and draw the mesh

                smokeMesh.VertexBuffer.SetData(NewAreaVertics, 0, 0)
                ' The area mesh is sized from the index count, as in DrawZone.
                smokeMesh.IndexBuffer.SetData(Zone.MyArea.Indices, 0, 0)
                smokeMesh.DrawSubset(0)
                smokeMesh.Dispose()
                smokeMesh = Nothing
            End If
        End If


    End Sub
    ''' <summary>
    ''' Writes the simulated time for step t in the bottom-right corner of the picture box and, when
    ''' DrawFileName is set, the case file name in the top-left, both in black. Errors are ignored
    ''' so a text failure does not stop the frame.
    ''' </summary>
    Public Sub DrawText(ByVal t As Integer)
        Try
            'draw time
            If Drawfont Is Nothing Then Drawfont = New Font(device, New System.Drawing.Font("Arial", 18, FontStyle.Regular))
            ' The time is t times the smoke time step. Step 45 with a 2 s step shows 090.00 Sec.
            Dim StrSecs As String = Format((t * Options.Analysis.TimeStepSmk), "000.00")
            ' Pixel position from the picture box size: 140 from the right edge and 30 from the
            ' bottom.
            Drawfont.DrawText(Nothing, StrSecs & " Sec", pic_DirectX.Width - 140, pic_DirectX.Height - 30, Black)


            'draw case name
            If Options.General.DrawFileName = True Then
                ' Only the file name without its folder or extension is shown.
                Dim StrName As String = System.IO.Path.GetFileNameWithoutExtension(My.Application.FileName)
                Drawfont.DrawText(Nothing, StrName, 10, 10, Black)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' When RenderExitData is on, marks every exit waypoint cell that lies on a wall cell of the
    ''' zone with a cone from DrawCell.
    ''' </summary>
    Private Sub DrawExitZoneMesh(ByVal aZone As Zones, ByVal t As Integer)
        If Options.General.RenderExitData Then


            For Each anExit As Exits In aZone.MyExits
                For Each aCell As ExitCell In anExit.Waypoint.AllCells
                    ' Wall cells are found through each exit cell's myZoneCell link.
                    If aCell.myZoneCell.IsWall Then
                        'check if wall cell
                        'draw a cylinder
                        DrawCell(aCell, aZone, anExit, 2, t)
                    End If
                Next
            Next
        End If
    End Sub
    Private Sub DrawZoneCellMesh(ByVal aZone As Zones, ByVal t As Integer)
        'none at present
    End Sub
    ''' <summary>
    ''' Draws one exit cell as a small cone of radius 0.25 and length 1, pointed along the cell's
    ''' Direction, at 1.5 above the zone floor at the cell's X, Y. It is drawn twice, solid orange
    ''' and then as a red wireframe overlay. The cone mesh is created and disposed on every call.
    ''' </summary>
    Private Sub DrawCell(ByVal aCell As ExitCell, ByVal aZone As Zones, ByVal anExit As Exits, ByVal Colour As Integer, ByVal t As Integer)


        Dim CylMesh As Mesh = Microsoft.DirectX.Direct3D.Mesh.Cylinder(device, 0.25, 0, 1, 10, 1)

        MatrixScale = Microsoft.DirectX.Matrix.Scaling(1, 1, 1)
        ' Both branches give the same rotation about the vertical axis by aCell.Direction.
        If t > 0 Then 'above floor - so straight on so bends
            WorldMatix = Matrix.Multiply(MatrixScale, Matrix.RotationY(aCell.Direction))
        Else
            WorldMatix = Matrix.Multiply(MatrixScale, Matrix.RotationY(aCell.Direction))
        End If

        ' The 1 here and the 1/2 below add up to 1.5 above the zone's floor height.
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(0, 1, 0))

        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(aZone.Position.X + LookAt.X.Mid, aZone.Position.Z + LookAt.Z.Mid + (1 / 2), LookAt.Y.Mid + aZone.Position.Y))
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(aCell.X, 0, aCell.Y))
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.RotationYawPitchRoll(SpinX, SpinY, 0))
        WorldMatix = Matrix.Multiply(WorldMatix, Matrix.Translation(LookAt.X.Mid * LeftRight, LookAt.Z.Mid * UpDown, 0))


        device.Transform.World = WorldMatix
        device.Material = Materials_(9)
        device.RenderState.FillMode = FillMode.Solid

        CylMesh.DrawSubset(0)
        ' The second pass over the same cone in wireframe outlines its facets in red. The fill
        ' mode is restored to solid afterwards.
        device.RenderState.FillMode = FillMode.WireFrame

        device.Material = Materials_(1)

        CylMesh.DrawSubset(0)

        device.RenderState.FillMode = FillMode.Solid


        CylMesh.Dispose()
        CylMesh = Nothing

    End Sub
    ''' <summary>
    ''' Previous cursor and mouse positions used to decide the direction of the next drag step.
    ''' CursorLast tracks screen coordinates for rotation and MouseLast tracks picture box
    ''' coordinates for pan, zoom and height.
    ''' </summary>
    Dim CursorLastY, MouseLastZ, MouseLastX As Single
    Dim CursorLastX, MouseLastY As Single
    ''' <summary>
    ''' Turns left-button drags into camera changes by fixed steps per event, whatever the distance
    ''' moved, then redraws. No modifier rotates the scene. Shift pans sideways. Ctrl zooms with
    ''' vertical motion and pans. Shift+Ctrl and Alt raise or lower the view by 1.25 per step.
    ''' </summary>
    Public Sub Meshes_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim ChangeX, ChangeY, ChangeZoom, ChangeUpDown As Single
        ' Every step is 0.025 per mouse event. The vertical view step is multiplied by 50 below.
        ChangeX = 0.025
        ChangeY = 0.025
        ChangeZoom = 0.025
        ChangeUpDown = 0.025

        ' ModifierKeys is read late-bound through sender. Only an exact match with each modifier
        ' combination counts.
        If e.Button = MouseButtons.Left And sender.ModifierKeys = Keys.None Then
            ' Dragging right turns the scene with negative yaw, and dragging down with negative
            ' pitch.
            If System.Windows.Forms.Cursor.Position.X > CursorLastX Then SpinX -= ChangeX
            If System.Windows.Forms.Cursor.Position.X < CursorLastX Then SpinX += ChangeX
            If System.Windows.Forms.Cursor.Position.Y > CursorLastY Then SpinY -= ChangeY
            If System.Windows.Forms.Cursor.Position.Y < CursorLastY Then SpinY += ChangeY
        End If
        ' The cursor position is stored on every event, even with no button down, so a new drag
        ' starts from where the cursor is.
        CursorLastX = System.Windows.Forms.Cursor.Position.X
        CursorLastY = System.Windows.Forms.Cursor.Position.Y
        'left right

        On Error Resume Next
        ' The statements from On Error Resume Next onwards go on after any error. MouseLast is
        ' only updated during modifier drags, so the first step of such a drag compares against
        ' the last modifier drag.
        If e.Button = MouseButtons.Left And sender.ModifierKeys = Keys.Shift Then
            If MouseLastX > e.X Then LeftRight -= ChangeX
            If MouseLastX < e.X Then LeftRight += ChangeX
            MouseLastY = e.Y
            MouseLastX = e.X
        End If

        ' Ctrl drag upward raises ZoomZ, which brings the camera closer in SetupMatrices.
        If e.Button = MouseButtons.Left And sender.ModifierKeys = Keys.Control Then
            'up down
            If MouseLastY > e.Y Then ZoomZ += ChangeZoom
            If MouseLastY < e.Y Then ZoomZ -= ChangeZoom
            'left right
            If MouseLastX > e.X Then LeftRight -= ChangeX
            If MouseLastX < e.X Then LeftRight += ChangeX
            MouseLastY = e.Y
            MouseLastX = e.X
        End If
        ' Shift and Control together raise or lower the view by 1.25 per
        ' event and also pans.
        If e.Button = MouseButtons.Left And sender.ModifierKeys = (Keys.Shift Or Keys.Control) Then
            '                    UpDown
            If MouseLastY > e.Y Then UpDown += ChangeUpDown * 50
            If MouseLastY < e.Y Then UpDown -= ChangeUpDown * 50
            'left right
            If MouseLastX > e.X Then LeftRight -= ChangeX
            If MouseLastX < e.X Then LeftRight += ChangeX
            MouseLastY = e.Y
            MouseLastX = e.X
        End If
        ' Alt only changes height. It stores both mouse coordinates so a later pan starts from
        ' here.
        If e.Button = MouseButtons.Left And sender.ModifierKeys = Keys.Alt Then
            'up down
            If MouseLastY > e.Y Then UpDown += ChangeUpDown * 50
            If MouseLastY < e.Y Then UpDown -= ChangeUpDown * 50
            MouseLastY = e.Y
            MouseLastX = e.X
        End If

        ' Redraws on every mouse move, with or without a button. Render returns at once if a frame
        ' is already being drawn.
        Render(cmb_Zone.SelectedItem)

    End Sub
    ''' <summary>
    ''' Keyboard camera control on the main form with the same step sizes as the mouse: arrows
    ''' rotate, Z and X pan, Q and A lower and raise the view by 1.25, and Add and Delete zoom,
    ''' reversed with Shift. It redraws after every key, including keys that change nothing.
    ''' </summary>
    Private Sub QRA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim ChangeX, ChangeY, ChangeZoom, ChangeUpDown As Single
        ChangeX = 0.025
        ChangeY = 0.025
        ChangeZoom = 0.025
        ChangeUpDown = 0.025
        ' Up and Down move SpinY in the opposite direction to a mouse drag of the same direction.
        Select Case e.KeyCode
            Case Keys.Left
                SpinX += ChangeX
            Case Keys.Right
                SpinX -= ChangeX
            Case Keys.Up
                SpinY += ChangeY
            Case Keys.Down
                SpinY -= ChangeY


            Case Keys.Z
                LeftRight -= ChangeX
            Case Keys.X
                LeftRight += ChangeX

            Case Keys.Q
                UpDown -= ChangeUpDown * 50
            Case Keys.A
                UpDown += ChangeUpDown * 50

            ' Add moves the camera closer, or farther with Shift. Delete does the reverse.
            Case Keys.Add
                If e.Modifiers = Keys.Shift Then
                    ZoomZ -= ChangeZoom
                Else
                    ZoomZ += ChangeZoom
                End If

            Case Keys.Delete
                If e.Modifiers = Keys.Shift Then
                    ZoomZ += ChangeZoom

                Else
                    ZoomZ -= ChangeZoom
                End If

        End Select
        ' QRA builds always redraw all zones, matching the bounds LookAt_Set uses for them.
        If ProgramType = ProgramType_.BuildingQRA Then
            Render("(all zones)")
        Else
            Render(cmb_Zone.SelectedItem)
        End If

    End Sub


End Class
