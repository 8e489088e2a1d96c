<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Main

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnu_Main = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnu_File = New System.Windows.Forms.MenuItem
        Me.mnu_New = New System.Windows.Forms.MenuItem
        Me.mnu_Open = New System.Windows.Forms.MenuItem
        Me.mnu_Save = New System.Windows.Forms.MenuItem
        Me.mnu_SaveAs = New System.Windows.Forms.MenuItem
        Me.mnu_Line0 = New System.Windows.Forms.MenuItem
        Me.mnu_LoadData = New System.Windows.Forms.MenuItem
        Me.mnu_ExampleFolderMain = New System.Windows.Forms.MenuItem
        Me.mnu_ExampleFolder = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnu_Exit = New System.Windows.Forms.MenuItem
        Me.mnu_Options = New System.Windows.Forms.MenuItem
        Me.mnu_AnalysisOptions = New System.Windows.Forms.MenuItem
        Me.mnu_Line1 = New System.Windows.Forms.MenuItem
        Me.mnu_Movie = New System.Windows.Forms.MenuItem
        Me.mnu_EditMovie = New System.Windows.Forms.MenuItem
        Me.mnu_Line3 = New System.Windows.Forms.MenuItem
        Me.mnu_RecordMovie = New System.Windows.Forms.MenuItem
        Me.mnu_Help = New System.Windows.Forms.MenuItem
        Me.mnu_OpenManual = New System.Windows.Forms.MenuItem
        Me.mnu_OpenExcel = New System.Windows.Forms.MenuItem
        Me.mnu_Line2 = New System.Windows.Forms.MenuItem
        Me.mnu_About = New System.Windows.Forms.MenuItem
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.PlayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.grp_Inbox = New System.Windows.Forms.GroupBox
        Me.cmb_Input = New System.Windows.Forms.ComboBox
        Me.cmd_Panel = New System.Windows.Forms.Button
        Me.cmd_Run = New System.Windows.Forms.Button
        Me.txt_Input = New System.Windows.Forms.RichTextBox
        Me.pan_Graphs = New System.Windows.Forms.TableLayoutPanel
        Me.grp_Results = New System.Windows.Forms.GroupBox
        Me.txt_Results = New System.Windows.Forms.RichTextBox
        Me.grp_Output = New System.Windows.Forms.GroupBox
        Me.cmb_Values = New System.Windows.Forms.ComboBox
        Me.cmb_ChartZones = New System.Windows.Forms.ComboBox
        Me.chk_Graph = New System.Windows.Forms.CheckBox
        Me.chk_Expand = New System.Windows.Forms.CheckBox
        Me.cmd_ShowTab = New System.Windows.Forms.Button
        Me.ChartTTAMResults = New AxMicrosoft.Office.Interop.Owc11.AxChartSpace
        Me.dataViewResults = New System.Windows.Forms.DataGridView
        Me.pan_Graphics = New System.Windows.Forms.Panel
        Me.cmb_GraphicZones = New System.Windows.Forms.ComboBox
        Me.cmd_Render = New System.Windows.Forms.Button
        Me.cmd_Axis = New System.Windows.Forms.Button
        Me.cmd_Copy = New System.Windows.Forms.Button
        Me.chk_RenderImage = New System.Windows.Forms.CheckBox
        Me.chk_ViewExitInfo = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.NumX_Int = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.NumY_Int = New System.Windows.Forms.NumericUpDown
        Me.cmd_StopMovie = New System.Windows.Forms.Button
        Me.link_VTT = New System.Windows.Forms.LinkLabel
        Me.pan_ExitsData = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.num_ExitNumber = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.num_Person = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbShowCellPaths = New System.Windows.Forms.ComboBox
        Me.pic_DirectX = New System.Windows.Forms.PictureBox
        Me.trk_Clipper = New System.Windows.Forms.TrackBar
        Me.cmd_Rewind = New System.Windows.Forms.Button
        Me.cmd_PlayPause = New System.Windows.Forms.Button
        Me.cmd_FastForward = New System.Windows.Forms.Button
        Me.trk_Time = New System.Windows.Forms.TrackBar
        Me.grp_Inbox.SuspendLayout()
        Me.pan_Graphs.SuspendLayout()
        Me.grp_Results.SuspendLayout()
        Me.grp_Output.SuspendLayout()
        Me.pan_Graphics.SuspendLayout()
        Me.pan_ExitsData.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnu_Main
        '
        Me.mnu_Main.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_File, Me.mnu_Options, Me.mnu_Help})
        '
        'mnu_File
        '
        Me.mnu_File.Index = 0
        Me.mnu_File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_New, Me.mnu_Open, Me.mnu_Save, Me.mnu_SaveAs, Me.mnu_Line0, Me.mnu_LoadData, Me.mnu_ExampleFolderMain, Me.MenuItem1, Me.mnu_Exit})
        Me.mnu_File.Text = "&File"
        Me.mnu_New.Index = 0
        Me.mnu_New.Text = "&New"
        Me.mnu_Open.Index = 1
        Me.mnu_Open.Text = "&Open..."
        Me.mnu_Save.Index = 2
        Me.mnu_Save.Text = "&Save"
        Me.mnu_SaveAs.Index = 3
        Me.mnu_SaveAs.Text = "Save &As..."
        Me.mnu_Line0.Index = 4
        Me.mnu_Line0.Text = "-"
        Me.mnu_LoadData.Index = 5
        Me.mnu_LoadData.Text = "Load Data..."
        Me.mnu_LoadData.Visible = False
        Me.mnu_ExampleFolderMain.Index = 6
        Me.mnu_ExampleFolderMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_ExampleFolder})
        Me.mnu_ExampleFolderMain.Text = "Examples"
        Me.mnu_ExampleFolderMain.Visible = False
        Me.mnu_ExampleFolder.Index = 0
        Me.mnu_ExampleFolder.Text = "Example Folder"
        Me.MenuItem1.Index = 7
        Me.MenuItem1.Text = "-"
        Me.MenuItem1.Visible = False
        Me.mnu_Exit.Index = 8
        Me.mnu_Exit.Text = "E&xit"
        '
        'mnu_Options
        '
        Me.mnu_Options.Index = 1
        Me.mnu_Options.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_AnalysisOptions, Me.mnu_Line1, Me.mnu_Movie})
        Me.mnu_Options.Text = "&Options"
        Me.mnu_AnalysisOptions.Index = 0
        Me.mnu_AnalysisOptions.Text = "&Analysis Options..."
        Me.mnu_Line1.Index = 1
        Me.mnu_Line1.Text = "-"
        Me.mnu_Movie.Index = 2
        Me.mnu_Movie.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_EditMovie, Me.mnu_Line3, Me.mnu_RecordMovie})
        Me.mnu_Movie.Text = "&Movie"
        Me.mnu_EditMovie.Index = 0
        Me.mnu_EditMovie.Text = "&Edit Movie..."
        Me.mnu_Line3.Index = 1
        Me.mnu_Line3.Text = "-"
        Me.mnu_RecordMovie.Index = 2
        Me.mnu_RecordMovie.Text = "&Record Movie"
        '
        'mnu_Help
        '
        Me.mnu_Help.Index = 2
        Me.mnu_Help.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_OpenManual, Me.mnu_OpenExcel, Me.mnu_Line2, Me.mnu_About})
        Me.mnu_Help.Text = "&Help"
        Me.mnu_OpenManual.Index = 0
        Me.mnu_OpenManual.Text = "User &Manual"
        Me.mnu_OpenExcel.Index = 1
        Me.mnu_OpenExcel.Text = "Input Data (&Excel)"
        Me.mnu_Line2.Index = 2
        Me.mnu_Line2.Text = "-"
        Me.mnu_About.Index = 3
        Me.mnu_About.Text = "&About"
        '
        'grp_Inbox
        '
        Me.grp_Inbox.Controls.Add(Me.cmb_Input)
        Me.grp_Inbox.Controls.Add(Me.cmd_Panel)
        Me.grp_Inbox.Controls.Add(Me.cmd_Run)
        Me.grp_Inbox.Controls.Add(Me.txt_Input)
        Me.grp_Inbox.Dock = System.Windows.Forms.DockStyle.Left
        Me.grp_Inbox.Name = "grp_Inbox"
        Me.grp_Inbox.Size = New System.Drawing.Size(300, 620)
        Me.grp_Inbox.Text = "Input"
        Me.cmb_Input.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Input.Location = New System.Drawing.Point(6, 19)
        Me.cmb_Input.Name = "cmb_Input"
        Me.cmb_Input.Size = New System.Drawing.Size(130, 21)
        Me.cmd_Panel.Location = New System.Drawing.Point(142, 18)
        Me.cmd_Panel.Name = "cmd_Panel"
        Me.cmd_Panel.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Panel.Text = "Panel"
        Me.cmd_Run.Location = New System.Drawing.Point(220, 18)
        Me.cmd_Run.Name = "cmd_Run"
        Me.cmd_Run.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Run.Text = "Run"
        Me.txt_Input.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Input.Location = New System.Drawing.Point(6, 47)
        Me.txt_Input.Name = "txt_Input"
        Me.txt_Input.Size = New System.Drawing.Size(288, 567)
        Me.txt_Input.WordWrap = False
        '
        'pan_Graphs
        '
        Me.pan_Graphs.ColumnCount = 2
        Me.pan_Graphs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.pan_Graphs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.pan_Graphs.Controls.Add(Me.grp_Results, 0, 0)
        Me.pan_Graphs.Controls.Add(Me.grp_Output, 0, 1)
        Me.pan_Graphs.Controls.Add(Me.pan_Graphics, 1, 0)
        Me.pan_Graphs.SetRowSpan(Me.pan_Graphics, 2)
        Me.pan_Graphs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Graphs.Name = "pan_Graphs"
        Me.pan_Graphs.RowCount = 2
        Me.pan_Graphs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
        Me.pan_Graphs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 55.0!))
        Me.pan_Graphs.Size = New System.Drawing.Size(700, 620)
        '
        'grp_Results
        '
        Me.grp_Results.Controls.Add(Me.txt_Results)
        Me.grp_Results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_Results.Name = "grp_Results"
        Me.grp_Results.Text = "Results"
        Me.txt_Results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Results.Name = "txt_Results"
        Me.txt_Results.WordWrap = False
        '
        'grp_Output
        '
        Me.grp_Output.Controls.Add(Me.cmb_Values)
        Me.grp_Output.Controls.Add(Me.cmb_ChartZones)
        Me.grp_Output.Controls.Add(Me.chk_Graph)
        Me.grp_Output.Controls.Add(Me.chk_Expand)
        Me.grp_Output.Controls.Add(Me.cmd_ShowTab)
        Me.grp_Output.Controls.Add(Me.dataViewResults)
        Me.grp_Output.Controls.Add(Me.ChartTTAMResults)
        Me.grp_Output.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grp_Output.Name = "grp_Output"
        Me.grp_Output.Size = New System.Drawing.Size(309, 335)
        Me.grp_Output.Text = "Chart"
        Me.cmb_Values.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_Values.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Values.Location = New System.Drawing.Point(6, 19)
        Me.cmb_Values.Name = "cmb_Values"
        Me.cmb_Values.Size = New System.Drawing.Size(167, 21)
        Me.cmb_ChartZones.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_ChartZones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ChartZones.Location = New System.Drawing.Point(179, 19)
        Me.cmb_ChartZones.Name = "cmb_ChartZones"
        Me.cmb_ChartZones.Size = New System.Drawing.Size(124, 21)
        Me.chk_Graph.AutoSize = True
        Me.chk_Graph.Location = New System.Drawing.Point(6, 48)
        Me.chk_Graph.Name = "chk_Graph"
        Me.chk_Graph.Text = "Graph"
        Me.chk_Graph.Checked = True
        Me.chk_Expand.AutoSize = True
        Me.chk_Expand.Location = New System.Drawing.Point(80, 48)
        Me.chk_Expand.Name = "chk_Expand"
        Me.chk_Expand.Text = "Expand"
        Me.cmd_ShowTab.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_ShowTab.Location = New System.Drawing.Point(179, 45)
        Me.cmd_ShowTab.Name = "cmd_ShowTab"
        Me.cmd_ShowTab.Size = New System.Drawing.Size(124, 23)
        Me.cmd_ShowTab.Text = "Table"
        Me.ChartTTAMResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartTTAMResults.Location = New System.Drawing.Point(6, 74)
        Me.ChartTTAMResults.Name = "ChartTTAMResults"
        Me.ChartTTAMResults.Size = New System.Drawing.Size(297, 255)
        Me.dataViewResults.AllowUserToAddRows = False
        Me.dataViewResults.Anchor = Me.ChartTTAMResults.Anchor
        Me.dataViewResults.Location = New System.Drawing.Point(6, 74)
        Me.dataViewResults.Name = "dataViewResults"
        Me.dataViewResults.ReadOnly = True
        Me.dataViewResults.Size = New System.Drawing.Size(297, 255)
        Me.dataViewResults.Visible = False
        '
        'pan_Graphics
        '
        Me.pan_Graphics.Controls.Add(Me.cmb_GraphicZones)
        Me.pan_Graphics.Controls.Add(Me.cmd_Render)
        Me.pan_Graphics.Controls.Add(Me.cmd_Axis)
        Me.pan_Graphics.Controls.Add(Me.cmd_Copy)
        Me.pan_Graphics.Controls.Add(Me.chk_RenderImage)
        Me.pan_Graphics.Controls.Add(Me.chk_ViewExitInfo)
        Me.pan_Graphics.Controls.Add(Me.Label4)
        Me.pan_Graphics.Controls.Add(Me.NumX_Int)
        Me.pan_Graphics.Controls.Add(Me.Label5)
        Me.pan_Graphics.Controls.Add(Me.NumY_Int)
        Me.pan_Graphics.Controls.Add(Me.cmd_StopMovie)
        Me.pan_Graphics.Controls.Add(Me.link_VTT)
        Me.pan_Graphics.Controls.Add(Me.pan_ExitsData)
        Me.pan_Graphics.Controls.Add(Me.pic_DirectX)
        Me.pan_Graphics.Controls.Add(Me.trk_Clipper)
        Me.pan_Graphics.Controls.Add(Me.cmd_Rewind)
        Me.pan_Graphics.Controls.Add(Me.cmd_PlayPause)
        Me.pan_Graphics.Controls.Add(Me.cmd_FastForward)
        Me.pan_Graphics.Controls.Add(Me.trk_Time)
        Me.pan_Graphics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Graphics.Name = "pan_Graphics"
        Me.pan_Graphics.Size = New System.Drawing.Size(379, 614)
        Me.cmb_GraphicZones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GraphicZones.Location = New System.Drawing.Point(3, 4)
        Me.cmb_GraphicZones.Name = "cmb_GraphicZones"
        Me.cmb_GraphicZones.Size = New System.Drawing.Size(110, 21)
        Me.cmd_Render.Location = New System.Drawing.Point(116, 3)
        Me.cmd_Render.Name = "cmd_Render"
        Me.cmd_Render.Size = New System.Drawing.Size(55, 23)
        Me.cmd_Render.Text = "Render"
        Me.cmd_Axis.Location = New System.Drawing.Point(174, 3)
        Me.cmd_Axis.Name = "cmd_Axis"
        Me.cmd_Axis.Size = New System.Drawing.Size(45, 23)
        Me.cmd_Axis.Text = "Axis"
        Me.cmd_Copy.Location = New System.Drawing.Point(222, 3)
        Me.cmd_Copy.Name = "cmd_Copy"
        Me.cmd_Copy.Size = New System.Drawing.Size(45, 23)
        Me.cmd_Copy.Text = "Copy"
        Me.chk_RenderImage.AutoSize = True
        Me.chk_RenderImage.Checked = True
        Me.chk_RenderImage.Location = New System.Drawing.Point(272, 7)
        Me.chk_RenderImage.Name = "chk_RenderImage"
        Me.chk_RenderImage.Text = "Images"
        Me.chk_ViewExitInfo.AutoSize = True
        Me.chk_ViewExitInfo.Location = New System.Drawing.Point(152, 34)
        Me.chk_ViewExitInfo.Name = "chk_ViewExitInfo"
        Me.chk_ViewExitInfo.Text = "Exit info"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "X"
        Me.NumX_Int.Location = New System.Drawing.Point(20, 32)
        Me.NumX_Int.Name = "NumX_Int"
        Me.NumX_Int.Size = New System.Drawing.Size(50, 20)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(76, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Y"
        Me.NumY_Int.Location = New System.Drawing.Point(93, 32)
        Me.NumY_Int.Name = "NumY_Int"
        Me.NumY_Int.Size = New System.Drawing.Size(50, 20)
        Me.cmd_StopMovie.Location = New System.Drawing.Point(230, 30)
        Me.cmd_StopMovie.Name = "cmd_StopMovie"
        Me.cmd_StopMovie.Size = New System.Drawing.Size(70, 23)
        Me.cmd_StopMovie.Text = "Stop Movie"
        Me.cmd_StopMovie.Visible = False
        Me.link_VTT.AutoSize = True
        Me.link_VTT.Location = New System.Drawing.Point(305, 35)
        Me.link_VTT.Name = "link_VTT"
        Me.link_VTT.Text = "https://ffmpeg.org"
        Me.link_VTT.Visible = False
        '
        'pan_ExitsData
        '
        Me.pan_ExitsData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pan_ExitsData.Controls.Add(Me.Label6)
        Me.pan_ExitsData.Controls.Add(Me.Label1)
        Me.pan_ExitsData.Controls.Add(Me.num_ExitNumber)
        Me.pan_ExitsData.Controls.Add(Me.Label2)
        Me.pan_ExitsData.Controls.Add(Me.num_Person)
        Me.pan_ExitsData.Controls.Add(Me.Label3)
        Me.pan_ExitsData.Controls.Add(Me.cmbShowCellPaths)
        Me.pan_ExitsData.Location = New System.Drawing.Point(0, 56)
        Me.pan_ExitsData.Name = "pan_ExitsData"
        Me.pan_ExitsData.Size = New System.Drawing.Size(379, 26)
        Me.pan_ExitsData.Visible = False
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Exit data:"
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(58, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Exit"
        Me.num_ExitNumber.Location = New System.Drawing.Point(84, 3)
        Me.num_ExitNumber.Name = "num_ExitNumber"
        Me.num_ExitNumber.Size = New System.Drawing.Size(45, 20)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(133, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Person"
        Me.num_Person.Location = New System.Drawing.Point(176, 3)
        Me.num_Person.Name = "num_Person"
        Me.num_Person.Size = New System.Drawing.Size(50, 20)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(230, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Paths"
        Me.cmbShowCellPaths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShowCellPaths.Location = New System.Drawing.Point(266, 3)
        Me.cmbShowCellPaths.Name = "cmbShowCellPaths"
        Me.cmbShowCellPaths.Size = New System.Drawing.Size(105, 21)
        '
        'pic_DirectX
        '
        Me.pic_DirectX.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_DirectX.BackColor = System.Drawing.Color.White
        Me.pic_DirectX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_DirectX.Location = New System.Drawing.Point(3, 84)
        Me.pic_DirectX.Name = "pic_DirectX"
        Me.pic_DirectX.Size = New System.Drawing.Size(328, 480)
        Me.trk_Clipper.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trk_Clipper.Location = New System.Drawing.Point(334, 84)
        Me.trk_Clipper.Maximum = 100
        Me.trk_Clipper.Name = "trk_Clipper"
        Me.trk_Clipper.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trk_Clipper.Size = New System.Drawing.Size(45, 480)
        Me.trk_Clipper.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTips.SetToolTip(Me.trk_Clipper, "Clipping plane")
        '
        'play controls
        '
        Me.cmd_Rewind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmd_Rewind.Location = New System.Drawing.Point(3, 576)
        Me.cmd_Rewind.Name = "cmd_Rewind"
        Me.cmd_Rewind.Size = New System.Drawing.Size(35, 23)
        Me.cmd_Rewind.Text = "<<"
        Me.cmd_PlayPause.Anchor = Me.cmd_Rewind.Anchor
        Me.cmd_PlayPause.Location = New System.Drawing.Point(41, 576)
        Me.cmd_PlayPause.Name = "cmd_PlayPause"
        Me.cmd_PlayPause.Size = New System.Drawing.Size(55, 23)
        Me.cmd_PlayPause.Text = "Play"
        Me.cmd_FastForward.Anchor = Me.cmd_Rewind.Anchor
        Me.cmd_FastForward.Location = New System.Drawing.Point(99, 576)
        Me.cmd_FastForward.Name = "cmd_FastForward"
        Me.cmd_FastForward.Size = New System.Drawing.Size(35, 23)
        Me.cmd_FastForward.Text = ">>"
        Me.trk_Time.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trk_Time.Location = New System.Drawing.Point(140, 570)
        Me.trk_Time.Name = "trk_Time"
        Me.trk_Time.Size = New System.Drawing.Size(236, 45)
        Me.trk_Time.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ToolTips.SetToolTip(Me.trk_Time, "Time")
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 620)
        Me.Controls.Add(Me.pan_Graphs)
        Me.Controls.Add(Me.grp_Inbox)
        Me.Menu = Me.mnu_Main
        Me.Name = "frm_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TSAM"
        Me.grp_Inbox.ResumeLayout(False)
        Me.pan_Graphs.ResumeLayout(False)
        Me.grp_Results.ResumeLayout(False)
        Me.grp_Output.ResumeLayout(False)
        Me.grp_Output.PerformLayout()
        Me.pan_ExitsData.ResumeLayout(False)
        Me.pan_ExitsData.PerformLayout()
        Me.pan_Graphics.ResumeLayout(False)
        Me.pan_Graphics.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
