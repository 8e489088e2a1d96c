''' <summary>
''' Runs the analysis as soon as the dialog is shown and closes itself when MainRun returns, so the
''' caller's ShowDialog lasts for the whole run.
''' </summary>
Public Class frm_Run

    Private Options As TTAMdataCls_00.cls_Options
    Private InputText() As String

    Public Sub New(ByVal InputText_() As String, ByVal Options_ As TTAMdataCls_00.cls_Options)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        InputText = InputText_
        Options = Options_
    End Sub

    Private Sub frm_Run_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ChkRam(Me)
        ' Paints the dialog first, since MainRun runs on this same thread.
        Me.Refresh()
        MainRun(Options, InputText, Me, False, False, True, False, Nothing, Nothing, True, Options.Analysis.Iteration)
        Me.Close()
    End Sub
End Class
