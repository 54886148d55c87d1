<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBulkInsertContent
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBulkInsertContent))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtSaveToFile = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.rdoProcessSelectedObjects = New System.Windows.Forms.RadioButton()
        Me.rdoProcessCurrentFolder = New System.Windows.Forms.RadioButton()
        Me.rdoProcessFromFile = New System.Windows.Forms.RadioButton()
        Me.rdoProcessEntireLibrary = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtContentToInsert_Embed = New System.Windows.Forms.TextBox()
        Me.rdoContentToInsert_Embed = New System.Windows.Forms.RadioButton()
        Me.rdoContentToInsert_Text = New System.Windows.Forms.RadioButton()
        Me.txtContentToInsert_Text = New System.Windows.Forms.TextBox()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.txtFindText = New System.Windows.Forms.TextBox()
        Me.lblFindText = New System.Windows.Forms.Label()
        Me.chkUpdateTopics = New System.Windows.Forms.CheckBox()
        Me.btnProcessObjectFromFile = New System.Windows.Forms.Button()
        Me.txtProcessObjectFromFile = New System.Windows.Forms.TextBox()
        Me.dlgOpenFromFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgOpenFileReplaceTermsFile = New System.Windows.Forms.OpenFileDialog()
        Me.grpPositionToInsert = New System.Windows.Forms.GroupBox()
        Me.chkMatchWholeWord = New System.Windows.Forms.CheckBox()
        Me.cmbNewParaStyle = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdoPositionToInsert_FindAndInsertAfter = New System.Windows.Forms.RadioButton()
        Me.rdoPositionToInsert_FindAndInsertBefore = New System.Windows.Forms.RadioButton()
        Me.rdoPositionToInsert_FindAndReplace = New System.Windows.Forms.RadioButton()
        Me.rdoPositionToInsert_AfterLastPara = New System.Windows.Forms.RadioButton()
        Me.rdoPositionToInsert_BeforeFirstPara = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpPositionToInsert.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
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
        Me.txtSaveToFile.Location = New System.Drawing.Point(120, 16)
        Me.txtSaveToFile.Name = "txtSaveToFile"
        Me.txtSaveToFile.Size = New System.Drawing.Size(368, 20)
        Me.txtSaveToFile.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(506, 641)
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
        Me.btnOK.Location = New System.Drawing.Point(424, 641)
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
        Me.rdoProcessSelectedObjects.Location = New System.Drawing.Point(9, 18)
        Me.rdoProcessSelectedObjects.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoProcessSelectedObjects.Name = "rdoProcessSelectedObjects"
        Me.rdoProcessSelectedObjects.Size = New System.Drawing.Size(104, 17)
        Me.rdoProcessSelectedObjects.TabIndex = 11
        Me.rdoProcessSelectedObjects.TabStop = True
        Me.rdoProcessSelectedObjects.Text = "Selected objects"
        Me.rdoProcessSelectedObjects.UseVisualStyleBackColor = True
        '
        'rdoProcessCurrentFolder
        '
        Me.rdoProcessCurrentFolder.AutoSize = True
        Me.rdoProcessCurrentFolder.Location = New System.Drawing.Point(9, 41)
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
        Me.rdoProcessFromFile.Location = New System.Drawing.Point(9, 64)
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
        Me.rdoProcessEntireLibrary.Location = New System.Drawing.Point(9, 86)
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
        Me.GroupBox1.Controls.Add(Me.txtContentToInsert_Embed)
        Me.GroupBox1.Controls.Add(Me.rdoContentToInsert_Embed)
        Me.GroupBox1.Controls.Add(Me.rdoContentToInsert_Text)
        Me.GroupBox1.Controls.Add(Me.txtContentToInsert_Text)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 187)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(578, 74)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Content to insert"
        '
        'txtContentToInsert_Embed
        '
        Me.txtContentToInsert_Embed.Location = New System.Drawing.Point(120, 44)
        Me.txtContentToInsert_Embed.Name = "txtContentToInsert_Embed"
        Me.txtContentToInsert_Embed.Size = New System.Drawing.Size(92, 20)
        Me.txtContentToInsert_Embed.TabIndex = 59
        '
        'rdoContentToInsert_Embed
        '
        Me.rdoContentToInsert_Embed.AutoSize = True
        Me.rdoContentToInsert_Embed.Location = New System.Drawing.Point(9, 45)
        Me.rdoContentToInsert_Embed.Name = "rdoContentToInsert_Embed"
        Me.rdoContentToInsert_Embed.Size = New System.Drawing.Size(105, 17)
        Me.rdoContentToInsert_Embed.TabIndex = 58
        Me.rdoContentToInsert_Embed.TabStop = True
        Me.rdoContentToInsert_Embed.Text = "Embedded topic:"
        Me.rdoContentToInsert_Embed.UseVisualStyleBackColor = True
        '
        'rdoContentToInsert_Text
        '
        Me.rdoContentToInsert_Text.AutoSize = True
        Me.rdoContentToInsert_Text.Location = New System.Drawing.Point(9, 18)
        Me.rdoContentToInsert_Text.Name = "rdoContentToInsert_Text"
        Me.rdoContentToInsert_Text.Size = New System.Drawing.Size(49, 17)
        Me.rdoContentToInsert_Text.TabIndex = 57
        Me.rdoContentToInsert_Text.TabStop = True
        Me.rdoContentToInsert_Text.Text = "Text:"
        Me.rdoContentToInsert_Text.UseVisualStyleBackColor = True
        '
        'txtContentToInsert_Text
        '
        Me.txtContentToInsert_Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtContentToInsert_Text.Location = New System.Drawing.Point(120, 17)
        Me.txtContentToInsert_Text.Margin = New System.Windows.Forms.Padding(2)
        Me.txtContentToInsert_Text.Name = "txtContentToInsert_Text"
        Me.txtContentToInsert_Text.Size = New System.Drawing.Size(449, 20)
        Me.txtContentToInsert_Text.TabIndex = 41
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.Location = New System.Drawing.Point(81, 203)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(82, 17)
        Me.chkMatchCase.TabIndex = 30
        Me.chkMatchCase.Text = "Match case"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'txtFindText
        '
        Me.txtFindText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFindText.Location = New System.Drawing.Point(80, 178)
        Me.txtFindText.Margin = New System.Windows.Forms.Padding(2)
        Me.txtFindText.Name = "txtFindText"
        Me.txtFindText.Size = New System.Drawing.Size(489, 20)
        Me.txtFindText.TabIndex = 40
        '
        'lblFindText
        '
        Me.lblFindText.AutoSize = True
        Me.lblFindText.Location = New System.Drawing.Point(26, 181)
        Me.lblFindText.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFindText.Name = "lblFindText"
        Me.lblFindText.Size = New System.Drawing.Size(50, 13)
        Me.lblFindText.TabIndex = 0
        Me.lblFindText.Text = "Find text:"
        '
        'chkUpdateTopics
        '
        Me.chkUpdateTopics.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUpdateTopics.AutoSize = True
        Me.chkUpdateTopics.Location = New System.Drawing.Point(377, 598)
        Me.chkUpdateTopics.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUpdateTopics.Name = "chkUpdateTopics"
        Me.chkUpdateTopics.Size = New System.Drawing.Size(203, 30)
        Me.chkUpdateTopics.TabIndex = 70
        Me.chkUpdateTopics.Text = "Yes, I really want to update the toipcs" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Leave blank to just run the report)"
        Me.chkUpdateTopics.UseVisualStyleBackColor = True
        '
        'btnProcessObjectFromFile
        '
        Me.btnProcessObjectFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcessObjectFromFile.Location = New System.Drawing.Point(494, 61)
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
        Me.txtProcessObjectFromFile.Location = New System.Drawing.Point(120, 61)
        Me.txtProcessObjectFromFile.Name = "txtProcessObjectFromFile"
        Me.txtProcessObjectFromFile.Size = New System.Drawing.Size(368, 20)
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
        'grpPositionToInsert
        '
        Me.grpPositionToInsert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPositionToInsert.Controls.Add(Me.chkMatchWholeWord)
        Me.grpPositionToInsert.Controls.Add(Me.cmbNewParaStyle)
        Me.grpPositionToInsert.Controls.Add(Me.Label1)
        Me.grpPositionToInsert.Controls.Add(Me.rdoPositionToInsert_FindAndInsertAfter)
        Me.grpPositionToInsert.Controls.Add(Me.rdoPositionToInsert_FindAndInsertBefore)
        Me.grpPositionToInsert.Controls.Add(Me.rdoPositionToInsert_FindAndReplace)
        Me.grpPositionToInsert.Controls.Add(Me.chkMatchCase)
        Me.grpPositionToInsert.Controls.Add(Me.rdoPositionToInsert_AfterLastPara)
        Me.grpPositionToInsert.Controls.Add(Me.rdoPositionToInsert_BeforeFirstPara)
        Me.grpPositionToInsert.Controls.Add(Me.lblFindText)
        Me.grpPositionToInsert.Controls.Add(Me.txtFindText)
        Me.grpPositionToInsert.Location = New System.Drawing.Point(10, 266)
        Me.grpPositionToInsert.Name = "grpPositionToInsert"
        Me.grpPositionToInsert.Size = New System.Drawing.Size(578, 255)
        Me.grpPositionToInsert.TabIndex = 82
        Me.grpPositionToInsert.TabStop = False
        Me.grpPositionToInsert.Text = "Position to insert"
        '
        'chkMatchWholeWord
        '
        Me.chkMatchWholeWord.AutoSize = True
        Me.chkMatchWholeWord.Location = New System.Drawing.Point(81, 226)
        Me.chkMatchWholeWord.Name = "chkMatchWholeWord"
        Me.chkMatchWholeWord.Size = New System.Drawing.Size(119, 17)
        Me.chkMatchWholeWord.TabIndex = 55
        Me.chkMatchWholeWord.Text = "Match Whole Word"
        Me.chkMatchWholeWord.UseVisualStyleBackColor = True
        '
        'cmbNewParaStyle
        '
        Me.cmbNewParaStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNewParaStyle.FormattingEnabled = True
        Me.cmbNewParaStyle.Location = New System.Drawing.Point(146, 20)
        Me.cmbNewParaStyle.Name = "cmbNewParaStyle"
        Me.cmbNewParaStyle.Size = New System.Drawing.Size(185, 21)
        Me.cmbNewParaStyle.TabIndex = 54
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Style for New Paragraph:"
        '
        'rdoPositionToInsert_FindAndInsertAfter
        '
        Me.rdoPositionToInsert_FindAndInsertAfter.AutoSize = True
        Me.rdoPositionToInsert_FindAndInsertAfter.Location = New System.Drawing.Point(9, 149)
        Me.rdoPositionToInsert_FindAndInsertAfter.Name = "rdoPositionToInsert_FindAndInsertAfter"
        Me.rdoPositionToInsert_FindAndInsertAfter.Size = New System.Drawing.Size(225, 17)
        Me.rdoPositionToInsert_FindAndInsertAfter.TabIndex = 52
        Me.rdoPositionToInsert_FindAndInsertAfter.TabStop = True
        Me.rdoPositionToInsert_FindAndInsertAfter.Text = "Find all occurrences of text and insert after"
        Me.rdoPositionToInsert_FindAndInsertAfter.UseVisualStyleBackColor = True
        '
        'rdoPositionToInsert_FindAndInsertBefore
        '
        Me.rdoPositionToInsert_FindAndInsertBefore.AutoSize = True
        Me.rdoPositionToInsert_FindAndInsertBefore.Location = New System.Drawing.Point(9, 126)
        Me.rdoPositionToInsert_FindAndInsertBefore.Name = "rdoPositionToInsert_FindAndInsertBefore"
        Me.rdoPositionToInsert_FindAndInsertBefore.Size = New System.Drawing.Size(234, 17)
        Me.rdoPositionToInsert_FindAndInsertBefore.TabIndex = 51
        Me.rdoPositionToInsert_FindAndInsertBefore.TabStop = True
        Me.rdoPositionToInsert_FindAndInsertBefore.Text = "Find all occurrences of text and insert before"
        Me.rdoPositionToInsert_FindAndInsertBefore.UseVisualStyleBackColor = True
        '
        'rdoPositionToInsert_FindAndReplace
        '
        Me.rdoPositionToInsert_FindAndReplace.AutoSize = True
        Me.rdoPositionToInsert_FindAndReplace.Location = New System.Drawing.Point(9, 103)
        Me.rdoPositionToInsert_FindAndReplace.Name = "rdoPositionToInsert_FindAndReplace"
        Me.rdoPositionToInsert_FindAndReplace.Size = New System.Drawing.Size(211, 17)
        Me.rdoPositionToInsert_FindAndReplace.TabIndex = 2
        Me.rdoPositionToInsert_FindAndReplace.TabStop = True
        Me.rdoPositionToInsert_FindAndReplace.Text = "Find all occurrences of text and replace"
        Me.rdoPositionToInsert_FindAndReplace.UseVisualStyleBackColor = True
        '
        'rdoPositionToInsert_AfterLastPara
        '
        Me.rdoPositionToInsert_AfterLastPara.AutoSize = True
        Me.rdoPositionToInsert_AfterLastPara.Location = New System.Drawing.Point(9, 80)
        Me.rdoPositionToInsert_AfterLastPara.Name = "rdoPositionToInsert_AfterLastPara"
        Me.rdoPositionToInsert_AfterLastPara.Size = New System.Drawing.Size(145, 17)
        Me.rdoPositionToInsert_AfterLastPara.TabIndex = 1
        Me.rdoPositionToInsert_AfterLastPara.TabStop = True
        Me.rdoPositionToInsert_AfterLastPara.Text = "Insert after last paragraph"
        Me.rdoPositionToInsert_AfterLastPara.UseVisualStyleBackColor = True
        '
        'rdoPositionToInsert_BeforeFirstPara
        '
        Me.rdoPositionToInsert_BeforeFirstPara.AutoSize = True
        Me.rdoPositionToInsert_BeforeFirstPara.Location = New System.Drawing.Point(9, 56)
        Me.rdoPositionToInsert_BeforeFirstPara.Name = "rdoPositionToInsert_BeforeFirstPara"
        Me.rdoPositionToInsert_BeforeFirstPara.Size = New System.Drawing.Size(154, 17)
        Me.rdoPositionToInsert_BeforeFirstPara.TabIndex = 0
        Me.rdoPositionToInsert_BeforeFirstPara.TabStop = True
        Me.rdoPositionToInsert_BeforeFirstPara.Text = "Insert before first paragraph"
        Me.rdoPositionToInsert_BeforeFirstPara.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.rdoProcessSelectedObjects)
        Me.GroupBox5.Controls.Add(Me.btnProcessObjectFromFile)
        Me.GroupBox5.Controls.Add(Me.rdoProcessCurrentFolder)
        Me.GroupBox5.Controls.Add(Me.rdoProcessFromFile)
        Me.GroupBox5.Controls.Add(Me.rdoProcessEntireLibrary)
        Me.GroupBox5.Controls.Add(Me.txtProcessObjectFromFile)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 67)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(580, 115)
        Me.GroupBox5.TabIndex = 83
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Topics to process"
        '
        'frmBulkInsertContent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 690)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.grpPositionToInsert)
        Me.Controls.Add(Me.chkUpdateTopics)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBulkInsertContent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bulk Insert Content"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpPositionToInsert.ResumeLayout(False)
        Me.grpPositionToInsert.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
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
    Friend WithEvents rdoProcessCurrentFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProcessFromFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProcessEntireLibrary As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFindText As System.Windows.Forms.TextBox
    Friend WithEvents txtContentToInsert_Text As System.Windows.Forms.TextBox
    Friend WithEvents lblFindText As System.Windows.Forms.Label
    Friend WithEvents chkUpdateTopics As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchCase As CheckBox
    Friend WithEvents btnProcessObjectFromFile As Button
    Friend WithEvents txtProcessObjectFromFile As TextBox
    Friend WithEvents dlgOpenFromFile As OpenFileDialog
    Friend WithEvents dlgOpenFileReplaceTermsFile As OpenFileDialog
    Friend WithEvents txtContentToInsert_Embed As TextBox
    Friend WithEvents rdoContentToInsert_Embed As RadioButton
    Friend WithEvents rdoContentToInsert_Text As RadioButton
    Friend WithEvents grpPositionToInsert As GroupBox
    Friend WithEvents rdoPositionToInsert_FindAndReplace As RadioButton
    Friend WithEvents rdoPositionToInsert_AfterLastPara As RadioButton
    Friend WithEvents rdoPositionToInsert_BeforeFirstPara As RadioButton
    Friend WithEvents rdoPositionToInsert_FindAndInsertAfter As RadioButton
    Friend WithEvents rdoPositionToInsert_FindAndInsertBefore As RadioButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents cmbNewParaStyle As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkMatchWholeWord As CheckBox
End Class
