''' <summary>
''' Builds an exit description string from the user's list selections. On load it parses the lines
''' of the passed RichTextBox with Load_Data, then fills the exit list from AvailableExits, the
''' destination list with named manual zones, named manual stairs and "Outside", and the blockage
''' list with named areas. OK writes the combined text to ExitTo and returns DialogResult OK, so
''' callers should read ExitTo only after that result.
''' </summary>
Public Class frm_EditExits

    Private Options As TTAMdataCls_00.cls_Options
    ''' <summary>
    ''' Set only on the OK path; Cancel leaves it unchanged.
    ''' </summary>
    Public ExitTo As String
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

        If lst_Exits.SelectedIndex > -1 And lst_StairsExitsFloors.SelectedIndex > -1 Then

            If txt_Location.Text <> "" Then
                ' For example, exit "E1", location "3" and destination "Outside" give
                ' "E1(3):Outside".
                ExitTo = lst_Exits.SelectedItem.ToString & "(" & txt_Location.Text & "):" & lst_StairsExitsFloors.SelectedItem.ToString
            Else
                ExitTo = lst_Exits.SelectedItem.ToString & ":" & lst_StairsExitsFloors.SelectedItem.ToString
            End If

            If lst_WallBlockage.SelectedIndex <> -1 Then
                ' The blockage is appended as " | name(x*y)" using the raw text of txt_x and
                ' txt_y, so x "2" and y "4" add " | A1(2*4)".
                ExitTo = ExitTo & " | " & lst_WallBlockage.SelectedItem.ToString & "(" & txt_x.Text & "*" & txt_y.Text & ")"
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Else

            MsgBox("You must select both the Exit and the ExitTo values.", MsgBoxStyle.Information)
            ' Leaving here skips Me.Close, so the dialog stays open for the user to finish the
            ' selection.
            Exit Sub

        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frm_EditExits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Analysis_Data As New TTAMAnalysis(Options)

        Analysis_Data = Load_Data(Options, InputLines.Lines, False, Options.Analysis.Iteration)

        lst_Exits.Items.AddRange(AvailableExits.ToArray)

        For Each Z As Zones In Analysis_Data.AllZones
            If Not Z.Name Is Nothing Then
                If Z.Manual = True Then
                    lst_StairsExitsFloors.Items.Add(Z.Name)
                End If
            End If
        Next

        For Each Z As Zones In Analysis_Data.AllStairs
            If Not Z.Name Is Nothing Then
                If Z.Manual = True Then
                    lst_StairsExitsFloors.Items.Add(Z.Name)
                End If
            End If
        Next

        ' Added after the zones and stairs, so it is always the last destination.
        lst_StairsExitsFloors.Items.Add("Outside")

        For Each A As Areas In Analysis_Data.AllAreas
            If Not A.Name Is Nothing Then
                lst_WallBlockage.Items.Add(A.Name)
            End If
        Next

        'Dont allow an exit to it's self
        If EditData_Form.tabInputData.SelectedIndex = 0 Then
            If lst_StairsExitsFloors.Items.Contains(EditData_Form.txt_ZoneName.Text) Then
                lst_StairsExitsFloors.Items.Remove(EditData_Form.txt_ZoneName.Text)
            End If
        End If

    End Sub

End Class
