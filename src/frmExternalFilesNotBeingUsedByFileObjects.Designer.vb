<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExternalFilesNotBeingUsedByFileObjects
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExternalFilesNotBeingUsedByFileObjects))
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.txtSaveToFile = New System.Windows.Forms.TextBox()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
    Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtGraphicsSubFolder = New System.Windows.Forms.TextBox()
    Me.txtLibraryPath = New System.Windows.Forms.TextBox()
    Me.GroupBox2.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox2
    '
    Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Controls.Add(Me.Button1)
    Me.GroupBox2.Controls.Add(Me.txtSaveToFile)
    Me.GroupBox2.Location = New System.Drawing.Point(11, 76)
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
    Me.btnCancel.Location = New System.Drawing.Point(506, 132)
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
    Me.btnOK.Location = New System.Drawing.Point(424, 132)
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
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(9, 21)
    Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(65, 13)
    Me.Label5.TabIndex = 39
    Me.Label5.Text = "Library path:"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(9, 45)
    Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(101, 13)
    Me.Label6.TabIndex = 41
    Me.Label6.Text = "Graphics sub folder:"
    '
    'txtGraphicsSubFolder
    '
    Me.txtGraphicsSubFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtGraphicsSubFolder.Location = New System.Drawing.Point(116, 45)
    Me.txtGraphicsSubFolder.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.txtGraphicsSubFolder.Name = "txtGraphicsSubFolder"
    Me.txtGraphicsSubFolder.Size = New System.Drawing.Size(391, 20)
    Me.txtGraphicsSubFolder.TabIndex = 42
    Me.txtGraphicsSubFolder.Text = "Graphics"
    '
    'txtLibraryPath
    '
    Me.txtLibraryPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtLibraryPath.Location = New System.Drawing.Point(116, 19)
    Me.txtLibraryPath.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.txtLibraryPath.Name = "txtLibraryPath"
    Me.txtLibraryPath.ReadOnly = True
    Me.txtLibraryPath.Size = New System.Drawing.Size(391, 20)
    Me.txtLibraryPath.TabIndex = 43
    '
    'frmExternalFilesNotBeingUsedByFileObjects
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(605, 181)
    Me.Controls.Add(Me.txtLibraryPath)
    Me.Controls.Add(Me.txtGraphicsSubFolder)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.GroupBox2)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(621, 220)
    Me.Name = "frmExternalFilesNotBeingUsedByFileObjects"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Check for External Files Not Being Used by File Objects"
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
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
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents txtGraphicsSubFolder As System.Windows.Forms.TextBox
  Friend WithEvents txtLibraryPath As System.Windows.Forms.TextBox
End Class
