Partial Class frm_EditData
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public TextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents cmd_Reverse As System.Windows.Forms.Button
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents cmb_HRR_ActivationType As System.Windows.Forms.ComboBox
    Friend WithEvents chk_detector As System.Windows.Forms.CheckBox
    Friend WithEvents ZoomBar As System.Windows.Forms.TrackBar
    Friend WithEvents Label166 As System.Windows.Forms.Label
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents numOffsetY As System.Windows.Forms.NumericUpDown
    Friend WithEvents numOffsetX As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmd_Up As System.Windows.Forms.Button
    Friend WithEvents cmd_Left As System.Windows.Forms.Button
    Friend WithEvents cmd_Down As System.Windows.Forms.Button
    Friend WithEvents cmd_Right As System.Windows.Forms.Button
    Friend WithEvents NudgeUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmd_ReScale As System.Windows.Forms.Button
    Friend WithEvents Label168 As System.Windows.Forms.Label
    Friend WithEvents txt_Origin As System.Windows.Forms.TextBox
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents Label169 As System.Windows.Forms.Label
    Friend WithEvents txt_DiscountExitDist As System.Windows.Forms.TextBox
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents Label172 As System.Windows.Forms.Label
    Friend WithEvents txt_Loops As System.Windows.Forms.TextBox
    Friend WithEvents panPicBoxContainer As System.Windows.Forms.Panel
    Friend WithEvents chkDropLayer As System.Windows.Forms.CheckBox
#End Region
End Class
