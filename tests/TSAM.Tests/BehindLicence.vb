''' <summary>
''' Every test starts behind the program's licence and trial check, as the program's start does.
''' </summary>
Public MustInherit Class BehindLicence
    Private Shared Passed As Boolean

    Protected Sub New()
        If Not Passed Then Passed = Global.TSAM.My.MyProject.Application.ConfirmUser()
        If Not Passed Then Throw New InvalidOperationException("The licence and trial check refuses this machine.")
    End Sub

    ''' <summary>
    ''' The main window with its 3D view, joined as the program's Startup handler joins them.
    ''' </summary>
    Protected Shared Function StartMain() As frm_Main
        Global.TSAM.My.MyProject.Application.Type = AppType.TSAM
        Global.TSAM.My.MyProject.Application.Name = "TSAM"
        SelectedCase = New TTAMdataCls_00
        Dim f As New frm_Main
        Global.TSAM.My.MyProject.Application.frmMain = f
        f.DirectX_ = New DirectXClass(f, f.pic_DirectX, f.cmb_GraphicZones, f.trk_Time, f.num_ExitNumber, f.num_Person, f.cmbShowCellPaths, f.NumX_Int, f.NumY_Int, f.trk_Clipper, DirectXClass.ProgramType_.TTAM, SelectedCase.Options)
        AddHandler f.txt_Results.TextChanged, AddressOf f.SaveData
        AddHandler f.txt_Input.TextChanged, AddressOf f.SaveData
        Return f
    End Function
End Class
