''' <summary>
''' A modal picker that builds one vent reference string for the data edit form. On load it reparses
''' the editor text with Load_Data, fills the vent list from AvailableVents and the target list from
''' named manual zones and stairs, followed by "Outside". OK sets VentTo and DialogResult OK only
''' when both lists have a selection; Cancel leaves VentTo unchanged.
''' </summary>
Public Class frm_EditVents

    Private Options As TTAMdataCls_00.cls_Options
    Public VentTo As String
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

        ' With either list at -1, the message shows and Exit Sub keeps the dialog open without
        ' closing it.
        If lst_Vents.SelectedIndex > -1 And lst_VentTo.SelectedIndex > -1 Then

            ' Builds "Vent(Location):Target" when a location code is given, otherwise
            ' "Vent:Target".
            If txt_Location.Text <> "" Then
                ' For vent "V1", location "2" and target "Outside" this gives "V1(2):Outside".
                VentTo = lst_Vents.SelectedItem.ToString & "(" & txt_Location.Text & "):" & lst_VentTo.SelectedItem.ToString
            Else
                VentTo = lst_Vents.SelectedItem.ToString & ":" & lst_VentTo.SelectedItem.ToString
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else

            MsgBox("You must select both the Vent and the VentTo values.", MsgBoxStyle.Information)
            Exit Sub

        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frm_EditVents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Analysis_Data As TTAMAnalysis

        ' Reparses the current editor lines, so the lists reflect unsaved edits.
        Analysis_Data = Load_Data(Options, InputLines.Lines, False, Options.Analysis.Iteration)

        lst_Vents.Items.AddRange(AvailableVents.ToArray)

        ' Only zones that have a name and are Manual are offered.
        For Each Z As Zones In Analysis_Data.AllZones
            If Not Z.Name Is Nothing Then
                If Z.Manual = True Then
                    lst_VentTo.Items.Add(Z.Name)
                End If
            End If
        Next

        For Each Z As Zones In Analysis_Data.AllStairs
            If Not Z.Name Is Nothing Then
                If Z.Manual = True Then
                    lst_VentTo.Items.Add(Z.Name)
                End If
            End If
        Next

        lst_VentTo.Items.Add("Outside")

        'Dont allow a vent to it's self
        If EditData_Form.tabInputData.SelectedTab Is EditData_Form.tabFloor Then
            ' Applies only on the floor tab. Remove does nothing when the name is not in the list,
            ' for example when that zone is not Manual.
            lst_VentTo.Items.Remove(EditData_Form.txt_ZoneName.Text)
        End If

    End Sub

End Class
