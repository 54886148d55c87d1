' Collects a report file path and a graphics sub folder, validates them, stores them as user
' settings and then shows ProgressForm. The save dialog fills the path text box through its FileOk
' handler. OK runs ValidateForm, whose checks run in order and stop at the first failure. On
' failure, DialogResult is reset so this click does not close the form. Load restores the last
' saved values.
Imports aitextrapi_maintenance.sysvars

Public Class frmExternalFilesNotBeingUsedByFileObjects


  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    ' Seeds the save dialog with the current path; the chosen name comes back only through
    ' dlgSave_FileOk.
    dlgSave.FileName = txtSaveToFile.Text

    dlgSave.ShowDialog()

  End Sub


  Private Sub dlgSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk

    txtSaveToFile.Text = dlgSave.FileName

  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    If ValidateForm() Then

      My.Settings.DefSaveToFile = txtSaveToFile.Text
      My.Settings.DefGraphicsSubFolder = txtGraphicsSubFolder.Text
      My.Settings.Save()

      ProgressForm.btnClose.Enabled = False
      ProgressForm.Show()
      ProgressForm.Focus()

    Else
      ' Resetting to None stops this click from closing the form after a failed check.
      Me.DialogResult = Windows.Forms.DialogResult.None
    End If

  End Sub


  Private Function ValidateForm() As Boolean

    ' Starts False, and only the final Else sets True, so any failed check returns False.
    ValidateForm = False

    'do we have a report file?
    If txtSaveToFile.Text = "" Then
      MsgBox("You must specify a file to which to save the report.", _
        MsgBoxStyle.Exclamation, APP_NAME)

      'check file name
    ElseIf Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text)) Then
      MsgBox("Report file name is invalid.", _
        MsgBoxStyle.Exclamation, APP_NAME)

    ElseIf Not My.Computer.FileSystem.DirectoryExists(txtLibraryPath.Text & "\" & txtGraphicsSubFolder.Text) Then
      MsgBox("Graphics sub folder does not exist.", _
        MsgBoxStyle.Exclamation, APP_NAME)

      'does report file already exist (MAY OVERWRITE)?
    ElseIf My.Computer.FileSystem.FileExists(txtSaveToFile.Text) AndAlso _
    MsgBox("Report file already exists. Overwrite?", _
        MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
      APP_NAME) = MsgBoxResult.No Then

    Else
      ValidateForm = True

    End If

  End Function


  Private Sub frmExternalFilesNotBeingUsedByFileObjects_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    txtSaveToFile.Text = My.Settings.DefSaveToFile
    txtGraphicsSubFolder.Text = My.Settings.DefGraphicsSubFolder

  End Sub

  Private Sub txtReportHeadingCol1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

  End Sub
End Class
