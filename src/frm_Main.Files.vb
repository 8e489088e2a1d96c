Partial Public Class frm_Main

#Region "Files"

    ''' <summary>
    ''' Copies the text boxes into the case and marks it as changed, without writing any file. The
    ''' change flag later makes AskToSave prompt the user.
    ''' </summary>
    Public Sub SaveData(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectedCase.InputText = txt_Input.Text
        SelectedCase.OutputText = txt_Results.Text
        My.Application.FileChange = True
    End Sub

    Private Function FileFilter() As String
        ' The extension is the lower-cased product name. For a product "Abc" the filter is "Abc
        ' files (*.abc)|*.abc|All files (*.*)|*.*".
        Dim Ext As String = LCase(My.Application.Info.ProductName)
        Return My.Application.Info.ProductName & " files (*." & Ext & ")|*." & Ext & "|All files (*.*)|*.*"
    End Function

    ''' <summary>
    ''' A changed case is offered for saving; SaveCancelled is set when the user cancels or the
    ''' save is cancelled.
    ''' </summary>
    Private Sub AskToSave()
        ' The flag is reset first, so an unchanged case or a "No" answer lets the caller go on.
        SaveCancelled = False
        If My.Application.FileChange = False Then Exit Sub
        Select Case MsgBox("Do you want to save the changes to the current case?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
            Case MsgBoxResult.Yes
                ' A "Yes" answer saves through the Save menu handler, which may fall through to
                ' Save As. Its shared flag is copied, so cancelling that dialog also stops the
                ' caller.
                mnu_Save_Click(mnu_Save, Nothing)
                SaveCancelled = My.Application.SaveCancelled
            Case MsgBoxResult.Cancel
                SaveCancelled = True
        End Select
    End Sub

    Public Sub SaveFile(ByVal FileName As String)
        ' The text boxes are copied into the case before serialising, so the file holds what is on
        ' screen rather than what the last SaveData stored.
        SelectedCase.InputText = txt_Input.Text
        SelectedCase.OutputText = txt_Results.Text
        ' FileMode.Create replaces any existing file of that name.
        Using Stream As New IO.FileStream(FileName, IO.FileMode.Create)
            Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Formatter.Serialize(Stream, SelectedCase)
        End Using
        ' The name and change flag are updated only after the write has finished.
        SetFileName(FileName)
    End Sub

    Public Sub OpenFile(ByVal FileName As String)
        Dim OpenedCase As TTAMdataCls_00
        ' The deserialised object is converted implicitly to TTAMdataCls_00. Any failure here is
        ' reported by mnu_Open_Click's message.
        Using Stream As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            OpenedCase = Formatter.Deserialize(Stream)
        End Using
        ' The screen and SelectedCase change only after deserialising has succeeded, so a failed
        ' open leaves the current case in place.
        txt_Input.Text = OpenedCase.InputText
        txt_Results.Text = OpenedCase.OutputText
        SelectedCase = OpenedCase
        ' The 3D view is given the opened case's options object.
        If DirectX_ IsNot Nothing Then DirectX_.Options = SelectedCase.Options
        SetFileName(FileName)
    End Sub

    ' The program builds its paths with "\" (Movies folder, .dat log), so the name is kept that way.
    Private Sub SetFileName(ByVal FileName As String)
        My.Application.FileName = FileName.Replace("/", "\")
        My.Application.FileChange = False
        Me.Text = My.Application.Name & " - " & IO.Path.GetFileName(FileName)
    End Sub

    Private Sub mnu_New_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_New.Click
        AskToSave()
        If SaveCancelled Then Exit Sub
        txt_Input.Clear()
        txt_Results.Clear()
        ' The options stay with the program.
        SelectedCase = New TTAMdataCls_00 With {.Options = SelectedCase.Options}
        ' With an empty name, Save goes to Save As and movie recording asks for the case to be
        ' saved first.
        My.Application.FileName = ""
        My.Application.FileChange = False
        Me.Text = My.Application.Name
    End Sub

    Private Sub mnu_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Open.Click
        AskToSave()
        If SaveCancelled Then Exit Sub
        Dim Dialog As New OpenFileDialog
        Dialog.Filter = FileFilter()
        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Try
            OpenFile(Dialog.FileName)
        Catch ex As Exception
            MsgBox("The file could not be opened: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub mnu_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Save.Click
        My.Application.SaveCancelled = False
        ' A case that was never saved, or whose file no longer exists, goes through Save As.
        If My.Computer.FileSystem.FileExists(My.Application.FileName) Then
            SaveFile(My.Application.FileName)
        Else
            mnu_SaveAs_Click(sender, e)
        End If
    End Sub

    Private Sub mnu_SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_SaveAs.Click
        Dim Dialog As New SaveFileDialog
        Dialog.Filter = FileFilter()
        ' The shared flag is read back by AskToSave right after mnu_Save_Click returns.
        My.Application.SaveCancelled = (Dialog.ShowDialog(Me) <> DialogResult.OK)
        If My.Application.SaveCancelled = False Then SaveFile(Dialog.FileName)
    End Sub

    Private Sub mnu_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Exit.Click
        Me.Close()
    End Sub

    Private Sub frm_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AskToSave()
        ' Choosing Cancel, or cancelling the Save As dialog, keeps the window open.
        e.Cancel = SaveCancelled
    End Sub

    ' The editors shown with Show(Me) may only be hidden; they close with the main window so the application ends.
    Private Sub frm_Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        For Each f As Form In OwnedForms
            f.Close()
        Next
    End Sub

#End Region

#Region "Movie and Help"

    ''' <summary>
    ''' While the editor is open DirectXClass.Render takes its camera from My.Application.Movie.
    ''' </summary>
    Private Sub mnu_EditMovie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_EditMovie.Click
        ' A new editor is made each time. The handler clears the reference when the editor closes,
        ' so My.Application.Movie is Nothing whenever no editor is open.
        My.Application.Movie = New frm_Movie(SelectedCase.Options, txt_Input.Lines)
        AddHandler My.Application.Movie.FormClosed, Sub() My.Application.Movie = Nothing
        My.Application.Movie.Show(Me)
    End Sub

    Private Sub mnu_OpenManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_OpenManual.Click, mnu_OpenExcel.Click
        Dim FileName As String = SelectedCase.Options.General.ManualPath
        ' One handler serves both menus, and the sender decides which path is used.
        If sender Is mnu_OpenExcel Then FileName = SelectedCase.Options.General.ExcelPath
        If My.Computer.FileSystem.FileExists(FileName) = False Then
            MsgBox("The file " & FileName & " could not be found.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            ' Process.Start opens the file with the program associated with its type.
            Process.Start(FileName)
        Catch ex As Exception
            MsgBox("The file " & FileName & " could not be opened: " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub mnu_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_About.Click
        With My.Application.Info
            ' Version.ToString joins the parts of the assembly version with dots.
            MsgBox(.ProductName & vbCrLf & "Version " & .Version.ToString, MsgBoxStyle.Information, "About " & .ProductName)
        End With
    End Sub

#End Region

End Class
