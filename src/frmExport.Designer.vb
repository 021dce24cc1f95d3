<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLookIn = New System.Windows.Forms.Label()
        Me.txtLookIn = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.chkSubDir = New System.Windows.Forms.CheckBox()
        Me.lvCharts = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colModified = New System.Windows.Forms.ColumnHeader()
        Me.colSize = New System.Windows.Forms.ColumnHeader()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLookIn
        '
        Me.lblLookIn.AutoSize = True
        Me.lblLookIn.Location = New System.Drawing.Point(12, 15)
        Me.lblLookIn.Name = "lblLookIn"
        Me.lblLookIn.Text = "Look in:"
        '
        'txtLookIn
        '
        Me.txtLookIn.Location = New System.Drawing.Point(66, 12)
        Me.txtLookIn.Name = "txtLookIn"
        Me.txtLookIn.Size = New System.Drawing.Size(360, 20)
        Me.txtLookIn.TabIndex = 0
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(432, 10)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "Browse..."
        '
        'chkSubDir
        '
        Me.chkSubDir.AutoSize = True
        Me.chkSubDir.Location = New System.Drawing.Point(66, 38)
        Me.chkSubDir.Name = "chkSubDir"
        Me.chkSubDir.TabIndex = 2
        Me.chkSubDir.Text = "Include subfolders"
        '
        'lvCharts
        '
        Me.lvCharts.CheckBoxes = True
        Me.lvCharts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colModified, Me.colSize})
        Me.lvCharts.FullRowSelect = True
        Me.lvCharts.Location = New System.Drawing.Point(12, 64)
        Me.lvCharts.Name = "lvCharts"
        Me.lvCharts.Size = New System.Drawing.Size(495, 260)
        Me.lvCharts.TabIndex = 3
        Me.lvCharts.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Tag = "TEXT"
        Me.colName.Text = "Name"
        Me.colName.Width = 250
        '
        'colModified
        '
        Me.colModified.Tag = "DATE"
        Me.colModified.Text = "Date modified"
        Me.colModified.Width = 140
        '
        'colSize
        '
        Me.colSize.Tag = "NUMBER"
        Me.colSize.Text = "Size"
        Me.colSize.Width = 80
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(351, 334)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(75, 23)
        Me.btnExport.TabIndex = 4
        Me.btnExport.Text = "Export"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(432, 334)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Close"
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 369)
        Me.Controls.Add(Me.lblLookIn)
        Me.Controls.Add(Me.txtLookIn)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.chkSubDir)
        Me.Controls.Add(Me.lvCharts)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.ShowIcon = False
        Me.Text = "Export to PowerPoint"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLookIn As System.Windows.Forms.Label
    Friend WithEvents txtLookIn As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents chkSubDir As System.Windows.Forms.CheckBox
    Friend WithEvents lvCharts As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
