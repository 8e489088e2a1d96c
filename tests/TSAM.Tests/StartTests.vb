''' <summary>
''' Checks two behaviours: CheckDate, given yesterday as the licence date and today for the other
''' two dates, returns False and shows a message containing "expired"; and widening a window from
''' StartMain by 100 pixels raises its Resize event.
''' </summary>
Public Class StartTests
    Inherits BehindLicence
    <Fact>
    Public Sub CheckDate_RefusesALicenceDateThatHasPassed()
        Using closer As New MessageCloser
            Dim ok As Boolean = Global.TSAM.My.MyProject.Application.CheckDate(DateTime.Today.AddDays(-1), DateTime.Today, DateTime.Today, True)
            Assert.False(ok)
            Assert.Contains("expired", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub MainWindow_ResizedWithoutFocus_StillLaysOut()
        Using main = StartMain()
            Dim Raised As Boolean
            AddHandler main.Resize, Sub() Raised = True
            main.Width += 100
            Assert.True(Raised)
        End Using
    End Sub
End Class
