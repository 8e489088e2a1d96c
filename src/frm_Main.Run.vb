' Runs the typed case: empty input is refused, a checked load must succeed, and then frm_Run runs
' the analysis modally over the same lines and options.
Partial Public Class frm_Main

    Private Sub cmd_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Run.Click
        Dim InputText() As String = txt_Input.Lines

        If txt_Input.Text.Trim = "" Then
            MsgBox("No input data was found, please enter the case in the input box.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Loading with ChkErrors shows the loaders' messages; MainRun loads again without them.
        If Load_Data(SelectedCase.Options, InputText, True, SelectedCase.Options.Analysis.Iteration).LoadedOK1 = False Then Exit Sub

        Dim Run As New frm_Run(InputText, SelectedCase.Options)
        Run.ShowDialog(Me)
        Run.Dispose()
        ' Read after the run dialog has closed, so the case keeps whatever text txt_Results then
        ' holds.
        SelectedCase.OutputText = txt_Results.Text
    End Sub

End Class
