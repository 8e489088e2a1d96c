Public Class frm_EditHRR

    Private Options As TTAMdataCls_00.cls_Options
    Public HRR As String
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

        If lst_HRR.SelectedIndex > -1 Then

            ' "Name(x:y)" places the fire; "Name" alone lets it be placed automatically.
            If txt_x.Text <> "" Then
                HRR = lst_HRR.SelectedItem.ToString & "(" & txt_x.Text & ":" & txt_y.Text & ")"
            Else
                HRR = lst_HRR.SelectedItem.ToString
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else

            MsgBox("You must select a Heat Release Rate.", MsgBoxStyle.Information)
            Exit Sub

        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frm_EditHRR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Reparses the current editor lines, so the list reflects unsaved edits.
        Load_Data(Options, InputLines.Lines, False, Options.Analysis.Iteration)

        lst_HRR.Items.AddRange(AvailableHRR.ToArray)

    End Sub

End Class
