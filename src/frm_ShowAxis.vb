''' <summary>
''' The grid dialog that cmd_Axis opens: shows and sets the grid options DrawAxis reads, redrawing
''' at each change, and enables cmd_Axis again when it closes.
''' </summary>
Public Class frm_ShowAxis

    Private Options As TTAMdataCls_00.cls_Options
    ''' <summary>
    ''' True until Load has filled the controls; setting them fires Axis_Changed, which would
    ''' otherwise write half-loaded values back and render on each one.
    ''' </summary>
    Private Loading As Boolean = True

    Private Sub frm_ShowAxis_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Edits go into the options object the 3D view holds, which Axis_Changed then renders.
        Options = My.Application.frmMain.DirectX_.Options
        With Options.General
            chk_AllAxis.Checked = .AllAxisOnOff
            chk_Axis0.Checked = .GridAxis(0).AxisOnOff
            chk_Axis1.Checked = .GridAxis(1).AxisOnOff
            chk_Axis2.Checked = .GridAxis(2).AxisOnOff
            ' Setting Value outside a control's Minimum to Maximum range throws, so stored
            ' locations and grid size must fit the designer's ranges.
            num_Location0.Value = .GridAxis(0).Location
            num_Location1.Value = .GridAxis(1).Location
            num_Location2.Value = .GridAxis(2).Location
            num_GridSize.Value = .AxisGridSize
        End With
        Loading = False
    End Sub

    Private Sub Axis_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_AllAxis.CheckedChanged, chk_Axis0.CheckedChanged, chk_Axis1.CheckedChanged, chk_Axis2.CheckedChanged, num_Location0.ValueChanged, num_Location1.ValueChanged, num_Location2.ValueChanged, num_GridSize.ValueChanged
        If Loading Then Exit Sub
        With Options.General
            ' Every value is written back on any change, so the handler need not know which
            ' control raised it.
            .AllAxisOnOff = chk_AllAxis.Checked
            .GridAxis(0).AxisOnOff = chk_Axis0.Checked
            .GridAxis(1).AxisOnOff = chk_Axis1.Checked
            .GridAxis(2).AxisOnOff = chk_Axis2.Checked
            .GridAxis(0).Location = num_Location0.Value
            .GridAxis(1).Location = num_Location1.Value
            .GridAxis(2).Location = num_Location2.Value
            .AxisGridSize = num_GridSize.Value
        End With
        With My.Application.frmMain
            .DirectX_.Render(.cmb_GraphicZones.SelectedItem)
        End With
    End Sub

    Private Sub cmd_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Close.Click
        Me.Close()
    End Sub

    Private Sub frm_ShowAxis_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed also runs when the title bar closes the dialog, so cmd_Axis comes back either
        ' way.
        My.Application.frmMain.cmd_Axis.Enabled = True
    End Sub

End Class
