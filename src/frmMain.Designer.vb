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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCurrentIP = New System.Windows.Forms.TextBox()
        Me.cmdGetCurrentIP = New System.Windows.Forms.Button()
        Me.txtLastIP = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBoxEmail = New System.Windows.Forms.GroupBox()
        Me.cmdLoadProgramSettings = New System.Windows.Forms.Button()
        Me.cmdSaveSettings = New System.Windows.Forms.Button()
        Me.txtSiteName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSmtpServer = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdSendEmail = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSmtpPort = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtSmtpUser = New System.Windows.Forms.TextBox()
        Me.txtSmtpPassword = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFromAddress = New System.Windows.Forms.TextBox()
        Me.txtToAddresses = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblInterval = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdSetInterval = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxEmail.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(90, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current IP"
        '
        'txtCurrentIP
        '
        Me.txtCurrentIP.Location = New System.Drawing.Point(151, 19)
        Me.txtCurrentIP.Name = "txtCurrentIP"
        Me.txtCurrentIP.Size = New System.Drawing.Size(129, 20)
        Me.txtCurrentIP.TabIndex = 1
        Me.txtCurrentIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdGetCurrentIP
        '
        Me.cmdGetCurrentIP.Location = New System.Drawing.Point(286, 17)
        Me.cmdGetCurrentIP.Name = "cmdGetCurrentIP"
        Me.cmdGetCurrentIP.Size = New System.Drawing.Size(100, 23)
        Me.cmdGetCurrentIP.TabIndex = 2
        Me.cmdGetCurrentIP.Text = "Get"
        Me.cmdGetCurrentIP.UseVisualStyleBackColor = True
        '
        'txtLastIP
        '
        Me.txtLastIP.Location = New System.Drawing.Point(151, 45)
        Me.txtLastIP.Name = "txtLastIP"
        Me.txtLastIP.Size = New System.Drawing.Size(129, 20)
        Me.txtLastIP.TabIndex = 4
        Me.txtLastIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(90, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Last IP"
        '
        'GroupBoxEmail
        '
        Me.GroupBoxEmail.Controls.Add(Me.cmdLoadProgramSettings)
        Me.GroupBoxEmail.Controls.Add(Me.cmdSaveSettings)
        Me.GroupBoxEmail.Controls.Add(Me.txtSiteName)
        Me.GroupBoxEmail.Controls.Add(Me.Label3)
        Me.GroupBoxEmail.Controls.Add(Me.Label4)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpServer)
        Me.GroupBoxEmail.Controls.Add(Me.Label9)
        Me.GroupBoxEmail.Controls.Add(Me.Label30)
        Me.GroupBoxEmail.Controls.Add(Me.Label29)
        Me.GroupBoxEmail.Controls.Add(Me.Label6)
        Me.GroupBoxEmail.Controls.Add(Me.cmdSendEmail)
        Me.GroupBoxEmail.Controls.Add(Me.Label7)
        Me.GroupBoxEmail.Controls.Add(Me.Label10)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpPort)
        Me.GroupBoxEmail.Controls.Add(Me.Label18)
        Me.GroupBoxEmail.Controls.Add(Me.Label26)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpUser)
        Me.GroupBoxEmail.Controls.Add(Me.txtSmtpPassword)
        Me.GroupBoxEmail.Controls.Add(Me.Label21)
        Me.GroupBoxEmail.Controls.Add(Me.txtFromAddress)
        Me.GroupBoxEmail.Controls.Add(Me.txtToAddresses)
        Me.GroupBoxEmail.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxEmail.Name = "GroupBoxEmail"
        Me.GroupBoxEmail.Size = New System.Drawing.Size(408, 189)
        Me.GroupBoxEmail.TabIndex = 90
        Me.GroupBoxEmail.TabStop = False
        Me.GroupBoxEmail.Text = "Send Changed IP By Email"
        '
        'cmdLoadProgramSettings
        '
        Me.cmdLoadProgramSettings.Location = New System.Drawing.Point(271, 149)
        Me.cmdLoadProgramSettings.Name = "cmdLoadProgramSettings"
        Me.cmdLoadProgramSettings.Size = New System.Drawing.Size(115, 23)
        Me.cmdLoadProgramSettings.TabIndex = 93
        Me.cmdLoadProgramSettings.TabStop = False
        Me.cmdLoadProgramSettings.Text = "Load Settings"
        Me.cmdLoadProgramSettings.UseVisualStyleBackColor = True
        '
        'cmdSaveSettings
        '
        Me.cmdSaveSettings.Location = New System.Drawing.Point(151, 149)
        Me.cmdSaveSettings.Name = "cmdSaveSettings"
        Me.cmdSaveSettings.Size = New System.Drawing.Size(115, 23)
        Me.cmdSaveSettings.TabIndex = 92
        Me.cmdSaveSettings.TabStop = False
        Me.cmdSaveSettings.Text = "Save Settings"
        Me.cmdSaveSettings.UseVisualStyleBackColor = True
        '
        'txtSiteName
        '
        Me.txtSiteName.Location = New System.Drawing.Point(151, 19)
        Me.txtSiteName.Name = "txtSiteName"
        Me.txtSiteName.Size = New System.Drawing.Size(235, 20)
        Me.txtSiteName.TabIndex = 90
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Site Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(135, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(15, 20)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "*"
        '
        'txtSmtpServer
        '
        Me.txtSmtpServer.Location = New System.Drawing.Point(151, 45)
        Me.txtSmtpServer.Name = "txtSmtpServer"
        Me.txtSmtpServer.Size = New System.Drawing.Size(156, 20)
        Me.txtSmtpServer.TabIndex = 62
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 23)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "To    separate with"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Arial Black", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(115, 122)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(14, 19)
        Me.Label30.TabIndex = 88
        Me.Label30.Text = ";"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 48)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(101, 13)
        Me.Label29.TabIndex = 61
        Me.Label29.Text = "SMTP Server / Port"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkRed
        Me.Label6.Location = New System.Drawing.Point(135, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 20)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "*"
        '
        'cmdSendEmail
        '
        Me.cmdSendEmail.Location = New System.Drawing.Point(17, 149)
        Me.cmdSendEmail.Name = "cmdSendEmail"
        Me.cmdSendEmail.Size = New System.Drawing.Size(102, 23)
        Me.cmdSendEmail.TabIndex = 77
        Me.cmdSendEmail.TabStop = False
        Me.cmdSendEmail.Text = "&Send Email"
        Me.cmdSendEmail.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(135, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 20)
        Me.Label7.TabIndex = 84
        Me.Label7.Text = "*"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(135, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(15, 20)
        Me.Label10.TabIndex = 82
        Me.Label10.Text = "*"
        '
        'txtSmtpPort
        '
        Me.txtSmtpPort.Location = New System.Drawing.Point(313, 45)
        Me.txtSmtpPort.Name = "txtSmtpPort"
        Me.txtSmtpPort.Size = New System.Drawing.Size(73, 20)
        Me.txtSmtpPort.TabIndex = 64
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.DarkRed
        Me.Label18.Location = New System.Drawing.Point(135, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 20)
        Me.Label18.TabIndex = 80
        Me.Label18.Text = "*"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(14, 74)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(119, 13)
        Me.Label26.TabIndex = 65
        Me.Label26.Text = "SMTP User / Password"
        '
        'txtSmtpUser
        '
        Me.txtSmtpUser.Location = New System.Drawing.Point(151, 71)
        Me.txtSmtpUser.Name = "txtSmtpUser"
        Me.txtSmtpUser.Size = New System.Drawing.Size(156, 20)
        Me.txtSmtpUser.TabIndex = 66
        '
        'txtSmtpPassword
        '
        Me.txtSmtpPassword.Location = New System.Drawing.Point(313, 71)
        Me.txtSmtpPassword.Name = "txtSmtpPassword"
        Me.txtSmtpPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSmtpPassword.Size = New System.Drawing.Size(73, 20)
        Me.txtSmtpPassword.TabIndex = 68
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(14, 100)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(30, 13)
        Me.Label21.TabIndex = 69
        Me.Label21.Text = "From"
        '
        'txtFromAddress
        '
        Me.txtFromAddress.Location = New System.Drawing.Point(151, 97)
        Me.txtFromAddress.Name = "txtFromAddress"
        Me.txtFromAddress.Size = New System.Drawing.Size(235, 20)
        Me.txtFromAddress.TabIndex = 70
        '
        'txtToAddresses
        '
        Me.txtToAddresses.Location = New System.Drawing.Point(151, 123)
        Me.txtToAddresses.Name = "txtToAddresses"
        Me.txtToAddresses.Size = New System.Drawing.Size(235, 20)
        Me.txtToAddresses.TabIndex = 72
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCurrentIP)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtLastIP)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdGetCurrentIP)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 207)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 84)
        Me.GroupBox1.TabIndex = 91
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "IP Status"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblStatus, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.lblInterval})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 362)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 92
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(42, 17)
        Me.ToolStripStatusLabel1.Text = "Status:"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(29, 17)
        Me.lblStatus.Text = "N/A"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel2.Text = "|"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel3.Text = "Next Read:"
        '
        'lblInterval
        '
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(13, 17)
        Me.lblInterval.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtInterval)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmdSetInterval)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 297)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 52)
        Me.GroupBox2.TabIndex = 93
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Interval"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(151, 19)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(129, 20)
        Me.txtInterval.TabIndex = 4
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 18)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Check Interval"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSetInterval
        '
        Me.cmdSetInterval.Location = New System.Drawing.Point(286, 17)
        Me.cmdSetInterval.Name = "cmdSetInterval"
        Me.cmdSetInterval.Size = New System.Drawing.Size(100, 23)
        Me.cmdSetInterval.TabIndex = 5
        Me.cmdSetInterval.Text = "Set"
        Me.cmdSetInterval.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 384)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.GroupBoxEmail.ResumeLayout(False)
        Me.GroupBoxEmail.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtCurrentIP As TextBox
    Friend WithEvents cmdGetCurrentIP As Button
    Friend WithEvents txtLastIP As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBoxEmail As GroupBox
    Friend WithEvents txtSmtpServer As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdSendEmail As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSmtpPort As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents txtSmtpUser As TextBox
    Friend WithEvents txtSmtpPassword As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtFromAddress As TextBox
    Friend WithEvents txtToAddresses As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents lblStatus As ToolStripStatusLabel
    Friend WithEvents txtSiteName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmdSaveSettings As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtInterval As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmdSetInterval As Button
    Friend WithEvents cmdLoadProgramSettings As Button
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents lblInterval As ToolStripStatusLabel
    Friend WithEvents Timer1 As Timer
End Class
