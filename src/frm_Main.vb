' Holds the main window's state for this part of the partial class: its WithEvents controls and
' menu items, flags and playback fields, and raw user32 SendMessage entry points with the Win32
' message codes to pass to them.
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Threads"
    Private SaveCancelled As Boolean
    Public RenderingOnly As Boolean
    Public DirectX_ As DirectXClass
#End Region

    ''' <summary>
    ''' Both declarations bind to the ANSI SendMessageA export, differing only in visibility and in
    ''' taking the window handle as Integer here versus IntPtr below; each returns whatever the
    ''' target window returns for the message.
    ''' </summary>
    Declare Function SendMessageLong Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function SendMessageDontUpdate Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Sent with wParam 0, WM_SETREDRAW stops a window repainting while it changes; a nonzero
    ''' wParam turns painting back on, after which the window normally has to be invalidated to show
    ''' the changes.
    ''' </summary>
    Private Const WM_SETREDRAW As Int32 = 11
    ''' <summary>
    ''' EM_LINEINDEX maps a zero-based line number to the index of its first character and
    ''' EM_LINEFROMCHAR does the reverse, so together they convert between character positions and
    ''' lines.
    ''' </summary>
    Public Const EM_LINEINDEX As Long = &HBB
    Public Const EM_LINELENGTH As Long = &HC1
    ''' <summary>
    ''' EM_GETLINE copies one line into the lParam buffer, whose first 16-bit word must hold the
    ''' buffer size in characters before the call; the copy is not null-terminated.
    ''' </summary>
    Public Const EM_GETLINE As Int32 = &HC4
    Public Const EM_LINEFROMCHAR As Long = &HC9
    ''' <summary>
    ''' EM_SETSEL takes start and end character positions in wParam and lParam, while EM_LINESCROLL
    ''' and EM_GETFIRSTVISIBLELINE let a scroll position be read and restored.
    ''' </summary>
    Public Const EM_SETSEL As Long = &HB1
    Public Const EM_GETLINECOUNT As Long = &HBA
    Public Const EM_LINESCROLL As Long = &HB6
    Public Const EM_GETFIRSTVISIBLELINE As Long = &HCE
    ''' <summary>
    ''' 1086 is WM_USER (1024) plus 62, a rich-edit-only message that copies the selection into a
    ''' buffer; 194 is hexadecimal C2, the edit message that replaces the selection with the lParam
    ''' string.
    ''' </summary>
    Public Const EM_GETSELTEXT As Int32 = 1086
    Public Const EM_REPLACESEL As Int32 = 194


    Private Update_ As Boolean

#Region "Windows Form Designer generated code "
    Private ScrollPositionType As ScrollPositionType_Names


    ''' <summary>
    ''' WithEvents lets Handles clauses attach handlers, and assigning another control to the field
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents grp_Inbox As System.Windows.Forms.GroupBox

    Friend WithEvents grp_Results As System.Windows.Forms.GroupBox

    Friend WithEvents cmd_Render As System.Windows.Forms.Button

    Friend WithEvents cmd_Panel As System.Windows.Forms.Button

    Friend WithEvents cmd_Run As System.Windows.Forms.Button

    Friend WithEvents grp_Output As System.Windows.Forms.GroupBox

    Friend WithEvents cmb_Input As System.Windows.Forms.ComboBox

    Friend WithEvents txt_Input As System.Windows.Forms.RichTextBox

    Friend WithEvents txt_Results As System.Windows.Forms.RichTextBox

    Friend WithEvents pan_Graphs As System.Windows.Forms.TableLayoutPanel

    Friend WithEvents ChartTTAMResults As AxMicrosoft.Office.Interop.Owc11.AxChartSpace

    Friend WithEvents trk_Time As System.Windows.Forms.TrackBar

    Friend WithEvents chk_Graph As System.Windows.Forms.CheckBox

    Dim CCName As String

    Friend WithEvents chk_Expand As System.Windows.Forms.CheckBox

    Friend WithEvents cmb_Values As System.Windows.Forms.ComboBox

    Friend WithEvents cmb_ChartZones As System.Windows.Forms.ComboBox

    Friend WithEvents pan_Graphics As System.Windows.Forms.Panel

    Friend WithEvents trk_Clipper As System.Windows.Forms.TrackBar

    Friend WithEvents cmd_Copy As System.Windows.Forms.Button

    Friend WithEvents pic_DirectX As System.Windows.Forms.PictureBox


    Friend WithEvents cmd_StopMovie As System.Windows.Forms.Button

    Friend WithEvents link_VTT As System.Windows.Forms.LinkLabel

    Friend WithEvents mnu_AnalysisOptions As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_Movie As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_EditMovie As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_Line3 As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_RecordMovie As System.Windows.Forms.MenuItem
    Friend WithEvents cmb_GraphicZones As System.Windows.Forms.ComboBox
    Friend WithEvents mnu_About As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Line2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_OpenManual As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_OpenExcel As System.Windows.Forms.MenuItem
    Friend WithEvents cmd_Axis As System.Windows.Forms.Button
    Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents NumX_Int As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbShowCellPaths As System.Windows.Forms.ComboBox
    Friend WithEvents NumY_Int As System.Windows.Forms.NumericUpDown
    Friend WithEvents pan_ExitsData As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents num_ExitNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmd_ShowTab As System.Windows.Forms.Button
    Friend WithEvents dataViewResults As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents num_Person As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_ViewExitInfo As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_LoadData As System.Windows.Forms.MenuItem
    Friend WithEvents cmd_Rewind As System.Windows.Forms.Button
    Friend WithEvents cmd_FastForward As System.Windows.Forms.Button
    Friend WithEvents cmd_PlayPause As System.Windows.Forms.Button
    Friend WithEvents mnu_ExampleFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_ExampleFolderMain As System.Windows.Forms.MenuItem
    Friend WithEvents chk_RenderImage As System.Windows.Forms.CheckBox

#End Region

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' MainMenu and MenuItem are the older WinForms menu classes, and a MainMenu only shows once
    ''' assigned to the form's Menu property.
    ''' </summary>
    Friend WithEvents mnu_Main As System.Windows.Forms.MainMenu
    Friend WithEvents mnu_File As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Options As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Help As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Line0 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Open As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Save As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_SaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_New As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_Line1 As System.Windows.Forms.MenuItem
    Dim ExampleFolder As String
    ''' <summary>
    ''' A WinForms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' without Invoke, but a slow handler freezes the form.
    ''' </summary>
    Dim PlayTimer As System.Windows.Forms.Timer
    Dim Speed As Integer
End Class
