' Collects, saves and checks the options for a bulk find-and-replace over hyperlink objects: which
' objects to process, how to match, an optional terms file and a report file. On load the controls
' are filled from My.Settings. SetFormFields then enables or disables controls to suit the chosen
' match mode and source, and UpdateTestOutputFields previews the replacement on a sample string
' whenever an input changes. OK runs ValidateForm, writes every setting back and saves them, and
' asks for typed confirmation before flagging a real update. It then sets the public DoUpdate and
' HyperlinksToProcessChanged fields and shows the progress form.
Imports System.ComponentModel

Public Class frmBulkUpdateHyperlinks
    ''' <summary>
    ''' True only when the update box is ticked and the user typed CONFIRM exactly; reset to False
    ''' on every load, so a report-only run or a declined prompt leaves it False.
    ''' </summary>
    Public DoUpdate As Boolean
    ''' <summary>
    ''' Scope string as read from settings at load; btnOK_Click compares the newly saved scope
    ''' against it.
    ''' </summary>
    Private HyperlinksToProcessOnLoad As String
    ''' <summary>
    ''' Set only after validation and confirmation succeed; True when the saved scope differs from
    ''' the load-time value.
    ''' </summary>
    Public HyperlinksToProcessChanged As Boolean

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        dlgSave.FileName = txtSaveToFile.Text
        ' An empty path gives an empty InitialDirectory; otherwise the dialog opens in the folder
        ' of the current path, e.g. "C:\Reports\out.csv" opens in "C:\Reports".
        dlgSave.InitialDirectory = If(txtSaveToFile.Text = "", "", My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text))
        ' The ShowDialog result is ignored; the chosen path is copied back only in dlgSave_FileOk,
        ' so cancelling leaves the text box unchanged.
        dlgSave.ShowDialog()
    End Sub

    Private Sub dlgSave_FileOk(sender As Object, e As CancelEventArgs) Handles dlgSave.FileOk
        txtSaveToFile.Text = dlgSave.FileName
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        'If the data is valid save it back to the settings file.
        If ValidateForm() = True Then


            ' Settings are written and saved before the confirmation prompt, so the new choices
            ' persist even if the user then declines the update.
            My.Settings.DefSaveToFile = txtSaveToFile.Text
            ' ValidateForm guarantees at least one scope radio is checked; these checks run in
            ' sequence, so if more than one were checked the last match would win.
            If rdoProcessSelectedObjects.Checked = True Then My.Settings.DefProcessHyperlinkObjects = "SelectedObjects"
            If rdoProcessCurrentFolder.Checked = True Then My.Settings.DefProcessHyperlinkObjects = "CurrentFolder"
            If rdoProcessFromFile.Checked = True Then My.Settings.DefProcessHyperlinkObjects = "FromFile"
            If rdoProcessEntireLibrary.Checked = True Then My.Settings.DefProcessHyperlinkObjects = "EntireLibrary"
            If chkExactMatch.Checked = True Then
                My.Settings.DefExactMatch = True
            Else
                My.Settings.DefExactMatch = False
            End If
            If chkFindAndReplaceFromFile.Checked = True Then
                My.Settings.DefFindAndReplaceFromFile = True
            Else
                My.Settings.DefFindAndReplaceFromFile = False
            End If
            My.Settings.DefFindAndReplaceFromFileName = txtFindAndReplaceFromFile.Text
            If chkUseRegEx.Checked = True Then
                My.Settings.DefUseRegEx = True
            Else
                My.Settings.DefUseRegEx = False
            End If
            My.Settings.DefProcessObjectFromFile = txtProcessObjectFromFile.Text
            My.Settings.DefRegExFind = txtFindText.Text
            My.Settings.DefRegExRepalce = txtReplaceText.Text
            My.Settings.DefRegExTestInput = txtTestInput.Text


            My.Settings.Save()

            If chkUpdateTopics.Checked Then
                ' The comparison is case-sensitive, so "confirm" or "CONFIRM " fails; cancelling
                ' the InputBox returns an empty string, which also fails.
                If String.Equals(InputBox("Have you run the report first??" & vbNewLine & vbNewLine & "Enter 'CONFIRM' (in upper case) to start updating the hyperlink objects.", "Confirm Update"), "CONFIRM", StringComparison.CurrentCulture) Then
                    DoUpdate = True
                Else
                    MsgBox("No hyperlinks updated.", MsgBoxStyle.Information, APP_NAME)
                    DoUpdate = False
                    ' Resetting DialogResult to None keeps the form open so the user can retry,
                    ' and Exit Sub skips the scope-change flag and the progress form.
                    DialogResult = DialogResult.None
                    Exit Sub
                End If
            Else
                ' The report-only path still continues to the progress form, with DoUpdate left
                ' False.
                MsgBox("No hyperlinks will be updated - only the report will be generated.", MsgBoxStyle.Information, APP_NAME)
                DoUpdate = False
            End If

            'update public variable
            If HyperlinksToProcessOnLoad = My.Settings.DefProcessHyperlinkObjects Then
                ' Compares against the value just saved, e.g. loaded as "CurrentFolder" and saved
                ' as "FromFile" gives True.
                HyperlinksToProcessChanged = False
            Else
                HyperlinksToProcessChanged = True
            End If

            ' Show is modeless, so this handler returns straight after the progress form appears.
            ProgressForm.btnClose.Enabled = False
            ProgressForm.Show()
            ProgressForm.Focus()
        Else
            ' Invalid input keeps the form open; ValidateForm has already shown the reason.
            DialogResult = DialogResult.None
        End If
    End Sub

    ''' <summary>
    ''' Runs its checks in order (scope, terms file, find and replace text, object-ID file, report
    ''' file) and returns False at the first failure after showing its message. Only reaching the
    ''' end returns True.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        ValidateForm = False
        If Not rdoProcessSelectedObjects.Checked And Not rdoProcessCurrentFolder.Checked And Not rdoProcessFromFile.Checked And Not rdoProcessEntireLibrary.Checked Then
            MsgBox("You must select at least on 'Sync from' field.", MsgBoxStyle.Exclamation, APP_NAME)
            Exit Function
        End If

        If chkFindAndReplaceFromFile.Checked Then
            If txtFindAndReplaceFromFile.Text = "" Then
                MsgBox("You must specify a file from which to read the find and replace terms from.", MsgBoxStyle.Exclamation, APP_NAME)
                Exit Function
            Else
                ' For the terms file only the parent folder must exist, whereas the object-ID file
                ' below must itself exist.
                If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtFindAndReplaceFromFile.Text)) Then
                    MsgBox("The file name from which to read the find and replace terms from is invalid.", MsgBoxStyle.Exclamation, APP_NAME)
                    Exit Function
                End If
            End If
        End If

        ' Exact match combined with a terms file is the only case in which the find and replace
        ' boxes may be left empty.
        If chkExactMatch.Checked And chkFindAndReplaceFromFile.Checked Then
            'do nothing as we will use just a simple string find and replace here
        Else
            If txtFindText.Text = "" Then
                MsgBox("You must enter the Find text.", MsgBoxStyle.Exclamation, APP_NAME)
                Exit Function
            End If

            ' Empty replace text is rejected too, so replacing a match with nothing cannot be set
            ' up from the text boxes.
            If txtReplaceText.Text = "" Then
                MsgBox("You must enter the Replace text.", MsgBoxStyle.Exclamation, APP_NAME)
                Exit Function
            End If
        End If

        If rdoProcessFromFile.Checked Then
            If txtProcessObjectFromFile.Text = "" Then
                MsgBox("You must specify a file from which to read the hyperlink object IDs from.", MsgBoxStyle.Exclamation, APP_NAME)
                Exit Function
            Else
                If Not My.Computer.FileSystem.FileExists(txtProcessObjectFromFile.Text) Then
                    MsgBox("The file name from which to read the hyplerlink object IDs from is invalid.", MsgBoxStyle.Exclamation, APP_NAME)
                    Exit Function
                End If
            End If
        End If

        If txtSaveToFile.Text = "" Then
            MsgBox("You must specify a file to which to save the report.", MsgBoxStyle.Exclamation, APP_NAME)
            Exit Function
        Else
            If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text)) Then
                MsgBox("Report file name is invalid.", MsgBoxStyle.Exclamation, APP_NAME)
                Exit Function
            Else 'check if file already exists
                If My.Computer.FileSystem.FileExists(txtSaveToFile.Text) Then
                    ' Answering No returns False without a further message, and btnOK_Click then
                    ' keeps the form open.
                    If MsgBox("Report file already exists. Overwrite?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, APP_NAME) = MsgBoxResult.No Then
                        Exit Function
                    End If
                End If
            End If
        End If

        ValidateForm = True


    End Function

    Private Sub frmBulkUpdateHyperlinks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoUpdate = False 'Initialize
        ' The update box always starts unticked regardless of earlier runs, so every real update
        ' needs it ticked again.
        chkUpdateTopics.Checked = False

        txtSaveToFile.Text = My.Settings.DefSaveToFile
        ' An empty or unknown stored value matches no case, so no radio is set here and
        ' ValidateForm blocks OK until one is chosen.
        Select Case My.Settings.DefProcessHyperlinkObjects
            Case "SelectedObjects"
                rdoProcessSelectedObjects.Checked = True
            Case "CurrentFolder"
                rdoProcessCurrentFolder.Checked = True
            Case "FromFile"
                rdoProcessFromFile.Checked = True
            ' Checking this radio here raises its CheckedChanged handler, so the long-run warning
            ' can appear while the form is loading.
            Case "EntireLibrary"
                rdoProcessEntireLibrary.Checked = True
        End Select

        'update public variable
        HyperlinksToProcessOnLoad = My.Settings.DefProcessHyperlinkObjects

        ' Setting these check boxes can raise their CheckedChanged handlers before the text fields
        ' below are loaded; the explicit calls at the end produce the final state.
        If My.Settings.DefUseRegEx Then
            chkUseRegEx.Checked = True
        Else
            chkUseRegEx.Checked = False
        End If
        If My.Settings.DefExactMatch Then
            chkExactMatch.Checked = True
        Else
            chkExactMatch.Checked = False
        End If
        If My.Settings.DefFindAndReplaceFromFile Then
            chkFindAndReplaceFromFile.Checked = True
        Else
            chkFindAndReplaceFromFile.Checked = False
        End If

        txtFindAndReplaceFromFile.Text = My.Settings.DefFindAndReplaceFromFileName
        txtProcessObjectFromFile.Text = My.Settings.DefProcessObjectFromFile
        txtFindText.Text = My.Settings.DefRegExFind
        txtReplaceText.Text = My.Settings.DefRegExRepalce
        txtTestInput.Text = My.Settings.DefRegExTestInput

        ' Run after every field is loaded, so enablement and the preview reflect the restored
        ' settings.
        SetFormFields()

        UpdateTestOutputFields()
    End Sub

    ''' <summary>
    ''' Public so other code can refresh the preview; it reads only the match options and text
    ''' boxes, never the terms file.
    ''' </summary>
    Public Sub UpdateTestOutputFields()


        If chkExactMatch.Checked Then

            ' Exact match compares the whole input, e.g. find "abc" matches input "abc" but not
            ' "xabc", and the output is then the full replace text.
            If txtFindText.Text = txtTestInput.Text Then
                txtTestOutput.Text = txtReplaceText.Text
            Else
                txtTestOutput.Text = "<no match>"
            End If

        Else 'not exactMatch. use regex or simple find and replace

            Dim findText As String
            Dim replaceText As String
            Dim hasMatch As Boolean

            If chkUseRegEx.Checked = True Then
                findText = txtFindText.Text
                replaceText = txtReplaceText.Text

                ' The output is shown only when GetRegExpResult sets hasMatch to True; otherwise
                ' "<no match>" is shown.
                Dim result = GetRegExpResult(True, txtTestInput.Text, findText, replaceText, hasMatch)

                If hasMatch = True Then
                    txtTestOutput.Text = result
                Else
                    txtTestOutput.Text = "<no match>"
                End If

            Else

                ' Empty find text is handled separately because String.Contains("") is always True
                ' and String.Replace throws on an empty search value.
                If txtFindText.Text <> "" Then
                    If txtTestInput.Text.Contains(txtFindText.Text) Then
                        ' Every occurrence is replaced, e.g. input "a-a", find "a", replace "b"
                        ' gives "b-b".
                        txtTestOutput.Text = txtTestInput.Text.Replace(txtFindText.Text, txtReplaceText.Text)
                    Else
                        txtTestOutput.Text = "<no match>"
                    End If
                Else
                    txtTestOutput.Text = "<no match>"
                End If

            End If

        End If

    End Sub

    Private Sub SetFormFields()
        'Set enabled / disabled status for various fields

        'Process From File
        If rdoProcessFromFile.Checked Then
            txtProcessObjectFromFile.Enabled = True
            btnProcessObjectFromFile.Enabled = True
        Else
            txtProcessObjectFromFile.Enabled = False
            btnProcessObjectFromFile.Enabled = False
        End If

        'Exact match
        'When this is checked there is no method to replace, exact is your replace
        'Also when checked you cannot use the replace dialog but a file can be selected for your replacement terms
        If chkExactMatch.Checked Then
            ' In exact mode the regex box is disabled but keeps its checked value, which is still
            ' saved; the preview ignores it because it tests exact match first.
            chkUseRegEx.Enabled = False
            chkFindAndReplaceFromFile.Enabled = True
            If chkFindAndReplaceFromFile.Checked Then
                txtFindAndReplaceFromFile.Enabled = True
                btnFindAndReplaceFromFile.Enabled = True
                ' With exact match and a terms file, the terms come from the file, so the single
                ' find and replace boxes are disabled.
                txtFindText.Enabled = False
                txtReplaceText.Enabled = False
            Else
                txtFindAndReplaceFromFile.Enabled = False
                btnFindAndReplaceFromFile.Enabled = False
                txtFindText.Enabled = True
                txtReplaceText.Enabled = True
            End If
        Else 'not exactMatch
            chkUseRegEx.Enabled = True
            ' Leaving exact mode disables the terms-file option but keeps its checked state, and
            ' ValidateForm still checks the terms path while the box is ticked.
            chkFindAndReplaceFromFile.Enabled = False
            txtFindAndReplaceFromFile.Enabled = False
            btnFindAndReplaceFromFile.Enabled = False
            txtFindText.Enabled = True
            txtReplaceText.Enabled = True
        End If


    End Sub


    Private Sub rdoProcessEntireLibrary_CheckedChanged(sender As Object, e As EventArgs) Handles rdoProcessEntireLibrary.CheckedChanged
        SetFormFields()

        ' CheckedChanged fires both when a radio becomes checked and when it becomes unchecked, so
        ' the warning is limited to the checked case.
        If rdoProcessEntireLibrary.Checked Then
            MsgBox("Processing all hyperlink objects in your library may take a very long time depending on how big your library is." & vbNewLine & vbNewLine & _
                   "For example, if you have 50,000 hyperlink objects it may take 30-60 minutes to process them all.", MsgBoxStyle.Exclamation, APP_NAME)
        End If
    End Sub

    Private Sub rdoProcessSelectedObjects_CheckedChanged(sender As Object, e As EventArgs) Handles rdoProcessSelectedObjects.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoProcessCurrentFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rdoProcessCurrentFolder.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoProcessFromFile_CheckedChanged(sender As Object, e As EventArgs) Handles rdoProcessFromFile.CheckedChanged
        SetFormFields()
    End Sub

    ''' <summary>
    ''' Exact match changes both the enabled controls and the preview logic, so both are refreshed.
    ''' </summary>
    Private Sub chkExactMatch_CheckedChanged(sender As Object, e As EventArgs) Handles chkExactMatch.CheckedChanged
        SetFormFields()
        UpdateTestOutputFields()
    End Sub

    Private Sub chkFindAndReplaceFromFile_CheckedChanged(sender As Object, e As EventArgs) Handles chkFindAndReplaceFromFile.CheckedChanged
        ' The preview does not read this box, so only enablement needs refreshing.
        SetFormFields()
    End Sub

    Private Sub txtFindText_TextChanged(sender As Object, e As EventArgs) Handles txtFindText.TextChanged
        UpdateTestOutputFields()
    End Sub

    Private Sub txtReplaceText_TextChanged(sender As Object, e As EventArgs) Handles txtReplaceText.TextChanged
        UpdateTestOutputFields()
    End Sub

    Private Sub chkUseRegEx_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseRegEx.CheckedChanged
        ' SetFormFields does not depend on the regex box, so only the preview is refreshed.
        UpdateTestOutputFields()
    End Sub

    Private Sub txtTestInput_TextChanged(sender As Object, e As EventArgs) Handles txtTestInput.TextChanged
        UpdateTestOutputFields()
    End Sub

    Private Sub btnProcessObjectFromFile_Click(sender As Object, e As EventArgs) Handles btnProcessObjectFromFile.Click
        ' Presetting FileName opens the dialog on the current path; the text box is updated only
        ' from dlgOpenFromFile_FileOk.
        dlgOpenFromFile.FileName = txtProcessObjectFromFile.Text
        dlgOpenFromFile.ShowDialog()
    End Sub

    Private Sub dlgOpen_FileOk(sender As Object, e As CancelEventArgs)

    End Sub


    Private Sub dlgOpenFromFile_FileOk(sender As Object, e As CancelEventArgs) Handles dlgOpenFromFile.FileOk
        ' FileOk fires only when the user confirms a file, so cancelling keeps the previous path.
        txtProcessObjectFromFile.Text = dlgOpenFromFile.FileName
    End Sub

    Private Sub btnFindAndReplaceFromFile_Click(sender As Object, e As EventArgs) Handles btnFindAndReplaceFromFile.Click
        ' Same pattern as the object-ID picker: the current path is preset, and the result is
        ' copied back only in the FileOk handler.
        dlgOpenFileReplaceTermsFile.FileName = txtFindAndReplaceFromFile.Text
        dlgOpenFileReplaceTermsFile.ShowDialog()
    End Sub

    Private Sub dlgOpenFileReplaceTermsFile_FileOk(sender As Object, e As CancelEventArgs) Handles dlgOpenFileReplaceTermsFile.FileOk
        txtFindAndReplaceFromFile.Text = dlgOpenFileReplaceTermsFile.FileName
    End Sub

End Class
