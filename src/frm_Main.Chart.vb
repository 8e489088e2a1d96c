Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

#Region "Chart"

    Private Sub cmb_Chart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Values.SelectedIndexChanged, cmb_ChartZones.SelectedIndexChanged
        ' The chart and an open table follow the chosen value and zone of the last run's results.
        frmG_Graph_Load(ChartTTAMResults, cmb_ChartZones, cmb_Values, SelectedCase.Options, TTAMdata_Result)
        If dataViewResults.Visible Then
            UpdateOutputTable(dataViewResults, cmb_ChartZones, SelectedCase.Options)
            cmd_ShowTab.Text = "Table: " & cmb_ChartZones.SelectedItem
        End If
    End Sub

    Private Sub chk_Graph_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Graph.CheckedChanged
        Dim chk As CheckBox = sender
        ChartTTAMResults.Visible = chk.Checked
        ' ShowGraph draws nothing while the chart is hidden, so a run's chart is drawn again when shown.
        If chk.Checked And TTAMdata_Result IsNot Nothing Then frmG_Graph_Load(ChartTTAMResults, cmb_ChartZones, cmb_Values, SelectedCase.Options, TTAMdata_Result)
    End Sub

    Private Sub chk_Expand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Expand.CheckedChanged
        Dim chk As CheckBox = sender
        ' Expanded, the results column of pan_Graphs (results text, chart and table) takes 75% of
        ' the width from the 3D view; otherwise the designer's 45%.
        pan_Graphs.ColumnStyles(0).Width = If(chk.Checked, 75, 45)
        pan_Graphs.ColumnStyles(1).Width = If(chk.Checked, 25, 55)
    End Sub

    Public Sub UpdateTableResultsButton()
        cmd_ShowTab.Text = "Table"
    End Sub

#End Region

End Class
