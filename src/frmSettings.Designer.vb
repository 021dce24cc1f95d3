<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.Label = New System.Windows.Forms.Label()
        Me.txtTemplateLoc = New System.Windows.Forms.TextBox()
        Me.txtSaveLoc = New System.Windows.Forms.TextBox()
        Me.btnBrowse_TemplateLoc = New System.Windows.Forms.Button()
        Me.btnBrowse_SaveLoc = New System.Windows.Forms.Button()
        Me.txtThresh_Impact = New System.Windows.Forms.TextBox()
        Me.txtThresh_Risk = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.ProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateNewProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbProgressType = New TaskReview2024.BorderedComboBox()
        Me.cbCAMPercField = New TaskReview2024.BorderedComboBox()
        Me.cbEmptyNumberField = New TaskReview2024.BorderedComboBox()
        Me.cbEmptyTextField = New TaskReview2024.BorderedComboBox()
        Me.cbFloatField = New TaskReview2024.BorderedComboBox()
        Me.cbIPTField = New TaskReview2024.BorderedComboBox()
        Me.cbTargetField = New TaskReview2024.BorderedComboBox()
        Me.cbMSIDFIeld = New TaskReview2024.BorderedComboBox()
        Me.cbProfile = New TaskReview2024.BorderedComboBox()
        Me.lblLastSavedProfile = New System.Windows.Forms.Label()
        Me.mnuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Location = New System.Drawing.Point(12, 50)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(80, 13)
        Me.Label.TabIndex = 0
        Me.Label.Text = "Settings Profile:"
        '
        'txtTemplateLoc
        '
        Me.txtTemplateLoc.Location = New System.Drawing.Point(15, 101)
        Me.txtTemplateLoc.Name = "txtTemplateLoc"
        Me.txtTemplateLoc.Size = New System.Drawing.Size(302, 20)
        Me.txtTemplateLoc.TabIndex = 2
        '
        'txtSaveLoc
        '
        Me.txtSaveLoc.Location = New System.Drawing.Point(15, 146)
        Me.txtSaveLoc.Name = "txtSaveLoc"
        Me.txtSaveLoc.Size = New System.Drawing.Size(302, 20)
        Me.txtSaveLoc.TabIndex = 4
        '
        'btnBrowse_TemplateLoc
        '
        Me.btnBrowse_TemplateLoc.Location = New System.Drawing.Point(323, 100)
        Me.btnBrowse_TemplateLoc.Name = "btnBrowse_TemplateLoc"
        Me.btnBrowse_TemplateLoc.Size = New System.Drawing.Size(79, 22)
        Me.btnBrowse_TemplateLoc.TabIndex = 3
        Me.btnBrowse_TemplateLoc.Text = "Browse"
        Me.btnBrowse_TemplateLoc.UseVisualStyleBackColor = True
        '
        'btnBrowse_SaveLoc
        '
        Me.btnBrowse_SaveLoc.Location = New System.Drawing.Point(323, 145)
        Me.btnBrowse_SaveLoc.Name = "btnBrowse_SaveLoc"
        Me.btnBrowse_SaveLoc.Size = New System.Drawing.Size(79, 22)
        Me.btnBrowse_SaveLoc.TabIndex = 5
        Me.btnBrowse_SaveLoc.Text = "Browse"
        Me.btnBrowse_SaveLoc.UseVisualStyleBackColor = True
        '
        'txtThresh_Impact
        '
        Me.txtThresh_Impact.Location = New System.Drawing.Point(168, 394)
        Me.txtThresh_Impact.Name = "txtThresh_Impact"
        Me.txtThresh_Impact.Size = New System.Drawing.Size(101, 20)
        Me.txtThresh_Impact.TabIndex = 14
        '
        'txtThresh_Risk
        '
        Me.txtThresh_Risk.Location = New System.Drawing.Point(168, 420)
        Me.txtThresh_Risk.Name = "txtThresh_Risk"
        Me.txtThresh_Risk.Size = New System.Drawing.Size(101, 20)
        Me.txtThresh_Risk.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 181)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Major Milestones Field"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(148, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Milestones Template Location"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Save Location"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Milestone Target Date Field"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 235)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "IPT/Organization Field"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 262)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Calculated Float Field"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 289)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Hand-Off Field"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 316)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Empty Number Field"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 343)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(113, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "CAM % Complete Field"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 370)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Progress Method"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 397)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(137, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Milestone Impact Threshold"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 423)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Tasks at Risk Threshold"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Location = New System.Drawing.Point(135, 456)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(139, 34)
        Me.btnSaveSettings.TabIndex = 16
        Me.btnSaveSettings.Text = "Save and Close"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.ControlLight
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileToolStripMenuItem})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(417, 24)
        Me.mnuStrip.TabIndex = 29
        '
        'ProfileToolStripMenuItem
        '
        Me.ProfileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateNewProfileToolStripMenuItem, Me.SaveToolStripMenuItem, Me.RenameToolStripMenuItem, Me.ToolStripSeparator1, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator2, Me.OpenFolderToolStripMenuItem, Me.ConvertToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.ProfileToolStripMenuItem.Name = "ProfileToolStripMenuItem"
        Me.ProfileToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.ProfileToolStripMenuItem.Text = "Profile"
        '
        'CreateNewProfileToolStripMenuItem
        '
        Me.CreateNewProfileToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Create
        Me.CreateNewProfileToolStripMenuItem.Name = "CreateNewProfileToolStripMenuItem"
        Me.CreateNewProfileToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.CreateNewProfileToolStripMenuItem.Text = "Create New Profile"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Save
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Rename
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(222, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Delete
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(222, 6)
        '
        'OpenFolderToolStripMenuItem
        '
        Me.OpenFolderToolStripMenuItem.Image = My.Resources.Resources.IconFolder
        Me.OpenFolderToolStripMenuItem.Name = "OpenFolderToolStripMenuItem"
        Me.OpenFolderToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.OpenFolderToolStripMenuItem.Text = "Open File Location"
        '
        'ConvertToolStripMenuItem
        '
        Me.ConvertToolStripMenuItem.Image = My.Resources.Resources.IconSettingsConvert
        Me.ConvertToolStripMenuItem.Name = "ConvertToolStripMenuItem"
        Me.ConvertToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ConvertToolStripMenuItem.Text = "Import Prior Settings Profiles"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(222, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Exit
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'cbProgressType
        '
        Me.cbProgressType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProgressType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProgressType.FormattingEnabled = True
        Me.cbProgressType.Location = New System.Drawing.Point(168, 367)
        Me.cbProgressType.Name = "cbProgressType"
        Me.cbProgressType.Size = New System.Drawing.Size(234, 21)
        Me.cbProgressType.TabIndex = 13
        '
        'cbCAMPercField
        '
        Me.cbCAMPercField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCAMPercField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCAMPercField.FormattingEnabled = True
        Me.cbCAMPercField.Location = New System.Drawing.Point(168, 340)
        Me.cbCAMPercField.Name = "cbCAMPercField"
        Me.cbCAMPercField.Size = New System.Drawing.Size(234, 21)
        Me.cbCAMPercField.TabIndex = 12
        '
        'cbEmptyNumberField
        '
        Me.cbEmptyNumberField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEmptyNumberField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEmptyNumberField.FormattingEnabled = True
        Me.cbEmptyNumberField.Location = New System.Drawing.Point(168, 313)
        Me.cbEmptyNumberField.Name = "cbEmptyNumberField"
        Me.cbEmptyNumberField.Size = New System.Drawing.Size(234, 21)
        Me.cbEmptyNumberField.TabIndex = 11
        '
        'cbEmptyTextField
        '
        Me.cbEmptyTextField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEmptyTextField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEmptyTextField.FormattingEnabled = True
        Me.cbEmptyTextField.Location = New System.Drawing.Point(168, 286)
        Me.cbEmptyTextField.Name = "cbEmptyTextField"
        Me.cbEmptyTextField.Size = New System.Drawing.Size(234, 21)
        Me.cbEmptyTextField.TabIndex = 10
        '
        'cbFloatField
        '
        Me.cbFloatField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFloatField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFloatField.FormattingEnabled = True
        Me.cbFloatField.Location = New System.Drawing.Point(168, 259)
        Me.cbFloatField.Name = "cbFloatField"
        Me.cbFloatField.Size = New System.Drawing.Size(234, 21)
        Me.cbFloatField.TabIndex = 9
        '
        'cbIPTField
        '
        Me.cbIPTField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIPTField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbIPTField.FormattingEnabled = True
        Me.cbIPTField.Location = New System.Drawing.Point(168, 232)
        Me.cbIPTField.Name = "cbIPTField"
        Me.cbIPTField.Size = New System.Drawing.Size(234, 21)
        Me.cbIPTField.TabIndex = 8
        '
        'cbTargetField
        '
        Me.cbTargetField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTargetField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTargetField.FormattingEnabled = True
        Me.cbTargetField.Location = New System.Drawing.Point(168, 205)
        Me.cbTargetField.Name = "cbTargetField"
        Me.cbTargetField.Size = New System.Drawing.Size(234, 21)
        Me.cbTargetField.TabIndex = 7
        '
        'cbMSIDFIeld
        '
        Me.cbMSIDFIeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMSIDFIeld.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMSIDFIeld.FormattingEnabled = True
        Me.cbMSIDFIeld.Location = New System.Drawing.Point(168, 178)
        Me.cbMSIDFIeld.Name = "cbMSIDFIeld"
        Me.cbMSIDFIeld.Size = New System.Drawing.Size(234, 21)
        Me.cbMSIDFIeld.TabIndex = 6
        '
        'cbProfile
        '
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProfile.FormattingEnabled = True
        Me.cbProfile.Location = New System.Drawing.Point(98, 47)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(308, 21)
        Me.cbProfile.TabIndex = 1
        '
        'lblLastSavedProfile
        '
        Me.lblLastSavedProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastSavedProfile.AutoEllipsis = True
        Me.lblLastSavedProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastSavedProfile.Location = New System.Drawing.Point(0, 32)
        Me.lblLastSavedProfile.Name = "lblLastSavedProfile"
        Me.lblLastSavedProfile.Size = New System.Drawing.Size(405, 12)
        Me.lblLastSavedProfile.TabIndex = 30
        Me.lblLastSavedProfile.Text = "Profile Saved to Schedule: Default Profile"
        Me.lblLastSavedProfile.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 502)
        Me.Controls.Add(Me.lblLastSavedProfile)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtThresh_Risk)
        Me.Controls.Add(Me.cbProgressType)
        Me.Controls.Add(Me.cbCAMPercField)
        Me.Controls.Add(Me.txtThresh_Impact)
        Me.Controls.Add(Me.cbEmptyNumberField)
        Me.Controls.Add(Me.cbEmptyTextField)
        Me.Controls.Add(Me.cbFloatField)
        Me.Controls.Add(Me.cbIPTField)
        Me.Controls.Add(Me.cbTargetField)
        Me.Controls.Add(Me.cbMSIDFIeld)
        Me.Controls.Add(Me.btnBrowse_SaveLoc)
        Me.Controls.Add(Me.btnBrowse_TemplateLoc)
        Me.Controls.Add(Me.txtSaveLoc)
        Me.Controls.Add(Me.txtTemplateLoc)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.mnuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuStrip
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Task Review Settings"
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents Label As System.Windows.Forms.Label
	Friend WithEvents txtTemplateLoc As System.Windows.Forms.TextBox
	Friend WithEvents txtSaveLoc As System.Windows.Forms.TextBox
	Friend WithEvents btnBrowse_TemplateLoc As System.Windows.Forms.Button
	Friend WithEvents btnBrowse_SaveLoc As System.Windows.Forms.Button
	Friend WithEvents txtThresh_Impact As System.Windows.Forms.TextBox
	Friend WithEvents txtThresh_Risk As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
	Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
	Friend WithEvents ProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents CreateNewProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbProfile As BorderedComboBox
    Friend WithEvents cbMSIDFIeld As BorderedComboBox
    Friend WithEvents cbTargetField As BorderedComboBox
    Friend WithEvents cbIPTField As BorderedComboBox
    Friend WithEvents cbFloatField As BorderedComboBox
    Friend WithEvents cbEmptyTextField As BorderedComboBox
    Friend WithEvents cbEmptyNumberField As BorderedComboBox
    Friend WithEvents cbCAMPercField As BorderedComboBox
    Friend WithEvents cbProgressType As BorderedComboBox
    Friend WithEvents ConvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblLastSavedProfile As Label
End Class
