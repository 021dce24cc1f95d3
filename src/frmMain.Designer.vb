<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.FIleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToPowerPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbProfile = New TaskReview2024.BorderedComboBox()
        Me.Label = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLADate = New System.Windows.Forms.TextBox()
        Me.grpReportType = New TaskReview2024.BorderedGroupBox()
        Me.grpSubSlippedAct = New System.Windows.Forms.GroupBox()
        Me.rbtnIncLA = New System.Windows.Forms.RadioButton()
        Me.rbtnStatDate = New System.Windows.Forms.RadioButton()
        Me.rbtnTasksAtRisk = New System.Windows.Forms.RadioButton()
        Me.rbtnInterfaces = New System.Windows.Forms.RadioButton()
        Me.rbtnCompActs = New System.Windows.Forms.RadioButton()
        Me.rbtnLookAhead = New System.Windows.Forms.RadioButton()
        Me.rbtnSlippedActs = New System.Windows.Forms.RadioButton()
        Me.grpIPTOrg = New TaskReview2024.BorderedGroupBox()
        Me.txtRunIPT = New System.Windows.Forms.TextBox()
        Me.grpTemplateOpts = New TaskReview2024.BorderedGroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRefreshTempCols = New System.Windows.Forms.Button()
        Me.cbSortType3 = New TaskReview2024.BorderedComboBox()
        Me.cbSortType2 = New TaskReview2024.BorderedComboBox()
        Me.cbSortType1 = New TaskReview2024.BorderedComboBox()
        Me.cbSortOrder = New TaskReview2024.BorderedComboBox()
        Me.cbSortField3 = New TaskReview2024.BorderedComboBox()
        Me.cbSortField2 = New TaskReview2024.BorderedComboBox()
        Me.cbSortField1 = New TaskReview2024.BorderedComboBox()
        Me.cbTemplate = New TaskReview2024.BorderedComboBox()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.StatusStrip.SuspendLayout()
        Me.mnuStrip.SuspendLayout()
        Me.grpReportType.SuspendLayout()
        Me.grpSubSlippedAct.SuspendLayout()
        Me.grpIPTOrg.SuspendLayout()
        Me.grpTemplateOpts.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 601)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(401, 22)
        Me.StatusStrip.TabIndex = 0
        Me.StatusStrip.Text = " "
        '
        'tsslStatus
        '
        Me.tsslStatus.Name = "tsslStatus"
        Me.tsslStatus.Size = New System.Drawing.Size(10, 17)
        Me.tsslStatus.Text = " "
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.ControlLight
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FIleToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(401, 24)
        Me.mnuStrip.TabIndex = 1
        '
        'FIleToolStripMenuItem
        '
        Me.FIleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FIleToolStripMenuItem.Name = "FIleToolStripMenuItem"
        Me.FIleToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FIleToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Exit
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.ExportToPowerPointToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Image = CType(resources.GetObject("SettingsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'ExportToPowerPointToolStripMenuItem
        '
        Me.ExportToPowerPointToolStripMenuItem.Image = CType(resources.GetObject("ExportToPowerPointToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportToPowerPointToolStripMenuItem.Name = "ExportToPowerPointToolStripMenuItem"
        Me.ExportToPowerPointToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExportToPowerPointToolStripMenuItem.Text = "Export to PowerPoint"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DocumentationToolStripMenuItem, Me.DownloadUpdateToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'DocumentationToolStripMenuItem
        '
        Me.DocumentationToolStripMenuItem.Image = CType(resources.GetObject("DocumentationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DocumentationToolStripMenuItem.Name = "DocumentationToolStripMenuItem"
        Me.DocumentationToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DocumentationToolStripMenuItem.Text = "Documentation"
        '
        'DownloadUpdateToolStripMenuItem
        '
        Me.DownloadUpdateToolStripMenuItem.Image = CType(resources.GetObject("DownloadUpdateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownloadUpdateToolStripMenuItem.Name = "DownloadUpdateToolStripMenuItem"
        Me.DownloadUpdateToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DownloadUpdateToolStripMenuItem.Text = "Download Update"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'cbProfile
        '
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProfile.FormattingEnabled = True
        Me.cbProfile.Location = New System.Drawing.Point(156, 38)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(232, 21)
        Me.cbProfile.TabIndex = 2
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label.Location = New System.Drawing.Point(41, 38)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(109, 15)
        Me.Label.TabIndex = 3
        Me.Label.Text = "Settings Profile:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Look To/From Date:"
        '
        'txtLADate
        '
        Me.txtLADate.Location = New System.Drawing.Point(156, 69)
        Me.txtLADate.Name = "txtLADate"
        Me.txtLADate.Size = New System.Drawing.Size(108, 20)
        Me.txtLADate.TabIndex = 5
        '
        'grpReportType
        '
        Me.grpReportType.Controls.Add(Me.grpSubSlippedAct)
        Me.grpReportType.Controls.Add(Me.rbtnTasksAtRisk)
        Me.grpReportType.Controls.Add(Me.rbtnInterfaces)
        Me.grpReportType.Controls.Add(Me.rbtnCompActs)
        Me.grpReportType.Controls.Add(Me.rbtnLookAhead)
        Me.grpReportType.Controls.Add(Me.rbtnSlippedActs)
        Me.grpReportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpReportType.Location = New System.Drawing.Point(15, 96)
        Me.grpReportType.Name = "grpReportType"
        Me.grpReportType.Size = New System.Drawing.Size(373, 193)
        Me.grpReportType.TabIndex = 6
        Me.grpReportType.TabStop = False
        Me.grpReportType.Text = "Report Type"
        '
        'grpSubSlippedAct
        '
        Me.grpSubSlippedAct.Controls.Add(Me.rbtnIncLA)
        Me.grpSubSlippedAct.Controls.Add(Me.rbtnStatDate)
        Me.grpSubSlippedAct.Enabled = False
        Me.grpSubSlippedAct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSubSlippedAct.Location = New System.Drawing.Point(29, 41)
        Me.grpSubSlippedAct.Name = "grpSubSlippedAct"
        Me.grpSubSlippedAct.Size = New System.Drawing.Size(221, 57)
        Me.grpSubSlippedAct.TabIndex = 5
        Me.grpSubSlippedAct.TabStop = False
        Me.grpSubSlippedAct.Text = " "
        '
        'rbtnIncLA
        '
        Me.rbtnIncLA.AutoSize = True
        Me.rbtnIncLA.Location = New System.Drawing.Point(6, 32)
        Me.rbtnIncLA.Name = "rbtnIncLA"
        Me.rbtnIncLA.Size = New System.Drawing.Size(204, 17)
        Me.rbtnIncLA.TabIndex = 1
        Me.rbtnIncLA.TabStop = True
        Me.rbtnIncLA.Tag = "2"
        Me.rbtnIncLA.Text = "Include Look Ahead out to xx/xx/xxxx"
        Me.rbtnIncLA.UseVisualStyleBackColor = True
        '
        'rbtnStatDate
        '
        Me.rbtnStatDate.AutoSize = True
        Me.rbtnStatDate.Location = New System.Drawing.Point(6, 11)
        Me.rbtnStatDate.Name = "rbtnStatDate"
        Me.rbtnStatDate.Size = New System.Drawing.Size(172, 17)
        Me.rbtnStatDate.TabIndex = 0
        Me.rbtnStatDate.TabStop = True
        Me.rbtnStatDate.Tag = "1"
        Me.rbtnStatDate.Text = "From Status Date of xx/xx/xxxx"
        Me.rbtnStatDate.UseVisualStyleBackColor = True
        '
        'rbtnTasksAtRisk
        '
        Me.rbtnTasksAtRisk.AutoSize = True
        Me.rbtnTasksAtRisk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnTasksAtRisk.Location = New System.Drawing.Point(17, 170)
        Me.rbtnTasksAtRisk.Name = "rbtnTasksAtRisk"
        Me.rbtnTasksAtRisk.Size = New System.Drawing.Size(90, 17)
        Me.rbtnTasksAtRisk.TabIndex = 4
        Me.rbtnTasksAtRisk.TabStop = True
        Me.rbtnTasksAtRisk.Tag = "6"
        Me.rbtnTasksAtRisk.Text = "Tasks at Risk"
        Me.rbtnTasksAtRisk.UseVisualStyleBackColor = True
        '
        'rbtnInterfaces
        '
        Me.rbtnInterfaces.AutoSize = True
        Me.rbtnInterfaces.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnInterfaces.Location = New System.Drawing.Point(17, 147)
        Me.rbtnInterfaces.Name = "rbtnInterfaces"
        Me.rbtnInterfaces.Size = New System.Drawing.Size(155, 17)
        Me.rbtnInterfaces.TabIndex = 3
        Me.rbtnInterfaces.TabStop = True
        Me.rbtnInterfaces.Tag = "5"
        Me.rbtnInterfaces.Text = "Interfaces out to xx/xx/xxxx"
        Me.rbtnInterfaces.UseVisualStyleBackColor = True
        '
        'rbtnCompActs
        '
        Me.rbtnCompActs.AutoSize = True
        Me.rbtnCompActs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnCompActs.Location = New System.Drawing.Point(17, 124)
        Me.rbtnCompActs.Name = "rbtnCompActs"
        Me.rbtnCompActs.Size = New System.Drawing.Size(196, 17)
        Me.rbtnCompActs.TabIndex = 2
        Me.rbtnCompActs.TabStop = True
        Me.rbtnCompActs.Tag = "4"
        Me.rbtnCompActs.Text = "Completed Activities from xx/xx/xxxx"
        Me.rbtnCompActs.UseVisualStyleBackColor = True
        '
        'rbtnLookAhead
        '
        Me.rbtnLookAhead.AutoSize = True
        Me.rbtnLookAhead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnLookAhead.Location = New System.Drawing.Point(17, 101)
        Me.rbtnLookAhead.Name = "rbtnLookAhead"
        Me.rbtnLookAhead.Size = New System.Drawing.Size(291, 17)
        Me.rbtnLookAhead.TabIndex = 1
        Me.rbtnLookAhead.TabStop = True
        Me.rbtnLookAhead.Tag = "3"
        Me.rbtnLookAhead.Text = "Look Ahead from Status Date of 99/99/99 to xx/xx/xxxx"
        Me.rbtnLookAhead.UseVisualStyleBackColor = True
        '
        'rbtnSlippedActs
        '
        Me.rbtnSlippedActs.AutoSize = True
        Me.rbtnSlippedActs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtnSlippedActs.Location = New System.Drawing.Point(17, 26)
        Me.rbtnSlippedActs.Name = "rbtnSlippedActs"
        Me.rbtnSlippedActs.Size = New System.Drawing.Size(105, 17)
        Me.rbtnSlippedActs.TabIndex = 0
        Me.rbtnSlippedActs.TabStop = True
        Me.rbtnSlippedActs.Tag = "0"
        Me.rbtnSlippedActs.Text = "Slipped Activities"
        Me.rbtnSlippedActs.UseVisualStyleBackColor = True
        '
        'grpIPTOrg
        '
        Me.grpIPTOrg.Controls.Add(Me.txtRunIPT)
        Me.grpIPTOrg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpIPTOrg.Location = New System.Drawing.Point(15, 295)
        Me.grpIPTOrg.Name = "grpIPTOrg"
        Me.grpIPTOrg.Size = New System.Drawing.Size(373, 49)
        Me.grpIPTOrg.TabIndex = 7
        Me.grpIPTOrg.TabStop = False
        Me.grpIPTOrg.Text = "IPT / Organization"
        '
        'txtRunIPT
        '
        Me.txtRunIPT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRunIPT.Location = New System.Drawing.Point(15, 20)
        Me.txtRunIPT.Name = "txtRunIPT"
        Me.txtRunIPT.Size = New System.Drawing.Size(140, 20)
        Me.txtRunIPT.TabIndex = 0
        '
        'grpTemplateOpts
        '
        Me.grpTemplateOpts.Controls.Add(Me.Label9)
        Me.grpTemplateOpts.Controls.Add(Me.Label8)
        Me.grpTemplateOpts.Controls.Add(Me.Label7)
        Me.grpTemplateOpts.Controls.Add(Me.Label6)
        Me.grpTemplateOpts.Controls.Add(Me.Label5)
        Me.grpTemplateOpts.Controls.Add(Me.Label4)
        Me.grpTemplateOpts.Controls.Add(Me.Label3)
        Me.grpTemplateOpts.Controls.Add(Me.Label2)
        Me.grpTemplateOpts.Controls.Add(Me.btnRefreshTempCols)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortType3)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortType2)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortType1)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortOrder)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortField3)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortField2)
        Me.grpTemplateOpts.Controls.Add(Me.cbSortField1)
        Me.grpTemplateOpts.Controls.Add(Me.cbTemplate)
        Me.grpTemplateOpts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTemplateOpts.Location = New System.Drawing.Point(17, 351)
        Me.grpTemplateOpts.Name = "grpTemplateOpts"
        Me.grpTemplateOpts.Size = New System.Drawing.Size(370, 198)
        Me.grpTemplateOpts.TabIndex = 8
        Me.grpTemplateOpts.TabStop = False
        Me.grpTemplateOpts.Text = "Template Options"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Template File:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(286, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Type"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(106, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Column # and Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Sorting Options:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Sort Order"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(38, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "3rd Sort"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(38, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "2nd Sort"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(38, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "1st Sort"
        '
        'btnRefreshTempCols
        '
        Me.btnRefreshTempCols.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefreshTempCols.Location = New System.Drawing.Point(226, 163)
        Me.btnRefreshTempCols.Name = "btnRefreshTempCols"
        Me.btnRefreshTempCols.Size = New System.Drawing.Size(125, 23)
        Me.btnRefreshTempCols.TabIndex = 8
        Me.btnRefreshTempCols.Text = "Get Template Columns"
        Me.btnRefreshTempCols.UseVisualStyleBackColor = True
        '
        'cbSortType3
        '
        Me.cbSortType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortType3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortType3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortType3.FormattingEnabled = True
        Me.cbSortType3.Items.AddRange(New Object() {"Text", "Numeric", "Currency", "Date"})
        Me.cbSortType3.Location = New System.Drawing.Point(260, 136)
        Me.cbSortType3.Name = "cbSortType3"
        Me.cbSortType3.Size = New System.Drawing.Size(91, 21)
        Me.cbSortType3.TabIndex = 7
        '
        'cbSortType2
        '
        Me.cbSortType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortType2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortType2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortType2.FormattingEnabled = True
        Me.cbSortType2.Items.AddRange(New Object() {"Text", "Numeric", "Currency", "Date"})
        Me.cbSortType2.Location = New System.Drawing.Point(260, 109)
        Me.cbSortType2.Name = "cbSortType2"
        Me.cbSortType2.Size = New System.Drawing.Size(91, 21)
        Me.cbSortType2.TabIndex = 6
        '
        'cbSortType1
        '
        Me.cbSortType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortType1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortType1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortType1.FormattingEnabled = True
        Me.cbSortType1.Items.AddRange(New Object() {"Text", "Numeric", "Currency", "Date"})
        Me.cbSortType1.Location = New System.Drawing.Point(260, 82)
        Me.cbSortType1.Name = "cbSortType1"
        Me.cbSortType1.Size = New System.Drawing.Size(91, 21)
        Me.cbSortType1.TabIndex = 5
        '
        'cbSortOrder
        '
        Me.cbSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortOrder.FormattingEnabled = True
        Me.cbSortOrder.Items.AddRange(New Object() {"Descending", "Ascending"})
        Me.cbSortOrder.Location = New System.Drawing.Point(91, 163)
        Me.cbSortOrder.Name = "cbSortOrder"
        Me.cbSortOrder.Size = New System.Drawing.Size(91, 21)
        Me.cbSortOrder.TabIndex = 4
        '
        'cbSortField3
        '
        Me.cbSortField3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortField3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortField3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortField3.FormattingEnabled = True
        Me.cbSortField3.Location = New System.Drawing.Point(91, 136)
        Me.cbSortField3.Name = "cbSortField3"
        Me.cbSortField3.Size = New System.Drawing.Size(143, 21)
        Me.cbSortField3.TabIndex = 3
        '
        'cbSortField2
        '
        Me.cbSortField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortField2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortField2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortField2.FormattingEnabled = True
        Me.cbSortField2.Location = New System.Drawing.Point(91, 109)
        Me.cbSortField2.Name = "cbSortField2"
        Me.cbSortField2.Size = New System.Drawing.Size(143, 21)
        Me.cbSortField2.TabIndex = 2
        '
        'cbSortField1
        '
        Me.cbSortField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSortField1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSortField1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortField1.FormattingEnabled = True
        Me.cbSortField1.Location = New System.Drawing.Point(91, 82)
        Me.cbSortField1.Name = "cbSortField1"
        Me.cbSortField1.Size = New System.Drawing.Size(143, 21)
        Me.cbSortField1.TabIndex = 1
        '
        'cbTemplate
        '
        Me.cbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTemplate.FormattingEnabled = True
        Me.cbTemplate.Location = New System.Drawing.Point(91, 24)
        Me.cbTemplate.Name = "cbTemplate"
        Me.cbTemplate.Size = New System.Drawing.Size(260, 21)
        Me.cbTemplate.TabIndex = 0
        '
        'btnRun
        '
        Me.btnRun.Location = New System.Drawing.Point(133, 562)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(139, 28)
        Me.btnRun.TabIndex = 9
        Me.btnRun.Text = "Run Report"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 623)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.grpTemplateOpts)
        Me.Controls.Add(Me.grpIPTOrg)
        Me.Controls.Add(Me.grpReportType)
        Me.Controls.Add(Me.txtLADate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.mnuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuStrip
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OBTEREL Task Review 2024"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.grpReportType.ResumeLayout(False)
        Me.grpReportType.PerformLayout()
        Me.grpSubSlippedAct.ResumeLayout(False)
        Me.grpSubSlippedAct.PerformLayout()
        Me.grpIPTOrg.ResumeLayout(False)
        Me.grpIPTOrg.PerformLayout()
        Me.grpTemplateOpts.ResumeLayout(False)
        Me.grpTemplateOpts.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FIleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToPowerPointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbProfile As TaskReview2024.BorderedComboBox
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLADate As System.Windows.Forms.TextBox
    Friend WithEvents grpSubSlippedAct As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnIncLA As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnStatDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTasksAtRisk As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnInterfaces As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCompActs As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnLookAhead As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnSlippedActs As System.Windows.Forms.RadioButton
    Friend WithEvents txtRunIPT As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRefreshTempCols As System.Windows.Forms.Button
    Friend WithEvents cbSortType3 As TaskReview2024.BorderedComboBox
    Friend WithEvents cbSortType2 As TaskReview2024.BorderedComboBox
    Friend WithEvents cbSortType1 As TaskReview2024.BorderedComboBox
    Friend WithEvents cbSortOrder As TaskReview2024.BorderedComboBox
    Friend WithEvents cbSortField3 As TaskReview2024.BorderedComboBox
    Friend WithEvents cbSortField2 As TaskReview2024.BorderedComboBox
    Friend WithEvents cbSortField1 As TaskReview2024.BorderedComboBox
    Friend WithEvents cbTemplate As TaskReview2024.BorderedComboBox
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents grpReportType As TaskReview2024.BorderedGroupBox
    Friend WithEvents grpIPTOrg As TaskReview2024.BorderedGroupBox
    Friend WithEvents grpTemplateOpts As TaskReview2024.BorderedGroupBox
End Class
