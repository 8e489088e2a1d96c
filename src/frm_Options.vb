' Declares the designer side of an options dialog, a Windows Forms Form whose tab control, tab
' pages, buttons, labels, text boxes, check boxes, radio buttons, combo boxes, group boxes, a
' panel and a checked list box are held as Friend WithEvents fields, so event handlers can attach
' to them through Handles clauses. The Dispose override releases the component container before
' the base form does its own cleanup. Besides the controls, the class keeps an untyped reference
' to a main form, a public cls_Options object that callers can read and write, a public Restore
' flag and a private frm_EgressRates reference.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Options
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; on the finalizer path it is False
        ' and managed objects may already be finalized, so the container is touched only when it
        ' is True.
        If disposing Then
            ' The container can be Nothing if it was never created, and calling Dispose on Nothing
            ' would throw a NullReferenceException, so the check must stay ahead of the call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whether disposing is True or False, so the base Form always releases its
        ' window handle and child controls, and it runs after the container is disposed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Only one page of a TabControl is shown at a time, but controls on hidden pages keep their
    ''' values, so every field below can be read whichever tab is selected.
    ''' </summary>
    Friend WithEvents tab_Options As System.Windows.Forms.TabControl
    Friend WithEvents cmd_Restore As System.Windows.Forms.Button
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents cmd_Cancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Each TabPage groups a subset of the controls; moving a control to another page changes only
    ''' where it appears, not its field name or how code reaches it.
    ''' </summary>
    Friend WithEvents tab_Egress As System.Windows.Forms.TabPage
    Friend WithEvents tab_Analysis As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is always a String, so any numeric setting entered here has to be parsed before
    ''' use, and empty or non-numeric text needs handling at that point.
    ''' </summary>
    Friend WithEvents txt_TimeStep As System.Windows.Forms.TextBox
    Friend WithEvents txt_AnalysisTime As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_SD_Mod As System.Windows.Forms.TextBox
    Friend WithEvents txt_DD_Cru As System.Windows.Forms.TextBox
    Friend WithEvents txt_DD_Opt As System.Windows.Forms.TextBox
    Friend WithEvents txt_DD_Mod As System.Windows.Forms.TextBox
    Friend WithEvents txt_CD_Cru As System.Windows.Forms.TextBox
    Friend WithEvents txt_CD_Opt As System.Windows.Forms.TextBox
    Friend WithEvents txt_CD_Mod As System.Windows.Forms.TextBox
    Friend WithEvents txt_SD_Cru As System.Windows.Forms.TextBox
    Friend WithEvents txt_SD_Opt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_DF_Cru As System.Windows.Forms.TextBox
    Friend WithEvents txt_DF_Opt As System.Windows.Forms.TextBox
    Friend WithEvents txt_DF_Mod As System.Windows.Forms.TextBox
    Friend WithEvents txt_CF_Cru As System.Windows.Forms.TextBox
    Friend WithEvents txt_CF_Opt As System.Windows.Forms.TextBox
    Friend WithEvents txt_CF_Mod As System.Windows.Forms.TextBox
    Friend WithEvents txt_SF_Cru As System.Windows.Forms.TextBox
    Friend WithEvents txt_SF_Opt As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_SF_Mod As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_MaxDensity As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_StairUpFactor As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Graph As System.Windows.Forms.Button
    Friend WithEvents tab_FireandSmoke As System.Windows.Forms.TabPage
    ''' <summary>
    ''' CheckBox.Checked gives a Boolean directly, so these on/off options need no parsing, unlike
    ''' the text box settings.
    ''' </summary>
    Friend WithEvents chk_ModelFlashover As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Radiation As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Diffusion As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_COVent As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_COFuel As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_MassParticulateVent As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txt_MassParticulateFuel As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_FuelBedTime As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_FlashoverComplete As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txt_CombustionEff As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_ConvectivePortion As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_Temp As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_PersonRadius As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents tab_Tenability As System.Windows.Forms.TabPage
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txt_K_Incap As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txt_TenMajor As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txt_TenMinor As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txt_TenFatal As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txt_RndSeed As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txt_RandomMovement As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txt_Continue As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txt_TurnBack As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txt_EgressUpdateInt As System.Windows.Forms.TextBox
    Friend WithEvents tab_General As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A ComboBox whose style allows typing can hold Text that matches none of its items, so
    ''' reading SelectedItem and reading Text can give different results.
    ''' </summary>
    Friend WithEvents cmb_ExcelLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents cmb_FileLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txt_TextSize As System.Windows.Forms.TextBox
    Friend WithEvents chk_StopAnalysisWhenOutside As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WeightWidth As System.Windows.Forms.CheckBox
    Friend WithEvents lab_Colour As System.Windows.Forms.Label
    Friend WithEvents cmd_Colour As System.Windows.Forms.Button
    Friend WithEvents grp_NormalEgress As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' When two RadioButtons share a parent container, Windows Forms lets only one be checked at a
    ''' time, so checking one clears the other without any code.
    ''' </summary>
    Friend WithEvents rad_NoAssumeFullEgress As System.Windows.Forms.RadioButton
    Friend WithEvents rad_YesRestrictEgress As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_EgressTimeStep As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The same automatic exclusivity applies to this pair, but only if both sit in the same
    ''' container.
    ''' </summary>
    Friend WithEvents rad_Latin As System.Windows.Forms.RadioButton
    Friend WithEvents rad_Monte As System.Windows.Forms.RadioButton
    Friend WithEvents grp_Sampling As System.Windows.Forms.GroupBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents txt_FED_Lethal As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txt_MaxSmkTemp As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Dist As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txt_Iterations As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared with the bare Button type, which names the same System.Windows.Forms.Button only
    ''' because that namespace is imported for the file; removing the import would break this line
    ''' and the other unqualified declarations.
    ''' </summary>
    Friend WithEvents cmd_PersonHeightDist As Button
    Friend WithEvents cmd_DistWalkingSpeedPremovementTime As Button
    ''' <summary>
    ''' Declared as a Panel rather than a GroupBox despite its prefix, so it draws no caption or
    ''' frame; any code that treats it as a GroupBox would fail to compile.
    ''' </summary>
    Friend WithEvents grp_EgressTimes As System.Windows.Forms.Panel
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txt_PercentSmkLayerFull As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents txt_MinVisibility As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txt_MaxRaditionFlux As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckedListBox tracks checked state separately from selection: CheckedItems and
    ''' CheckedIndices report the ticked entries, while SelectedItem reports only the highlighted
    ''' one.
    ''' </summary>
    Friend WithEvents cklLst_Outputs As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txtOutputTimeStep As System.Windows.Forms.TextBox
    Friend WithEvents txt_OutputInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents chk_ShowTime As System.Windows.Forms.CheckBox
    Friend WithEvents chk_HorizontalEntrainment As System.Windows.Forms.CheckBox
    Friend WithEvents chk_RenderBox As System.Windows.Forms.CheckBox
    Friend WithEvents chkReuseWaypoints As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_MaxPopulation As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txt_QueuingSpeed As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents chkAllocateNewExit As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SaveResults As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ExitData As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Hydraulic As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SnapToGrid As System.Windows.Forms.CheckBox
    Friend WithEvents txt_UpdateWaypoint As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chk_ReuseWaypointsFromPreviousRuns As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Comparative As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_Units As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As Label
    Friend WithEvents cmd_PhasedEgress As Button
    ''' <summary>
    ''' This field is Private and not WithEvents, so no Handles clause can bind to the events of the
    ''' frm_EgressRates instance it refers to; it is Nothing until something assigns it.
    ''' </summary>
    Private EgressRatesForm As frm_EgressRates
    Friend WithEvents chk_modifyMovingSlow As CheckBox
    Friend WithEvents Chk_IgnoreOverlapToOtherExits As CheckBox
    Friend WithEvents Label66 As Label
    Friend WithEvents txt_Iteration As TextBox
    Friend WithEvents Label80 As Label
    Friend WithEvents cmd_WalkingSpeed As Button
    Friend WithEvents chk_DrawFileName As CheckBox
    Friend WithEvents chk_ShowNPPFlows As CheckBox
    Friend WithEvents chk_HideZones As CheckBox
#End Region
#Region "Form Variables / Properties"

    ''' <summary>
    ''' Because it is typed Object, every member call through it is late-bound, which is allowed
    ''' only with Option Strict Off; a misspelled or missing member then fails at run time with
    ''' MissingMemberException instead of at compile time.
    ''' </summary>
    Private MainForm As Object       'BE CAREFUL! Only a Pseudo reference

    ''' <summary>
    ''' Being Public, this can be set by the code that opens the dialog and read back after the
    ''' dialog closes; it stays Nothing until something assigns it.
    ''' </summary>
    Public Options As TTAMdataCls_00.cls_Options 'A clone of the main forms options variable
    ''' <summary>
    ''' A Boolean field starts as False, so it reads False unless code sets it while the form is
    ''' open; because it is Public, callers can check it after the dialog closes.
    ''' </summary>
    Public Restore As Boolean       ' Same for all user forms
#End Region
End Class
