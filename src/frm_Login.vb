Public Class frm_Login

    Public LoadOK As Boolean

    ' The key is kept where ConfirmUser reads it, then the check is made again.
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Allazo\" & My.Application.Info.ProductName, "UserCode", Trim(txt_Key.Text))
        LoadOK = My.Application.ConfirmUser()
        If LoadOK Then
            Me.Close()
        Else
            MsgBox("The licence key was not accepted.", MsgBoxStyle.Exclamation)
        End If
    End Sub

End Class
