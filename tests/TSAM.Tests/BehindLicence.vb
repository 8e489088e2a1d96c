''' <summary>
''' Every test starts behind the program's licence and trial check, as the program's start does.
''' </summary>
Public MustInherit Class BehindLicence
    Private Shared Passed As Boolean

    Protected Sub New()
        If Not Passed Then Passed = Global.TSAM.My.MyProject.Application.ConfirmUser()
        If Not Passed Then Throw New InvalidOperationException("The licence and trial check refuses this machine.")
    End Sub
End Class
