<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblCpy = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVersionLabel = New System.Windows.Forms.Label()
        Me.lblAboutHeader = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picboxObterelLogo = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lnklblEmail = New System.Windows.Forms.LinkLabel()
        Me.lnklblWeb = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.lblSerialLabel = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxObterelLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCpy
        '
        Me.lblCpy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCpy.AutoSize = True
        Me.lblCpy.Location = New System.Drawing.Point(15, 241)
        Me.lblCpy.Name = "lblCpy"
        Me.lblCpy.Size = New System.Drawing.Size(250, 13)
        Me.lblCpy.TabIndex = 17
        Me.lblCpy.Text = "This is a product of OBTEREL, Inc. All rights reserved."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 23)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Web: "
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 23)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Email: "
        '
        'lblVersionLabel
        '
        Me.lblVersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionLabel.Location = New System.Drawing.Point(6, 67)
        Me.lblVersionLabel.Name = "lblVersionLabel"
        Me.lblVersionLabel.Size = New System.Drawing.Size(80, 23)
        Me.lblVersionLabel.TabIndex = 10
        Me.lblVersionLabel.Text = "Version: "
        '
        'lblAboutHeader
        '
        Me.lblAboutHeader.Font = New System.Drawing.Font("Times New Roman", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAboutHeader.Location = New System.Drawing.Point(63, 9)
        Me.lblAboutHeader.Name = "lblAboutHeader"
        Me.lblAboutHeader.Size = New System.Drawing.Size(202, 44)
        Me.lblAboutHeader.TabIndex = 9
        Me.lblAboutHeader.Text = "Task Review 2024"
        Me.lblAboutHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImageLocation = ""
        Me.PictureBox1.Location = New System.Drawing.Point(12, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(45, 44)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.UseWaitCursor = True
        '
        'picboxObterelLogo
        '
        Me.picboxObterelLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picboxObterelLogo.Image = My.Resources.Resources.OBTEREL_Logo_2017
        Me.picboxObterelLogo.ImageLocation = ""
        Me.picboxObterelLogo.Location = New System.Drawing.Point(20, 188)
        Me.picboxObterelLogo.Name = "picboxObterelLogo"
        Me.picboxObterelLogo.Size = New System.Drawing.Size(253, 48)
        Me.picboxObterelLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picboxObterelLogo.TabIndex = 19
        Me.picboxObterelLogo.TabStop = False
        Me.picboxObterelLogo.UseWaitCursor = True
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(132, 67)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(138, 23)
        Me.lblVersion.TabIndex = 20
        Me.lblVersion.Text = "version"
        '
        'lnklblEmail
        '
        Me.lnklblEmail.AutoSize = True
        Me.lnklblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblEmail.Location = New System.Drawing.Point(132, 115)
        Me.lnklblEmail.Name = "lnklblEmail"
        Me.lnklblEmail.Size = New System.Drawing.Size(157, 20)
        Me.lnklblEmail.TabIndex = 21
        Me.lnklblEmail.TabStop = True
        Me.lnklblEmail.Text = "support@vendor.example"
        '
        'lnklblWeb
        '
        Me.lnklblWeb.AutoSize = True
        Me.lnklblWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnklblWeb.Location = New System.Drawing.Point(132, 136)
        Me.lnklblWeb.Name = "lnklblWeb"
        Me.lnklblWeb.Size = New System.Drawing.Size(124, 20)
        Me.lnklblWeb.TabIndex = 22
        Me.lnklblWeb.TabStop = True
        Me.lnklblWeb.Text = "www.vendor.example"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(132, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 23)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "555-010-0199"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 23)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Phone: "
        '
        'lblSerial
        '
        Me.lblSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerial.Location = New System.Drawing.Point(132, 157)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(151, 23)
        Me.lblSerial.TabIndex = 26
        Me.lblSerial.Text = "abcd-1234"
        '
        'lblSerialLabel
        '
        Me.lblSerialLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerialLabel.Location = New System.Drawing.Point(6, 159)
        Me.lblSerialLabel.Name = "lblSerialLabel"
        Me.lblSerialLabel.Size = New System.Drawing.Size(120, 23)
        Me.lblSerialLabel.TabIndex = 25
        Me.lblSerialLabel.Text = "Serial Number:"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 257)
        Me.Controls.Add(Me.lblSerial)
        Me.Controls.Add(Me.lblSerialLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lnklblWeb)
        Me.Controls.Add(Me.lnklblEmail)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.picboxObterelLogo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblCpy)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblVersionLabel)
        Me.Controls.Add(Me.lblAboutHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About OBTEREL Task Review 2024"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxObterelLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCpy As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersionLabel As System.Windows.Forms.Label
    Friend WithEvents lblAboutHeader As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picboxObterelLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lnklblEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lnklblWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSerial As Label
    Friend WithEvents lblSerialLabel As Label
End Class
