''' <summary>
''' A dialog that collects the settings for copying one topic heading field into others, previews
''' the resulting heading, and starts either a report-only run or a real update. Load fills the
''' controls from My.Settings. Editing the source radios, regex and prefix/suffix boxes keeps the
''' preview outputs current through UpdateTestOutputFields. OK runs ValidateForm, writes every
''' choice back to My.Settings, sets DoUpdate from a typed confirmation and shows ProgressForm. The
''' FirstTopic* fields supply sample text for the selected source, and TestInputFieldChanged stops
''' that sample from replacing text the user has focused.
''' </summary>
Public Class frmSyncHeadings

    ''' <summary>
    ''' True only after the user types CONFIRM on OK; every other path through btnOK_Click or Load
    ''' leaves it False.
    ''' </summary>
    Public DoUpdate As Boolean
    Public ReportHasRun As Boolean

    Public FirstTopicDesc As String
    Public FirstTopicPrintHeading As String
    Public FirstTopicHelpHeading As String
    Public FirstTopicWebHeading As String

    ''' <summary>
    ''' Set once the test input box gets focus, even without typing; after that SetSyncToCheckBoxes
    ''' stops overwriting the test input.
    ''' </summary>
    Public TestInputFieldChanged As Boolean


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dlgSave.FileName = txtSaveToFile.Text
        dlgSave.ShowDialog()
    End Sub
    Private Sub dlgSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk
        txtSaveToFile.Text = dlgSave.FileName
    End Sub


    ''' <summary>
    ''' Settings are saved before the confirmation prompt, so a declined confirmation still keeps
    ''' the chosen options for next time.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ValidateForm() = True Then
            My.Settings.DefSaveToFile = txtSaveToFile.Text

            ' If no listed radio is checked (for example the topic-text option), DefSyncFrom keeps
            ' its previous value.
            If rdoFromDesc.Checked Then
                My.Settings.DefSyncFrom = "Description"
            End If
            If rdoFromPrint.Checked Then
                My.Settings.DefSyncFrom = "Print"
            End If
            If rdoFromHelp.Checked Then
                My.Settings.DefSyncFrom = "Help"
            End If
            If rdoFromWeb.Checked Then
                My.Settings.DefSyncFrom = "Web"
            End If

            If chkToDesc.Checked Then
                My.Settings.DefSyncToDesc = True
            Else
                My.Settings.DefSyncToDesc = False
            End If
            If chkToPrint.Checked Then
                My.Settings.DefSyncToPrint = True
            Else
                My.Settings.DefSyncToPrint = False
            End If
            If chkToHelp.Checked Then
                My.Settings.DefSyncToHelp = True
            Else
                My.Settings.DefSyncToHelp = False
            End If
            If chkToWeb.Checked Then
                My.Settings.DefSyncToWeb = True
            Else
                My.Settings.DefSyncToWeb = False
            End If

            If chkUseRegEx.Checked Then
                My.Settings.DefUseRegEx = True
            Else
                My.Settings.DefUseRegEx = False
            End If
            My.Settings.DefRegExFind = txtRegExFind.Text
            My.Settings.DefRegExRepalce = txtRegExReplace.Text
            My.Settings.DefRegExTestInput = txtRegExTestInput.Text
            My.Settings.DefPrefixText = txtPrefixText.Text
            My.Settings.DefSuffixText = txtSuffix.Text
            My.Settings.Save()

            If chkUpdateTopics.Checked = True Then
                ' The comparison is exact and case-sensitive, so "confirm" or a cancelled InputBox
                ' (empty string) both count as a refusal.
                Dim Result As String = InputBox("Have you run the report first??" & vbCrLf & vbCrLf & "Enter 'CONFIRM' (in upper case) to start sync.", "Confirm Heading Sync")
                If Result = "CONFIRM" Then
                    DoUpdate = True
                Else
                    MsgBox("No topics updated.", vbInformation, APP_NAME)
                    DoUpdate = False
                    ' Resetting DialogResult to None stops a modal dialog from closing, so the
                    ' user stays on the form.
                    Me.DialogResult = Windows.Forms.DialogResult.None
                    Exit Sub
                End If
            Else
                MsgBox("No topics will be updated - only the report will be generated.", vbInformation, APP_NAME)
                DoUpdate = False
            End If
            ' ProgressForm opens with its close button disabled.
            ProgressForm.btnClose.Enabled = False
            ProgressForm.Show()
            ProgressForm.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.None

        End If
    End Sub
    ''' <summary>
    ''' Returns False unless a branch sets it; checks run in order and only the first failure is
    ''' reported. The empty-name test precedes the parent-folder test, so GetParentPath never sees
    ''' an empty string. Example: "C:\out\r.txt" passes only if "C:\out" exists; if r.txt already
    ''' exists, any answer but No accepts.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        ValidateForm = False
        If chkToDesc.Checked = False And chkToPrint.Checked = False And chkToHelp.Checked = False And chkToWeb.Checked = False And chkToTopicText.Checked = False Then
            MsgBox("You must select at least on 'Sync to' field.", vbExclamation, APP_NAME)
        ElseIf rdoFromDesc.Checked = False And rdoFromPrint.Checked = False And rdoFromHelp.Checked = False And rdoFromWeb.Checked = False And rdoFromTopicText.Checked = False Then
            MsgBox("You must select at least on 'Sync from' field.", vbExclamation, APP_NAME)
        ElseIf txtSaveToFile.Text = "" Then
            MsgBox("You must specify a file to which to save the report.", vbExclamation, APP_NAME)
        ElseIf My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text)) = False Then
            MsgBox("Report file name is invalid.", vbExclamation, APP_NAME)
        ElseIf My.Computer.FileSystem.FileExists(txtSaveToFile.Text) = False Then
            ValidateForm = True
        ElseIf MsgBox("Report file already exists. Overwrite?", vbYesNo + vbQuestion, APP_NAME) <> vbNo Then
            ValidateForm = True
        End If

    End Function

    Private Sub frmSyncHeadings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoUpdate = False
        TestInputFieldChanged = False
        chkUpdateTopics.Checked = False
        txtSaveToFile.Text = My.Settings.DefSaveToFile
        ' The topic-text source and target are shown only when this machine check succeeds; the
        ' target is cleared either way.
        If IsBrinevanPC() Then
            rdoFromTopicText.Visible = True
            chkToTopicText.Visible = True
        Else
            rdoFromTopicText.Visible = False
            chkToTopicText.Visible = False
        End If
        chkToTopicText.Checked = False
        ' Checking a radio raises its CheckedChanged handler, so SetSyncToCheckBoxes runs here: it
        ' clears the matching target box and, because TestInputFieldChanged is still False, fills
        ' the test input with that source's FirstTopic text. An unrecognised value checks no
        ' radio.
        Select Case My.Settings.DefSyncFrom
            Case "Description"
                rdoFromDesc.Checked = True
            Case "Print"
                rdoFromPrint.Checked = True
            Case "Help"
                rdoFromHelp.Checked = True
            Case "Web"
                rdoFromWeb.Checked = True
        End Select

        ' These run after the source radio is applied, so a saved target is re-checked even if
        ' SetSyncToCheckBoxes just cleared it. Each check only turns a box on, never off.
        If My.Settings.DefSyncToDesc Then
            chkToDesc.Checked = True
        End If
        If My.Settings.DefSyncToPrint Then
            chkToPrint.Checked = True
        End If
        If My.Settings.DefSyncToHelp Then
            chkToHelp.Checked = True
        End If
        If My.Settings.DefSyncToWeb Then
            chkToWeb.Checked = True
        End If

        If My.Settings.DefUseRegEx Then
            chkUseRegEx.Checked = True
        Else
            chkUseRegEx.Checked = False
        End If
        txtRegExFind.Text = My.Settings.DefRegExFind
        txtRegExReplace.Text = My.Settings.DefRegExRepalce
        ' Overwrites the sample text placed by SetSyncToCheckBoxes above. Each Text assignment
        ' here fires its TextChanged handler and refreshes the preview.
        txtRegExTestInput.Text = My.Settings.DefRegExTestInput
        txtPrefixText.Text = My.Settings.DefPrefixText
        txtSuffix.Text = My.Settings.DefSuffixText

        UpdateRegExFields()


    End Sub

    Private Sub txtReportHeadingCol1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub

    Private Sub rdoFromDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFromDesc.CheckedChanged
        SetSyncToCheckBoxes()
    End Sub
    ''' <summary>
    ''' Called from all four source radios; CheckedChanged fires for both the radio being unchecked
    ''' and the one being checked, so it reads the current state of all of them. The selected
    ''' source's target box is cleared so a field is not both source and target. With no listed
    ''' radio checked, NewText stays empty.
    ''' </summary>
    Private Sub SetSyncToCheckBoxes()
        Dim NewText As String = ""
        If rdoFromDesc.Checked Then
            chkToDesc.Checked = False
            NewText = FirstTopicDesc
        End If
        If rdoFromPrint.Checked Then
            chkToPrint.Checked = False
            NewText = FirstTopicPrintHeading
        End If
        If rdoFromHelp.Checked Then
            chkToHelp.Checked = False
            NewText = FirstTopicHelpHeading
        End If
        If rdoFromWeb.Checked Then
            chkToWeb.Checked = False
            NewText = FirstTopicWebHeading
        End If
        If TestInputFieldChanged = False Then
            txtRegExTestInput.Text = NewText
        End If

    End Sub
    Private Sub rdoFromPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFromPrint.CheckedChanged
        SetSyncToCheckBoxes()
    End Sub

    Private Sub rdoFromHelp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFromHelp.CheckedChanged
        SetSyncToCheckBoxes()
    End Sub
    Private Sub rdoFromWeb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFromWeb.CheckedChanged
        SetSyncToCheckBoxes()
    End Sub

    ''' <summary>
    ''' Enables the regex boxes first, then rebuilds the preview so it reflects the new checkbox
    ''' state.
    ''' </summary>
    Private Sub chkUseRegEx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRegEx.CheckedChanged
        UpdateRegExFields()
        UpdateTestOutputFields()
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegExFind.TextChanged
        UpdateTestOutputFields()
    End Sub
    Private Sub txtReplace_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegExReplace.TextChanged
        UpdateTestOutputFields()
    End Sub
    Private Sub txtRegExTestInput_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegExTestInput.GotFocus
        TestInputFieldChanged = True
    End Sub
    Private Sub txtTestInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRegExTestInput.TextChanged
        UpdateTestOutputFields()
    End Sub
    ''' <summary>
    ''' The regex output box always gets GetRegExpResult with True as its first argument, whatever
    ''' the checkbox says. The final heading box uses GetNewHeading, passing the checkbox and the
    ''' prefix and suffix. MatchFound is filled but not read.
    ''' </summary>
    Public Sub UpdateTestOutputFields()
        Dim RegExFind As String = txtRegExFind.Text
        Dim RegExReplace As String = txtRegExReplace.Text
        Dim MatchFound As Boolean
        txtRegExTestOutput.Text = GetRegExpResult(True, txtRegExTestInput.Text, RegExFind, RegExReplace, MatchFound)
        txtTestOutput.Text = GetNewHeading(chkUseRegEx.Checked, txtRegExTestInput.Text, RegExFind, RegExReplace, txtPrefixText.Text, txtSuffix.Text)
    End Sub
    ''' <summary>
    ''' Only the find, replace and regex-output boxes follow the checkbox; the test input and final
    ''' output stay enabled so the prefix/suffix preview still works without a regex.
    ''' </summary>
    Public Sub UpdateRegExFields()
        If chkUseRegEx.Checked = True Then
            txtRegExFind.Enabled = True
            txtRegExReplace.Enabled = True
            txtRegExTestOutput.Enabled = True
        Else
            txtRegExFind.Enabled = False
            txtRegExReplace.Enabled = False
            txtRegExTestOutput.Enabled = False
        End If
    End Sub

    Private Sub txtPrefixText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPrefixText.TextChanged
        UpdateTestOutputFields()
    End Sub

    Private Sub txtSuffix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuffix.TextChanged
        UpdateTestOutputFields()
    End Sub
End Class
