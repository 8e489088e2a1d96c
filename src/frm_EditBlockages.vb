Public Class frm_EditBlockages

    Private Options As TTAMdataCls_00.cls_Options
    Public Blockage As String
    Private InputLines As RichTextBox
    Private EditData_Form As frm_EditData

    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options, ByVal InputLines_ As Object, ByRef EditData_Form_ As frm_EditData)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InputLines = InputLines_
        EditData_Form = EditData_Form_

        Options = Options_

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The caller adds the x and y text to the area name chosen here.
        If lst_Blockages.SelectedIndex > -1 Then
            Blockage = lst_Blockages.SelectedItem.ToString
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("You must select the Area that forms the blockage.", MsgBoxStyle.Information)
            Exit Sub
        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frm_EditBlockages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Reparses the current editor lines, so the list reflects unsaved edits.
        Load_Data(Options, InputLines.Lines, False, Options.Analysis.Iteration)

        lst_Blockages.Items.AddRange(AvailableAreas.ToArray)

    End Sub

End Class
