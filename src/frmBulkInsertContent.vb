''' <summary>
''' Collects the options for a bulk content insert into topic objects: which topics to process,
''' where to insert, whether to insert text or a topic by ID, the find text, the paragraph style and
''' a report file. Load restores every choice from My.Settings and trims the layout when LimitedMode
''' is set. Each option's CheckedChanged handler calls SetFormFields, which keeps the enabled states
''' consistent with the current selections. On OK, ValidateForm gates the save of all choices back
''' to My.Settings, a typed confirmation decides DoUpdate for the caller to read, and ProgressForm
''' is shown.
''' </summary>
Public Class frmBulkInsertContent

    ''' <summary>
    ''' Read only during Load and SetFormFields, so it has to be set before the form is shown; it
    ''' defaults to True, the reduced layout.
    ''' </summary>
    Public LimitedMode As Boolean = True
    ''' <summary>
    ''' Result read by the caller after OK: True only when the update box is checked and the user
    ''' typed the exact confirmation word.
    ''' </summary>
    Public DoUpdate As Boolean

    ''' <summary>
    ''' Paragraph style names keyed by integer ID; must be assigned before Load, which binds the
    ''' style dropdown to it and stores the selected key in settings.
    ''' </summary>
    Public FormParaStyles As Dictionary(Of Integer, String)
    Public FormCharStyles As Dictionary(Of Integer, String)

    Private Sub frmBulkInsertContent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If LimitedMode Then
            rdoProcessEntireLibrary.Enabled = False
            rdoPositionToInsert_FindAndInsertAfter.Visible = False
            rdoPositionToInsert_FindAndInsertBefore.Visible = False
            rdoPositionToInsert_FindAndReplace.Visible = False
            lblFindText.Visible = False
            txtFindText.Visible = False
            chkMatchCase.Visible = False
            ' Halves the group's height because the find controls it holds are hidden; CInt rounds
            ' half to even, so a height of 135 becomes 67.5 and then 68.
            grpPositionToInsert.Height = CInt(grpPositionToInsert.Height / 2)
            Me.Height = 540
            Me.Width = 620
            Me.MinimumSize = New System.Drawing.Size(620, 540)
        Else
            rdoProcessEntireLibrary.Enabled = True
            Me.Height = 669
            Me.Width = 621
            Me.MinimumSize = New System.Drawing.Size(620, 669)
        End If

        ' Reset on every load so a True left over from an earlier showing of the form cannot start
        ' an update, and the update box is never restored from settings, so each session starts in
        ' report-only mode.
        DoUpdate = False
        chkUpdateTopics.Checked = False

        txtSaveToFile.Text = My.Settings.DefSaveToFile

        ' An unrecognised or empty stored value checks none of these options, which ValidateForm
        ' later rejects.
        Select Case My.Settings.DefProcessTopicsObjects
            Case "SelectedObjects"
                rdoProcessSelectedObjects.Checked = True
            Case "CurrentFolder"
                rdoProcessCurrentFolder.Checked = True
            Case "FromFile"
                rdoProcessFromFile.Checked = True
            Case "EntireLibrary"
                rdoProcessEntireLibrary.Checked = True
        End Select

        ' Limited mode hides the find-based positions, so it restores none of them.
        Select Case My.Settings.DefProcessToipcsPositionToInsert
            Case "BeforeFirstPara"
                rdoPositionToInsert_BeforeFirstPara.Checked = True
            Case "AfterLastPara"
                rdoPositionToInsert_AfterLastPara.Checked = True
            Case "FindAndInsertAfter"
                rdoPositionToInsert_FindAndInsertAfter.Checked = Not LimitedMode
            Case "FindAndInsertBefore"
                rdoPositionToInsert_FindAndInsertBefore.Checked = Not LimitedMode
            Case "FindAndReplace"
                rdoPositionToInsert_FindAndReplace.Checked = Not LimitedMode
        End Select

        ' The stored Boolean picks between the two content options: True for literal text, False
        ' for a topic embedded by ID.
        If My.Settings.DefProcessTopicsContentToInsertText Then
            rdoContentToInsert_Text.Checked = True
        Else
            rdoContentToInsert_Embed.Checked = True
        End If

        If My.Settings.DefProcessTopicsMatchCase Then
            chkMatchCase.Checked = True
        Else
            chkMatchCase.Checked = False
        End If

        If My.Settings.DefProcessTopicsExactMatch Then
            chkMatchWholeWord.Checked = True
        Else
            chkMatchWholeWord.Checked = False
        End If

        txtProcessObjectFromFile.Text = My.Settings.DefProcessObjectFromFile

        txtFindText.Text = My.Settings.DefProcessToipcsFindText

        txtContentToInsert_Text.Text = My.Settings.DefProcessToipcsContentToInsertText

        txtContentToInsert_Embed.Text = My.Settings.DefProcessToipcsContentToInsertEmbed

        'set style dropdown list
        cmbNewParaStyle.DataSource = New BindingSource(FormParaStyles, Nothing)
        ' Binding through a BindingSource yields KeyValuePair items, so "Key" is the integer style
        ' ID and "Value" the shown name.
        cmbNewParaStyle.ValueMember = "Key"
        cmbNewParaStyle.DisplayMember = "Value"
        cmbNewParaStyle.SelectedValue = My.Settings.DefProcessToipcsUseParaStyle

        ' Run last so the enabled states follow the fully restored selections rather than the
        ' partial state seen by handlers firing during the restore.
        SetFormFields()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        dlgSave.FileName = txtSaveToFile.Text
        ' With an empty path the dialog gets no starting folder; otherwise it opens in the folder
        ' of the current report path.
        dlgSave.InitialDirectory = If(txtSaveToFile.Text = "", "", My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text))
        dlgSave.ShowDialog()
    End Sub

    Private Sub dlgSave_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk
        txtSaveToFile.Text = dlgSave.FileName
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' ValidateForm shows its own message for the first problem it finds, so only the outcome
        ' is checked here.
        If ValidateForm() = True Then

            'save text box to settings
            My.Settings.DefSaveToFile = txtSaveToFile.Text

            'save option selections to settings
            If rdoProcessSelectedObjects.Checked = True Then My.Settings.DefProcessTopicsObjects = "SelectedObjects"
            If rdoProcessCurrentFolder.Checked = True Then My.Settings.DefProcessTopicsObjects = "CurrentFolder"
            If rdoProcessFromFile.Checked = True Then My.Settings.DefProcessTopicsObjects = "FromFile"
            If rdoProcessEntireLibrary.Checked = True Then My.Settings.DefProcessTopicsObjects = "EntireLibrary"

            If rdoPositionToInsert_BeforeFirstPara.Checked = True Then My.Settings.DefProcessToipcsPositionToInsert = "BeforeFirstPara"
            If rdoPositionToInsert_AfterLastPara.Checked = True Then My.Settings.DefProcessToipcsPositionToInsert = "AfterLastPara"
            If rdoPositionToInsert_FindAndInsertAfter.Checked = True Then My.Settings.DefProcessToipcsPositionToInsert = "FindAndInsertAfter"
            If rdoPositionToInsert_FindAndInsertBefore.Checked = True Then My.Settings.DefProcessToipcsPositionToInsert = "FindAndInsertBefore"
            If rdoPositionToInsert_FindAndReplace.Checked = True Then My.Settings.DefProcessToipcsPositionToInsert = "FindAndReplace"

            If rdoContentToInsert_Text.Checked = True Then
                My.Settings.DefProcessTopicsContentToInsertText = True
            Else
                My.Settings.DefProcessTopicsContentToInsertText = False
            End If

            If chkMatchCase.Checked = True Then
                My.Settings.DefProcessTopicsMatchCase = True
            Else
                My.Settings.DefProcessTopicsMatchCase = False
            End If

            If chkMatchWholeWord.Checked = True Then
                My.Settings.DefProcessTopicsExactMatch = True
            Else
                My.Settings.DefProcessTopicsExactMatch = False
            End If

            'save text box to settings
            My.Settings.DefProcessObjectFromFile = txtProcessObjectFromFile.Text

            'save text box to settings
            My.Settings.DefProcessToipcsFindText = txtFindText.Text

            'save text box to settings
            My.Settings.DefProcessToipcsContentToInsertText = txtContentToInsert_Text.Text

            'save text box to settings
            My.Settings.DefProcessToipcsContentToInsertEmbed = txtContentToInsert_Embed.Text

            'save style selection to settings
            My.Settings.DefProcessToipcsUseParaStyle = CInt(cmbNewParaStyle.SelectedValue)


            'save the settings
            My.Settings.Save()

            ' The comparison is exact and case-sensitive, so "confirm", a blank entry or pressing
            ' Cancel in the InputBox all count as a refusal.
            If chkUpdateTopics.Checked = True Then

                'prompt to confirm running the report with updates stting specified
                If String.Equals(InputBox("Have you run the report first??" & vbNewLine & vbNewLine & "Enter 'CONFIRM' (in upper case) to start updating the topic objects.", "Confirm Update", ""), "CONFIRM", StringComparison.CurrentCulture) Then

                    'user confirmed update, so flag the fact that it needs to be performed later
                    DoUpdate = True

                Else

                    'notify user that no updates will be made since confirm was not validated
                    MsgBox("No topics updated.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)

                    'report will not be run with updates option specified so need to cancel dialog so form remins on screen
                    DoUpdate = False

                    ' Clearing the result stops the dialog from closing, so the user can change
                    ' the options; DoUpdate stays False.
                    Me.DialogResult = DialogResult.None
                    Return

                End If

            Else

                'notify user that no updates will be made because the check box to update was unchecked
                MsgBox("No topics will be updated - only the report will be generated.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, APP_NAME)


                'report will be run without the updates option
                DoUpdate = False

            End If

            'disable close button until processing is complete?
            ProgressForm.btnClose.Enabled = False

            'show progressform to user
            ProgressForm.Show()
            ' The progress form's close button is disabled before it is shown, keeping it open
            ' while the caller processes topics.
            ProgressForm.Focus()

        Else

            'validation failed, so need to cancel dialog so form remins on screen
            Me.DialogResult = DialogResult.None
            Return


        End If

    End Sub

    'validate form components
    Private Function ValidateForm() As Boolean

        ' Bracketed because Continue is a keyword; it starts False and becomes True only on the
        ' two successful report-file paths at the end.
        Dim [Continue] As Boolean = False

        'gather any information from the form
        If rdoProcessSelectedObjects.Checked = False And rdoProcessCurrentFolder.Checked = False And rdoProcessFromFile.Checked = False And rdoProcessEntireLibrary.Checked = False Then
            MsgBox("Select an option to specify which topics to process.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
        ElseIf rdoContentToInsert_Text.Checked = True AndAlso txtContentToInsert_Text.Text = "" Then
            MsgBox("You must enter the text to insert.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
        ElseIf rdoContentToInsert_Text.Checked = False AndAlso txtContentToInsert_Embed.Text = "" Then
            MsgBox("You must enter the ID of the topic to insert.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
        Else

            Dim topicid As Integer
            ' The parsed value is discarded; only the check counts, so "12a" or "" fails while
            ' "42" passes.
            If rdoContentToInsert_Text.Checked = False AndAlso Int32.TryParse(txtContentToInsert_Embed.Text, topicid) = False Then
                MsgBox("Topic ID to insert is not a number.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
                Return False
            End If

            If rdoProcessFromFile.Checked = True AndAlso txtProcessObjectFromFile.Text = "" Then
                MsgBox("You must specify a file from which to read the hyperlink object IDs from.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
            ElseIf rdoProcessFromFile.Checked = True AndAlso My.Computer.FileSystem.FileExists(txtProcessObjectFromFile.Text) = False Then
                MsgBox("The file name from which to read the hyplerlink object IDs from is invalid.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
            ElseIf rdoPositionToInsert_AfterLastPara.Checked = False And rdoPositionToInsert_BeforeFirstPara.Checked = False And rdoPositionToInsert_FindAndInsertAfter.Checked = False And rdoPositionToInsert_FindAndReplace.Checked = False And rdoPositionToInsert_FindAndInsertBefore.Checked = False Then
                MsgBox("Select an option to specify the position to insert the content.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
            ElseIf (rdoPositionToInsert_FindAndInsertAfter.Checked = True Or rdoPositionToInsert_FindAndReplace.Checked = True Or rdoPositionToInsert_FindAndInsertBefore.Checked = True) AndAlso (txtFindText.Text = "") Then
                MsgBox("Select the text to find in topics to position the content.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
            ElseIf Not (rdoPositionToInsert_FindAndInsertAfter.Checked = True Or rdoPositionToInsert_FindAndReplace.Checked = True Or rdoPositionToInsert_FindAndInsertBefore.Checked = True) AndAlso cmbNewParaStyle.Text = "" Then
                MsgBox("Select a style for the new paragarph.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
            Else

                ' Report file checks run only after every option above passes, and the parent
                ' folder has to exist already.
                If txtSaveToFile.Text = "" Then
                    MsgBox("You must specify a file to which to save the report.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
                ElseIf My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(txtSaveToFile.Text)) = False Then
                    MsgBox("Report file name is invalid.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
                ElseIf My.Computer.FileSystem.FileExists(txtSaveToFile.Text) = True Then
                    ' Any answer other than No, which only Yes can be with this button set,
                    ' accepts overwriting the existing report.
                    If MsgBox("Report file already exists. Overwrite?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, APP_NAME) <> MsgBoxResult.No Then
                        [Continue] = True
                    End If
                Else
                    [Continue] = True
                End If


            End If

        End If

        Return [Continue]

    End Function

    ''' <summary>
    ''' Derives every enabled state from the radio selections; safe to call repeatedly, and called
    ''' after each option change and once at the end of Load.
    ''' </summary>
    Private Sub SetFormFields()

        'set some enable/disabled states based on radio/option selections

        '****set available options on form
        'if adding content before 1st para or after last para, then the only valid option to select which topics to process is selected objsects, current folder or from file
        If rdoPositionToInsert_BeforeFirstPara.Checked = True Or rdoPositionToInsert_AfterLastPara.Checked = True Then

            'entire library option should not be selectable
            If rdoProcessEntireLibrary.Checked = True Then
                ' Moving the check away from entire library raises CheckedChanged on both radios,
                ' which calls this method again before the line below runs.
                rdoProcessSelectedObjects.Checked = True
            End If
            rdoProcessEntireLibrary.Enabled = False

        Else
            ' For find-based positions, entire library becomes available again, but only outside
            ' limited mode.
            rdoProcessEntireLibrary.Enabled = Not LimitedMode
        End If


        'disable "from file" text box unless write to/read from file button is selected
        If rdoProcessFromFile.Checked = True Then
            txtProcessObjectFromFile.Enabled = True
        Else
            txtProcessObjectFromFile.Enabled = False
        End If

        If rdoContentToInsert_Text.Checked = True Then
            txtContentToInsert_Text.Enabled = True
            txtContentToInsert_Embed.Enabled = False
        Else
            txtContentToInsert_Text.Enabled = False
            txtContentToInsert_Embed.Enabled = True
        End If

        ' Find text and match options apply only to the three find-based positions, while the
        ' new-paragraph style applies only to the other two, so the two groups are always enabled
        ' opposite to each other.
        If rdoPositionToInsert_FindAndReplace.Checked = True Or rdoPositionToInsert_FindAndInsertBefore.Checked = True Or rdoPositionToInsert_FindAndInsertAfter.Checked = True Then
            txtFindText.Enabled = True
            chkMatchCase.Enabled = True
            chkMatchWholeWord.Enabled = True
            cmbNewParaStyle.Enabled = False
        Else
            txtFindText.Enabled = False
            chkMatchCase.Enabled = False
            chkMatchWholeWord.Enabled = False
            cmbNewParaStyle.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Runs on both check and uncheck; the warning appears only when the option becomes checked,
    ''' including when Load restores it from settings.
    ''' </summary>
    Private Sub rdoProcessEntireLibrary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProcessEntireLibrary.CheckedChanged

        SetFormFields()

        If rdoProcessEntireLibrary.Checked Then
            'warn user that updating all topics in a library may take a very long time
            MsgBox("Processing all toipc objects in your library may take a very long time depending on how big your library is." & vbNewLine & vbNewLine & "For example, if you have 50,000 topic objects it may take 60-90 minutes to process them all.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, APP_NAME)
        End If

    End Sub

    ''' <summary>
    ''' Checking one radio in a group unchecks another, so SetFormFields usually runs twice per
    ''' click; the result is the same either way.
    ''' </summary>
    Private Sub rdoProcessSelectedObjects_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProcessSelectedObjects.CheckedChanged

        SetFormFields()

    End Sub

    Private Sub rdoProcessCurrentFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProcessCurrentFolder.CheckedChanged

        SetFormFields()

    End Sub

    Private Sub rdoProcessFromFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProcessFromFile.CheckedChanged

        SetFormFields()

    End Sub

    Private Sub chkMatchCase_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMatchCase.CheckedChanged

        SetFormFields()

    End Sub

    Private Sub chkFindAndReplaceFromFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        SetFormFields()

    End Sub

    Private Sub btnProcessObjectFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProcessObjectFromFile.Click
        ' Starts the open dialog at the path already typed; the chosen file is copied back only
        ' through the FileOk handler below.
        dlgOpenFromFile.FileName = txtProcessObjectFromFile.Text
        dlgOpenFromFile.ShowDialog()
    End Sub

    Private Sub dlgOpen_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Private Sub dlgOpenFromFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgOpenFromFile.FileOk
        txtProcessObjectFromFile.Text = dlgOpenFromFile.FileName
    End Sub

    ''' <summary>
    ''' Toggles which of the two content text boxes is editable; the other keeps its text, so both
    ''' are still saved to settings on OK.
    ''' </summary>
    Private Sub rdoContentInsertText_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoContentToInsert_Text.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoContentInsertEmbed_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoContentToInsert_Embed.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoPositionToInsert_BeforeFirstPara_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoPositionToInsert_BeforeFirstPara.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoPositionToInsert_AfterLastPara_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoPositionToInsert_AfterLastPara.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoPositionToInsert_FindAndReplace_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoPositionToInsert_FindAndReplace.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoPositionToInsert_FindAndInsertBefore_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoPositionToInsert_FindAndInsertBefore.CheckedChanged
        SetFormFields()
    End Sub

    Private Sub rdoPositionToInsert_FindAndInsertAfter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoPositionToInsert_FindAndInsertAfter.CheckedChanged
        SetFormFields()
    End Sub

    ''' <summary>
    ''' Logs the final size at debug level 2 when the form closes.
    ''' </summary>
    Private Sub frmBulkInsertContent_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
        WriteLogDebug(2, "Height: " & Me.Height)
        WriteLogDebug(2, "Width: " & Me.Width)
    End Sub
End Class
