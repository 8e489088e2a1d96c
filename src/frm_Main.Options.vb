Partial Public Class frm_Main

    Private Sub mnu_AnalysisOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_AnalysisOptions.Click
        ' The dialog works on a deep copy, so Cancel leaves the case's options untouched.
        Dim Stream As New IO.MemoryStream
        Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Formatter.Serialize(Stream, SelectedCase.Options)
        Stream.Position = 0
        Dim frm As New frm_Options(Formatter.Deserialize(Stream), Me)

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SelectedCase.Options = frm.Options
        ElseIf frm.Restore Then
            frm.Options = New TTAMdataCls_00.cls_Options
            ' The file locations are set at start-up, not by the option defaults, so they are kept.
            With frm.Options.General
                .ManualPath = SelectedCase.Options.General.ManualPath
                .ExcelPath = SelectedCase.Options.General.ExcelPath
            End With
            SelectedCase.Options = frm.Options
            DirectX_.Options = frm.Options
        End If
        frm.Dispose()
    End Sub

End Class
