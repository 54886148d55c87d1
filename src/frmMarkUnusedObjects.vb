''' <summary>
''' Gathers options for an unused-objects report and an optional release-state change, and saves
''' them in My.Settings so the next Load restores them. Load binds the combo to ReleaseStates and
''' reapplies the saved defaults. OK validates the report path, saves the settings, and sets
''' DoUpdate to True only when the update box is ticked and CONFIRM is typed exactly. Failed
''' validation or confirmation resets DialogResult to None so the dialog stays open. On success the
''' shared progress form is shown with its Close button disabled.
''' </summary>
Public Class frmMarkUnusedObjects
    Public DoUpdate As Boolean
    Public ReportHasRun As Boolean
    Public ReleaseStates As Dictionary(Of Integer, String)

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        dlgSave.FileName = txtSaveToFile.Text
        dlgSave.ShowDialog()
    End Sub

    ''' <summary>
    ''' FileOk fires only when the user accepts the dialog, so cancelling leaves the text box
    ''' unchanged.
    ''' </summary>
    Private Sub dlgSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk
        txtSaveToFile.Text = dlgSave.FileName
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If ValidateForm() = True Then

            My.Settings.DefSaveToFile = txtSaveToFile.Text

            If chkRemoveURLs.Checked = True Then
                My.Settings.DefRemoveURLs = True
            Else
                My.Settings.DefRemoveURLs = False
            End If

            ' The selection is stored as a position in ReleaseStates, not as its key, so Load
            ' restores it by index.
            My.Settings.DefChangeToReleaseStateIndex = CStr(cmbChangeToReleaseStates.SelectedIndex)

            My.Settings.Save()

            If chkUpdateTopics.Checked = True Then
                ' The comparison is case-sensitive, so typing "confirm" counts as a refusal.
                If String.Equals(InputBox("Have you run the report first??" + vbCrLf + vbCrLf + _
                                           "Enter 'CONFIRM' (in upper case) to change the release states of unused objects.", _
                "Mark Unused Objects", ""), "CONFIRM", StringComparison.CurrentCulture) Then
                    DoUpdate = True
                Else
                    MsgBox("No objects updated.", MsgBoxStyle.Information, APP_NAME)
                    DoUpdate = False
                    ' Resetting DialogResult to None keeps the dialog open after the refusal.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Return
                End If

            Else
                MsgBox("No objects will be updated - only the report will be generated.", MsgBoxStyle.Information, APP_NAME)
                DoUpdate = False
            End If

            ' The progress form is shown modeless with Close disabled before this handler returns.
            General.ProgressForm.btnClose.Enabled = False
            General.ProgressForm.Show()
            General.ProgressForm.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If

    End Sub

#Region "Validation"

    Private Function ValidateForm() As Boolean

        ' This starts as False and becomes True only on the two success branches. Answering No to
        ' the overwrite prompt leaves it False.
        ValidateForm = False

        If txtSaveToFile.Text = "" Then
            MsgBox("You must specify a file to which to save the report.", MsgBoxStyle.Exclamation, APP_NAME)
        Else
            ' Only the parent folder must already exist; the report file itself may be new.
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text)) = False Then
                MsgBox("Report file name is invalid.", MsgBoxStyle.Exclamation, APP_NAME)
            Else
                If My.Computer.FileSystem.FileExists(txtSaveToFile.Text) = True Then
                    If (MsgBox("Report file already exists. Overwrite?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, APP_NAME)) = MsgBoxResult.No Then
                    Else
                        ValidateForm = True
                    End If
                Else
                    ValidateForm = True
                End If
            End If
        End If

    End Function


#End Region

    Private Sub frmMarkUnusedObjects_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.DoUpdate = False
        chkUpdateTopics.Checked = False

        txtSaveToFile.Text = My.Settings.DefSaveToFile

        If My.Settings.DefRemoveURLs = True Then
            chkRemoveURLs.Checked = True
        Else
            chkRemoveURLs.Checked = False
        End If

        Dim comboBox As ComboBox = cmbChangeToReleaseStates
        ' ReleaseStates must be assigned before the form loads. Each entry binds with its Key as
        ' the value and its Value as the displayed text.
        Dim bindingSource1 As New BindingSource(ReleaseStates, Nothing)
        comboBox.DataSource = bindingSource1
        comboBox.ValueMember = "Key"
        comboBox.DisplayMember = "Value"
        ' The saved index is applied after the DataSource is bound, because the combo has no items
        ' before that.
        cmbChangeToReleaseStates.SelectedIndex = CInt(My.Settings.DefChangeToReleaseStateIndex)

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

    End Sub
End Class
