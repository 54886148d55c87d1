''' <summary>
''' Collects the path of a report file, keeps it as the default in user settings and opens the
''' progress window. The text box starts from the saved default and takes whatever name the save
''' dialog confirms. OK validates the path first and only then stores it and shows ProgressForm.
''' </summary>
Public Class frmFileObjectsWithMissingExternalFiles

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Seeds the dialog with the current path so it opens on the previous choice.
        dlgSave.FileName = txtSaveToFile.Text
        dlgSave.ShowDialog()
    End Sub

    Private Sub dlgSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk
        txtSaveToFile.Text = dlgSave.FileName
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateForm() Then
            My.Settings.DefSaveToFile = txtSaveToFile.Text
            My.Settings.Save()
            ProgressForm.btnClose.Enabled = False
            ProgressForm.Show()
            ProgressForm.Focus()
        Else
            ' Resetting DialogResult to None keeps the form open so the user can correct the path.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
    ''' <summary>
    ''' Returns True only for a non-empty path whose parent folder exists, when the file is new or
    ''' the user agrees to overwrite it.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ValidateForm = False
        If txtSaveToFile.Text = "" Then
            MsgBox("You must specify a file to which to save the report.", MsgBoxStyle.Exclamation, APP_NAME)
        ElseIf Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text)) Then
            MsgBox("Report file name is invalid.", MsgBoxStyle.Exclamation, APP_NAME)
        ElseIf My.Computer.FileSystem.FileExists(txtSaveToFile.Text) Then
            ' Answering No leaves the result False, so nothing is overwritten.
            If MsgBox("Report file already exists. Overwrite?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, APP_NAME) = MsgBoxResult.No Then
            Else
                ValidateForm = True
            End If
        Else
            ValidateForm = True
        End If
    End Function

    Private Sub frmFileObjectsWithMissingExternalFiles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSaveToFile.Text = My.Settings.DefSaveToFile
    End Sub

    Private Sub txtReportHeadingCol1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub
End Class
