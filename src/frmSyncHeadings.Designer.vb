<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSyncHeadings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSyncHeadings))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtSaveToFile = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.rdoFromDesc = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.rdoFromPrint = New System.Windows.Forms.RadioButton
        Me.rdoFromHelp = New System.Windows.Forms.RadioButton
        Me.rdoFromWeb = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkToDesc = New System.Windows.Forms.CheckBox
        Me.chkToPrint = New System.Windows.Forms.CheckBox
        Me.chkToHelp = New System.Windows.Forms.CheckBox
        Me.chkToWeb = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkUseRegEx = New System.Windows.Forms.CheckBox
        Me.txtRegExTestOutput = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtRegExFind = New System.Windows.Forms.TextBox
        Me.txtRegExReplace = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtRegExTestInput = New System.Windows.Forms.TextBox
        Me.chkUpdateTopics = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPrefixText = New System.Windows.Forms.TextBox
        Me.txtSuffix = New System.Windows.Forms.TextBox
        Me.txtTestOutput = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkToTopicText = New System.Windows.Forms.CheckBox
        Me.rdoFromTopicText = New System.Windows.Forms.RadioButton
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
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
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "Browse..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtSaveToFile
        '
        Me.txtSaveToFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaveToFile.Location = New System.Drawing.Point(105, 16)
        Me.txtSaveToFile.Name = "txtSaveToFile"
        Me.txtSaveToFile.Size = New System.Drawing.Size(383, 20)
        Me.txtSaveToFile.TabIndex = 28
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(505, 545)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(423, 545)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 37
        Me.btnOK.Text = "&Go"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "csv"
        Me.dlgSave.Filter = "Comma Separated Values (*.csv)|*.csv|All files (*.*)|*.*"
        '
        'dlgOpen
        '
        Me.dlgOpen.FileName = "AuthorIT Objects.xml"
        Me.dlgOpen.Filter = "AuthorIT XML (*.xml)|*.xml|All files (*.*)|*.*"
        '
        'rdoFromDesc
        '
        Me.rdoFromDesc.AutoSize = True
        Me.rdoFromDesc.Location = New System.Drawing.Point(33, 86)
        Me.rdoFromDesc.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoFromDesc.Name = "rdoFromDesc"
        Me.rdoFromDesc.Size = New System.Drawing.Size(78, 17)
        Me.rdoFromDesc.TabIndex = 39
        Me.rdoFromDesc.TabStop = True
        Me.rdoFromDesc.Text = "Description"
        Me.rdoFromDesc.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 64)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Sync from:"
        '
        'rdoFromPrint
        '
        Me.rdoFromPrint.AutoSize = True
        Me.rdoFromPrint.Location = New System.Drawing.Point(33, 109)
        Me.rdoFromPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoFromPrint.Name = "rdoFromPrint"
        Me.rdoFromPrint.Size = New System.Drawing.Size(87, 17)
        Me.rdoFromPrint.TabIndex = 41
        Me.rdoFromPrint.TabStop = True
        Me.rdoFromPrint.Text = "Print heading"
        Me.rdoFromPrint.UseVisualStyleBackColor = True
        '
        'rdoFromHelp
        '
        Me.rdoFromHelp.AutoSize = True
        Me.rdoFromHelp.Location = New System.Drawing.Point(33, 132)
        Me.rdoFromHelp.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoFromHelp.Name = "rdoFromHelp"
        Me.rdoFromHelp.Size = New System.Drawing.Size(88, 17)
        Me.rdoFromHelp.TabIndex = 42
        Me.rdoFromHelp.TabStop = True
        Me.rdoFromHelp.Text = "Help heading"
        Me.rdoFromHelp.UseVisualStyleBackColor = True
        '
        'rdoFromWeb
        '
        Me.rdoFromWeb.AutoSize = True
        Me.rdoFromWeb.Location = New System.Drawing.Point(33, 154)
        Me.rdoFromWeb.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoFromWeb.Name = "rdoFromWeb"
        Me.rdoFromWeb.Size = New System.Drawing.Size(89, 17)
        Me.rdoFromWeb.TabIndex = 43
        Me.rdoFromWeb.TabStop = True
        Me.rdoFromWeb.Text = "Web heading"
        Me.rdoFromWeb.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 64)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Sync to:"
        '
        'chkToDesc
        '
        Me.chkToDesc.AutoSize = True
        Me.chkToDesc.Location = New System.Drawing.Point(190, 86)
        Me.chkToDesc.Margin = New System.Windows.Forms.Padding(2)
        Me.chkToDesc.Name = "chkToDesc"
        Me.chkToDesc.Size = New System.Drawing.Size(79, 17)
        Me.chkToDesc.TabIndex = 45
        Me.chkToDesc.Text = "Description"
        Me.chkToDesc.UseVisualStyleBackColor = True
        '
        'chkToPrint
        '
        Me.chkToPrint.AutoSize = True
        Me.chkToPrint.Location = New System.Drawing.Point(190, 109)
        Me.chkToPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.chkToPrint.Name = "chkToPrint"
        Me.chkToPrint.Size = New System.Drawing.Size(88, 17)
        Me.chkToPrint.TabIndex = 46
        Me.chkToPrint.Text = "Print heading"
        Me.chkToPrint.UseVisualStyleBackColor = True
        '
        'chkToHelp
        '
        Me.chkToHelp.AutoSize = True
        Me.chkToHelp.Location = New System.Drawing.Point(190, 132)
        Me.chkToHelp.Margin = New System.Windows.Forms.Padding(2)
        Me.chkToHelp.Name = "chkToHelp"
        Me.chkToHelp.Size = New System.Drawing.Size(89, 17)
        Me.chkToHelp.TabIndex = 47
        Me.chkToHelp.Text = "Help heading"
        Me.chkToHelp.UseVisualStyleBackColor = True
        '
        'chkToWeb
        '
        Me.chkToWeb.AutoSize = True
        Me.chkToWeb.Location = New System.Drawing.Point(190, 154)
        Me.chkToWeb.Margin = New System.Windows.Forms.Padding(2)
        Me.chkToWeb.Name = "chkToWeb"
        Me.chkToWeb.Size = New System.Drawing.Size(90, 17)
        Me.chkToWeb.TabIndex = 48
        Me.chkToWeb.Text = "Web heading"
        Me.chkToWeb.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkUseRegEx)
        Me.GroupBox1.Controls.Add(Me.txtRegExTestOutput)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtRegExFind)
        Me.GroupBox1.Controls.Add(Me.txtRegExReplace)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 267)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(578, 99)
        Me.GroupBox1.TabIndex = 49
        Me.GroupBox1.TabStop = False
        '
        'chkUseRegEx
        '
        Me.chkUseRegEx.AutoSize = True
        Me.chkUseRegEx.Location = New System.Drawing.Point(13, 1)
        Me.chkUseRegEx.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseRegEx.Name = "chkUseRegEx"
        Me.chkUseRegEx.Size = New System.Drawing.Size(212, 17)
        Me.chkUseRegEx.TabIndex = 50
        Me.chkUseRegEx.Text = "Use regular expression find and replace"
        Me.chkUseRegEx.UseVisualStyleBackColor = True
        '
        'txtRegExTestOutput
        '
        Me.txtRegExTestOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegExTestOutput.Location = New System.Drawing.Point(78, 68)
        Me.txtRegExTestOutput.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRegExTestOutput.Name = "txtRegExTestOutput"
        Me.txtRegExTestOutput.ReadOnly = True
        Me.txtRegExTestOutput.Size = New System.Drawing.Size(492, 20)
        Me.txtRegExTestOutput.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 72)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Test output:"
        '
        'txtRegExFind
        '
        Me.txtRegExFind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegExFind.Location = New System.Drawing.Point(78, 23)
        Me.txtRegExFind.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRegExFind.Name = "txtRegExFind"
        Me.txtRegExFind.Size = New System.Drawing.Size(492, 20)
        Me.txtRegExFind.TabIndex = 3
        Me.txtRegExFind.Text = "(.*)\(TAS\)"
        '
        'txtRegExReplace
        '
        Me.txtRegExReplace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegExReplace.Location = New System.Drawing.Point(78, 46)
        Me.txtRegExReplace.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRegExReplace.Name = "txtRegExReplace"
        Me.txtRegExReplace.Size = New System.Drawing.Size(492, 20)
        Me.txtRegExReplace.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 48)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Replace:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 25)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Find:"
        '
        'txtRegExTestInput
        '
        Me.txtRegExTestInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegExTestInput.Location = New System.Drawing.Point(8, 17)
        Me.txtRegExTestInput.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRegExTestInput.Name = "txtRegExTestInput"
        Me.txtRegExTestInput.Size = New System.Drawing.Size(564, 20)
        Me.txtRegExTestInput.TabIndex = 6
        Me.txtRegExTestInput.Text = "My test (TAS)"
        '
        'chkUpdateTopics
        '
        Me.chkUpdateTopics.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUpdateTopics.AutoSize = True
        Me.chkUpdateTopics.Location = New System.Drawing.Point(372, 502)
        Me.chkUpdateTopics.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUpdateTopics.Name = "chkUpdateTopics"
        Me.chkUpdateTopics.Size = New System.Drawing.Size(207, 30)
        Me.chkUpdateTopics.TabIndex = 50
        Me.chkUpdateTopics.Text = "Yes, I really want to sync the headings" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Leave blank to just run the report)"
        Me.chkUpdateTopics.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 379)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Prefix:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(22, 405)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Suffix:"
        '
        'txtPrefixText
        '
        Me.txtPrefixText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrefixText.Location = New System.Drawing.Point(89, 379)
        Me.txtPrefixText.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPrefixText.Name = "txtPrefixText"
        Me.txtPrefixText.Size = New System.Drawing.Size(492, 20)
        Me.txtPrefixText.TabIndex = 51
        '
        'txtSuffix
        '
        Me.txtSuffix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuffix.Location = New System.Drawing.Point(89, 401)
        Me.txtSuffix.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(492, 20)
        Me.txtSuffix.TabIndex = 53
        '
        'txtTestOutput
        '
        Me.txtTestOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTestOutput.Location = New System.Drawing.Point(7, 21)
        Me.txtTestOutput.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTestOutput.Name = "txtTestOutput"
        Me.txtTestOutput.ReadOnly = True
        Me.txtTestOutput.Size = New System.Drawing.Size(562, 20)
        Me.txtTestOutput.TabIndex = 55
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.txtRegExTestInput)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 211)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox3.Size = New System.Drawing.Size(580, 50)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Test Input:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.txtTestOutput)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 439)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Size = New System.Drawing.Size(578, 52)
        Me.GroupBox4.TabIndex = 57
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Test Output:"
        '
        'chkToTopicText
        '
        Me.chkToTopicText.AutoSize = True
        Me.chkToTopicText.Location = New System.Drawing.Point(190, 176)
        Me.chkToTopicText.Name = "chkToTopicText"
        Me.chkToTopicText.Size = New System.Drawing.Size(123, 17)
        Me.chkToTopicText.TabIndex = 58
        Me.chkToTopicText.Text = "Topic first paragraph"
        Me.chkToTopicText.UseVisualStyleBackColor = True
        '
        'rdoFromTopicText
        '
        Me.rdoFromTopicText.AutoSize = True
        Me.rdoFromTopicText.Location = New System.Drawing.Point(33, 175)
        Me.rdoFromTopicText.Margin = New System.Windows.Forms.Padding(2)
        Me.rdoFromTopicText.Name = "rdoFromTopicText"
        Me.rdoFromTopicText.Size = New System.Drawing.Size(122, 17)
        Me.rdoFromTopicText.TabIndex = 59
        Me.rdoFromTopicText.TabStop = True
        Me.rdoFromTopicText.Text = "Topic first paragraph"
        Me.rdoFromTopicText.UseVisualStyleBackColor = True
        '
        'frmSyncHeadings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 580)
        Me.Controls.Add(Me.rdoFromTopicText)
        Me.Controls.Add(Me.chkToTopicText)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.txtSuffix)
        Me.Controls.Add(Me.txtPrefixText)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.chkUpdateTopics)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkToWeb)
        Me.Controls.Add(Me.chkToHelp)
        Me.Controls.Add(Me.chkToPrint)
        Me.Controls.Add(Me.chkToDesc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rdoFromWeb)
        Me.Controls.Add(Me.rdoFromHelp)
        Me.Controls.Add(Me.rdoFromPrint)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdoFromDesc)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(621, 619)
        Me.Name = "frmSyncHeadings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sync Headings"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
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
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rdoFromDesc As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoFromPrint As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFromHelp As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFromWeb As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkToDesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkToPrint As System.Windows.Forms.CheckBox
    Friend WithEvents chkToHelp As System.Windows.Forms.CheckBox
    Friend WithEvents chkToWeb As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseRegEx As System.Windows.Forms.CheckBox
    Friend WithEvents txtRegExTestOutput As System.Windows.Forms.TextBox
    Friend WithEvents txtRegExTestInput As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRegExFind As System.Windows.Forms.TextBox
    Friend WithEvents txtRegExReplace As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkUpdateTopics As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPrefixText As System.Windows.Forms.TextBox
    Friend WithEvents txtSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtTestOutput As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkToTopicText As System.Windows.Forms.CheckBox
    Friend WithEvents rdoFromTopicText As System.Windows.Forms.RadioButton
End Class
