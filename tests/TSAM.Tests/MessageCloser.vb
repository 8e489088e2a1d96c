''' <summary>
''' Closes the message boxes that the code under test shows (MsgBox blocks until closed)
''' and keeps the text of each one.
''' </summary>
Public Class MessageCloser
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub New()
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text As String = ""
                For Each fi In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If fi.FieldType Is GetType(String) Then text &= CStr(fi.GetValue(f)) & vbLf
                Next
                Texts.Add(text)
                f.Close()
            End If
        Next
    End Sub

    Public ReadOnly Property AllText As String
        Get
            Return String.Join(vbLf, Texts)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub
End Class
