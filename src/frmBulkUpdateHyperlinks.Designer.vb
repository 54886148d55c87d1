<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulkUpdateHyperlinks
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBulkUpdateHyperlinks))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtSaveToFile = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.rdoProcessSelectedObjects = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdoProcessCurrentFolder = New System.Windows.Forms.RadioButton()
        Me.rdoProcessFromFile = New System.Windows.Forms.RadioButton()
        Me.rdoProcessEntireLibrary = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtTestInput = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTestOutput = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnFindAndReplaceFromFile = New System.Windows.Forms.Button()
        Me.chkFindAndReplaceFromFile = New System.Windows.Forms.CheckBox()
        Me.txtFindAndReplaceFromFile = New System.Windows.Forms.TextBox()
        Me.chkUseRegEx = New System.Windows.Forms.CheckBox()
        Me.chkExactMatch = New System.Windows.Forms.CheckBox()
        Me.txtFindText = New System.Windows.Forms.TextBox()
        Me.txtReplaceText = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkUpdateTopics = New System.Windows.Forms.CheckBox()
        Me.btnProcessObjectFromFile = New System.Windows.Forms.Button()
        Me.txtProcessObjectFromFile = New System.Windows.Forms.TextBox()
        Me.dlgOpenFromFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgOpenFileReplaceTermsFile = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.txtSaveToFile)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(580, 50)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Save to File:"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(494, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Browse..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtSaveToFile
        '
        Me.txtSaveToFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaveToFile.Location = New System.Drawing.Point(95, 16)
        Me.txtSaveToFile.Name = "txtSaveToFile"
        Me.txtSaveToFile.Size = New System.Drawing.Size(393, 20)
        Me.txtSaveToFile.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(506, 531)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 81
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(424, 531)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 80
        Me.btnOK.Text = "&Go"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "csv"
        Me.dlgSave.Filter = "Comma Separated Values (*.csv)|*.csv|All files (*.*)|*.*"
        '
        'rdoProcessSelectedObjects
        '
        Me.rdoProcessSelectedObjects.AutoSize = True
        Me.rdoProcessSelectedObjects.Location = New System.Drawing.Point(33, 86)
        Me.rdoProcessSelectedObjects.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoProcessSelectedObjects.Name = "rdoProcessSelectedObjects"
        Me.rdoProcessSelectedObjects.Size = New System.Drawing.Size(104, 17)
        Me.rdoProcessSelectedObjects.TabIndex = 11
        Me.rdoProcessSelectedObjects.TabStop = True
        Me.rdoProcessSelectedObjects.Text = "Selected objects"
        Me.rdoProcessSelectedObjects.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 64)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Hyperlinks to process:"
        '
        'rdoProcessCurrentFolder
        '
        Me.rdoProcessCurrentFolder.AutoSize = True
        Me.rdoProcessCurrentFolder.Location = New System.Drawing.Point(33, 109)
        Me.rdoProcessCurrentFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoProcessCurrentFolder.Name = "rdoProcessCurrentFolder"
        Me.rdoProcessCurrentFolder.Size = New System.Drawing.Size(88, 17)
        Me.rdoProcessCurrentFolder.TabIndex = 12
        Me.rdoProcessCurrentFolder.TabStop = True
        Me.rdoProcessCurrentFolder.Text = "Current folder"
        Me.rdoProcessCurrentFolder.UseVisualStyleBackColor = True
        '
        'rdoProcessFromFile
        '
        Me.rdoProcessFromFile.AutoSize = True
        Me.rdoProcessFromFile.Location = New System.Drawing.Point(33, 132)
        Me.rdoProcessFromFile.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoProcessFromFile.Name = "rdoProcessFromFile"
        Me.rdoProcessFromFile.Size = New System.Drawing.Size(67, 17)
        Me.rdoProcessFromFile.TabIndex = 13
        Me.rdoProcessFromFile.TabStop = True
        Me.rdoProcessFromFile.Text = "From file:"
        Me.rdoProcessFromFile.UseVisualStyleBackColor = True
        '
        'rdoProcessEntireLibrary
        '
        Me.rdoProcessEntireLibrary.AutoSize = True
        Me.rdoProcessEntireLibrary.Location = New System.Drawing.Point(33, 154)
        Me.rdoProcessEntireLibrary.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoProcessEntireLibrary.Name = "rdoProcessEntireLibrary"
        Me.rdoProcessEntireLibrary.Size = New System.Drawing.Size(255, 17)
        Me.rdoProcessEntireLibrary.TabIndex = 16
        Me.rdoProcessEntireLibrary.TabStop = True
        Me.rdoProcessEntireLibrary.Text = "Entire library (this can take a very, very long time)"
        Me.rdoProcessEntireLibrary.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.btnFindAndReplaceFromFile)
        Me.GroupBox1.Controls.Add(Me.chkFindAndReplaceFromFile)
        Me.GroupBox1.Controls.Add(Me.txtFindAndReplaceFromFile)
        Me.GroupBox1.Controls.Add(Me.chkUseRegEx)
        Me.GroupBox1.Controls.Add(Me.chkExactMatch)
        Me.GroupBox1.Controls.Add(Me.txtFindText)
        Me.GroupBox1.Controls.Add(Me.txtReplaceText)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 187)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(578, 241)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Find and Replace URL Options"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txtTestInput)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtTestOutput)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 141)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(558, 89)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Test Find and Replace"
        '
        'txtTestInput
        '
        Me.txtTestInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTestInput.Location = New System.Drawing.Point(73, 21)
        Me.txtTestInput.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTestInput.Name = "txtTestInput"
        Me.txtTestInput.Size = New System.Drawing.Size(476, 20)
        Me.txtTestInput.TabIndex = 51
        Me.txtTestInput.Text = "My test (TAS)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 55)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Test output:"
        '
        'txtTestOutput
        '
        Me.txtTestOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTestOutput.Location = New System.Drawing.Point(73, 51)
        Me.txtTestOutput.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTestOutput.Name = "txtTestOutput"
        Me.txtTestOutput.ReadOnly = True
        Me.txtTestOutput.Size = New System.Drawing.Size(476, 20)
        Me.txtTestOutput.TabIndex = 999
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Test input:"
        '
        'btnFindAndReplaceFromFile
        '
        Me.btnFindAndReplaceFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFindAndReplaceFromFile.Location = New System.Drawing.Point(491, 68)
        Me.btnFindAndReplaceFromFile.Name = "btnFindAndReplaceFromFile"
        Me.btnFindAndReplaceFromFile.Size = New System.Drawing.Size(75, 23)
        Me.btnFindAndReplaceFromFile.TabIndex = 33
        Me.btnFindAndReplaceFromFile.Text = "Browse..."
        Me.btnFindAndReplaceFromFile.UseVisualStyleBackColor = True
        '
        'chkFindAndReplaceFromFile
        '
        Me.chkFindAndReplaceFromFile.AutoSize = True
        Me.chkFindAndReplaceFromFile.Location = New System.Drawing.Point(70, 74)
        Me.chkFindAndReplaceFromFile.Name = "chkFindAndReplaceFromFile"
        Me.chkFindAndReplaceFromFile.Size = New System.Drawing.Size(146, 17)
        Me.chkFindAndReplaceFromFile.TabIndex = 31
        Me.chkFindAndReplaceFromFile.Text = "Get terms from a CSV file:"
        Me.chkFindAndReplaceFromFile.UseVisualStyleBackColor = True
        '
        'txtFindAndReplaceFromFile
        '
        Me.txtFindAndReplaceFromFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFindAndReplaceFromFile.Location = New System.Drawing.Point(233, 71)
        Me.txtFindAndReplaceFromFile.Name = "txtFindAndReplaceFromFile"
        Me.txtFindAndReplaceFromFile.Size = New System.Drawing.Size(252, 20)
        Me.txtFindAndReplaceFromFile.TabIndex = 32
        '
        'chkUseRegEx
        '
        Me.chkUseRegEx.AutoSize = True
        Me.chkUseRegEx.Location = New System.Drawing.Point(70, 119)
        Me.chkUseRegEx.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseRegEx.Name = "chkUseRegEx"
        Me.chkUseRegEx.Size = New System.Drawing.Size(227, 17)
        Me.chkUseRegEx.TabIndex = 50
        Me.chkUseRegEx.Text = "Use regular expression for find and replace"
        Me.chkUseRegEx.UseVisualStyleBackColor = True
        '
        'chkExactMatch
        '
        Me.chkExactMatch.AutoSize = True
        Me.chkExactMatch.Location = New System.Drawing.Point(70, 97)
        Me.chkExactMatch.Name = "chkExactMatch"
        Me.chkExactMatch.Size = New System.Drawing.Size(85, 17)
        Me.chkExactMatch.TabIndex = 30
        Me.chkExactMatch.Text = "Exact match"
        Me.chkExactMatch.UseVisualStyleBackColor = True
        '
        'txtFindText
        '
        Me.txtFindText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFindText.Location = New System.Drawing.Point(70, 23)
        Me.txtFindText.Margin = New System.Windows.Forms.Padding(2)
        Me.txtFindText.Name = "txtFindText"
        Me.txtFindText.Size = New System.Drawing.Size(496, 20)
        Me.txtFindText.TabIndex = 40
        '
        'txtReplaceText
        '
        Me.txtReplaceText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReplaceText.Location = New System.Drawing.Point(70, 46)
        Me.txtReplaceText.Margin = New System.Windows.Forms.Padding(2)
        Me.txtReplaceText.Name = "txtReplaceText"
        Me.txtReplaceText.Size = New System.Drawing.Size(496, 20)
        Me.txtReplaceText.TabIndex = 41
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 48)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Replace:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 25)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Find:"
        '
        'chkUpdateTopics
        '
        Me.chkUpdateTopics.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUpdateTopics.AutoSize = True
        Me.chkUpdateTopics.Location = New System.Drawing.Point(358, 488)
        Me.chkUpdateTopics.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUpdateTopics.Name = "chkUpdateTopics"
        Me.chkUpdateTopics.Size = New System.Drawing.Size(222, 30)
        Me.chkUpdateTopics.TabIndex = 70
        Me.chkUpdateTopics.Text = "Yes, I really want to update the hyperlinks" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Leave blank to just run the report)"
        Me.chkUpdateTopics.UseVisualStyleBackColor = True
        '
        'btnProcessObjectFromFile
        '
        Me.btnProcessObjectFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcessObjectFromFile.Location = New System.Drawing.Point(504, 129)
        Me.btnProcessObjectFromFile.Name = "btnProcessObjectFromFile"
        Me.btnProcessObjectFromFile.Size = New System.Drawing.Size(75, 23)
        Me.btnProcessObjectFromFile.TabIndex = 15
        Me.btnProcessObjectFromFile.Text = "Browse..."
        Me.btnProcessObjectFromFile.UseVisualStyleBackColor = True
        '
        'txtProcessObjectFromFile
        '
        Me.txtProcessObjectFromFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcessObjectFromFile.Location = New System.Drawing.Point(105, 129)
        Me.txtProcessObjectFromFile.Name = "txtProcessObjectFromFile"
        Me.txtProcessObjectFromFile.Size = New System.Drawing.Size(393, 20)
        Me.txtProcessObjectFromFile.TabIndex = 14
        '
        'dlgOpenFromFile
        '
        Me.dlgOpenFromFile.FileName = "Read Hyperlink Object IDs from File"
        Me.dlgOpenFromFile.Filter = "Text file|*.txt|All files|*.*"
        '
        'dlgOpenFileReplaceTermsFile
        '
        Me.dlgOpenFileReplaceTermsFile.FileName = "OpenFileDialog1"
        '
        'frmBulkUpdateHyperlinks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 580)
        Me.Controls.Add(Me.btnProcessObjectFromFile)
        Me.Controls.Add(Me.chkUpdateTopics)
        Me.Controls.Add(Me.txtProcessObjectFromFile)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.rdoProcessEntireLibrary)
        Me.Controls.Add(Me.rdoProcessFromFile)
        Me.Controls.Add(Me.rdoProcessCurrentFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdoProcessSelectedObjects)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(621, 619)
        Me.Name = "frmBulkUpdateHyperlinks"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bulk Update Hyperlinks"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtSaveToFile As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents rdoProcessSelectedObjects As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoProcessCurrentFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProcessFromFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProcessEntireLibrary As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents txtTestOutput As System.Windows.Forms.TextBox
    Friend WithEvents txtTestInput As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFindText As System.Windows.Forms.TextBox
    Friend WithEvents txtReplaceText As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkUpdateTopics As System.Windows.Forms.CheckBox
    Friend WithEvents btnFindAndReplaceFromFile As System.Windows.Forms.Button
    Friend WithEvents chkFindAndReplaceFromFile As System.Windows.Forms.CheckBox
    Friend WithEvents txtFindAndReplaceFromFile As System.Windows.Forms.TextBox
    Friend WithEvents chkExactMatch As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnProcessObjectFromFile As System.Windows.Forms.Button
    Friend WithEvents txtProcessObjectFromFile As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dlgOpenFromFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgOpenFileReplaceTermsFile As System.Windows.Forms.OpenFileDialog
End Class
