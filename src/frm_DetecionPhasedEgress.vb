''' <summary>
''' Edits the detection and phased egress settings held in the cls_Options object given to the
''' constructor. Load copies the stored values into the controls, and creates an empty detection
''' object first if there is none. The CheckedChanged and SelectedIndexChanged handlers keep the
''' groups' enabled state and the unit label in step with those controls. OK writes the controls
''' back into the same object and closes with DialogResult.OK, while Cancel closes without writing.
''' </summary>
Public Class frm_DetecionPhasedEgress

    Private Options As TTAMdataCls_00.cls_Options

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Nothing is written until both phased egress boxes hold numbers.
        If Not IsNumeric(txt_EgressTimePeriod_opt1.Text) Or Not IsNumeric(txt_NumberZones_opt1.Text) Then
            MsgBox("An input error has been found, please correct", MsgBoxStyle.Critical)
            Exit Sub
        End If

        With Options.Egress.DetectionSystem
            .isOn = chk_Detection.Checked
            .DetectionValue = txt_Detect_Value.Text
            .DetectionType = cmb_Detection_ActivationType.SelectedIndex
            .AddDetectionToPremovement = chk_AddDetectionTime.Checked
        End With

        With Options.Egress.DetectionSystem.PhasedEgress
            .UsePhased = chk_UsePhasedEgress.Checked
            ' Option 1 is the only option handled, so when rad_Option1 is unchecked EgressOption
            ' keeps whatever value it held before.
            If rad_Option1.Checked = True Then .EgressOption = 1
            ' CInt rounds, so "12.5" becomes 12.
            .Option1_DelayTime = CInt(txt_EgressTimePeriod_opt1.Text)
            .Option1_FloorsPerEgress = CInt(txt_NumberZones_opt1.Text)
            .Option1_AddPremovement = chk_AddPremoveTime.Checked
        End With

        ' The caller reads DialogResult to learn whether the options were written.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Nothing is written back here, though Load may already have attached a new
        ' DetectionSystem to the options.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chk_UsePhasedEgress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_UsePhasedEgress.CheckedChanged
        Dim chk As CheckBox = CType(sender, CheckBox)

        grp_PhaseEgress.Enabled = chk.Checked
    End Sub

    Private Sub rad_Option1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_Option1.CheckedChanged
        Dim rad As RadioButton = CType(sender, RadioButton)

        ' Only rad_Option1 is wired to this handler, so any other name falls through with no
        ' effect.
        Select Case rad.Name

            Case Is = "rad_Option1"
                pan_EgressOption1.Enabled = rad.Checked

        End Select
    End Sub

    Public Sub New(ByVal Options_ As TTAMdataCls_00.cls_Options)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Load and OK both read and write through this field.
        Me.Options = Options_

    End Sub

    Private Sub frm_PhasedEgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Me.Options.Egress.DetectionSystem Is Nothing Then
            ' Without this, the With block below would read members of Nothing.
            Me.Options.Egress.DetectionSystem = New TTAMdataCls_00.cls_Options.cls_Egress.cls_Detection
        End If

        With Me.Options.Egress.DetectionSystem
            ' Setting Checked raises chk_Detection_CheckedChanged when the value changes, and that
            ' handler clears the three dependent boxes when detection is off. So those boxes must
            ' be loaded after this assignment, as they are below.
            chk_Detection.Checked = .isOn
            txt_Detect_Value.Text = .DetectionValue
            ' Assigning SelectedIndex raises the SelectedIndexChanged handler, so the unit label
            ' and the value box's enabled state match the loaded type.
            cmb_Detection_ActivationType.SelectedIndex = .DetectionType
            chk_AddDetectionTime.Checked = .AddDetectionToPremovement
        End With



        With Options.Egress.DetectionSystem.PhasedEgress
            chk_UsePhasedEgress.Checked = .UsePhased
            ' Any EgressOption other than 1 leaves rad_Option1 as the designer set it.
            Select Case .EgressOption
                Case 1
                    rad_Option1.Checked = True
            End Select
            txt_EgressTimePeriod_opt1.Text = .Option1_DelayTime
            txt_NumberZones_opt1.Text = .Option1_FloorsPerEgress
            chk_AddPremoveTime.Checked = .Option1_AddPremovement
        End With
    End Sub

    Private Sub cmb_Detection_ActivationType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Detection_ActivationType.SelectedIndexChanged
        Dim cbo As ComboBox = CType(sender, ComboBox)

        ' The cases match the item's text, so renaming a combo entry without changing them leaves
        ' the label and the box as they were.
        Select Case cbo.SelectedItem
            Case Is = "Time"
                lab_Detect_Value.Text = "s"
                txt_Detect_Value.Enabled = True
            Case Is = "Temperature"
                lab_Detect_Value.Text = "C"
                txt_Detect_Value.Enabled = True
            Case Is = "Visibility"
                lab_Detect_Value.Text = "m"
                txt_Detect_Value.Enabled = True
            Case Is = "Sprinklers activate"
                lab_Detect_Value.Text = "n/a"
                txt_Detect_Value.Enabled = False
        End Select

    End Sub

    Private Sub chk_Detection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Detection.CheckedChanged
        Dim chk As CheckBox = CType(sender, CheckBox)

        grp_Detection.Enabled = chk.Checked

        ' Clearing chk_UsePhasedEgress here also disables grp_PhaseEgress through that box's own
        ' handler.
        If chk.Checked = False Then
            chk_AddDetectionTime.Checked = False
            chk_UsePhasedEgress.Checked = False
            chk_AddPremoveTime.Checked = False
        End If
    End Sub
End Class
