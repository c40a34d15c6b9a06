<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblProgrammMode = New System.Windows.Forms.Label()
        Me.txtProgrammMode = New System.Windows.Forms.TextBox()
        Me.lblUseFTP = New System.Windows.Forms.Label()
        Me.txtUseFTP = New System.Windows.Forms.TextBox()
        Me.lblFTPServer = New System.Windows.Forms.Label()
        Me.txtFTPServer = New System.Windows.Forms.TextBox()
        Me.lblFTPFile = New System.Windows.Forms.Label()
        Me.txtFTPFile = New System.Windows.Forms.TextBox()
        Me.lblFTPUser = New System.Windows.Forms.Label()
        Me.txtFTPUser = New System.Windows.Forms.TextBox()
        Me.lblFTPPassword = New System.Windows.Forms.Label()
        Me.txtFTPPassword = New System.Windows.Forms.TextBox()
        Me.lblFTPPort = New System.Windows.Forms.Label()
        Me.txtFTPPort = New System.Windows.Forms.TextBox()
        Me.lblFTPCloudID = New System.Windows.Forms.Label()
        Me.txtFTPCloudID = New System.Windows.Forms.TextBox()
        Me.lblFTPCloudPassword = New System.Windows.Forms.Label()
        Me.txtFTPCloudPassword = New System.Windows.Forms.TextBox()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.lblPenSize = New System.Windows.Forms.Label()
        Me.txtPenSize = New System.Windows.Forms.TextBox()
        Me.lblPenColor = New System.Windows.Forms.Label()
        Me.txtPenColor = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProgrammMode
        '
        Me.lblProgrammMode.AutoSize = True
        Me.lblProgrammMode.Location = New System.Drawing.Point(12, 15)
        Me.lblProgrammMode.Name = "lblProgrammMode"
        Me.lblProgrammMode.Text = "[Main] ProgrammMode"
        '
        'txtProgrammMode
        '
        Me.txtProgrammMode.Location = New System.Drawing.Point(150, 12)
        Me.txtProgrammMode.Name = "txtProgrammMode"
        Me.txtProgrammMode.Size = New System.Drawing.Size(220, 20)
        Me.txtProgrammMode.TabIndex = 0
        '
        'lblUseFTP
        '
        Me.lblUseFTP.AutoSize = True
        Me.lblUseFTP.Location = New System.Drawing.Point(12, 41)
        Me.lblUseFTP.Name = "lblUseFTP"
        Me.lblUseFTP.Text = "[FTP] UseFTP"
        '
        'txtUseFTP
        '
        Me.txtUseFTP.Location = New System.Drawing.Point(150, 38)
        Me.txtUseFTP.Name = "txtUseFTP"
        Me.txtUseFTP.Size = New System.Drawing.Size(220, 20)
        Me.txtUseFTP.TabIndex = 1
        '
        'lblFTPServer
        '
        Me.lblFTPServer.AutoSize = True
        Me.lblFTPServer.Location = New System.Drawing.Point(12, 67)
        Me.lblFTPServer.Name = "lblFTPServer"
        Me.lblFTPServer.Text = "[FTP] FTPServer"
        '
        'txtFTPServer
        '
        Me.txtFTPServer.Location = New System.Drawing.Point(150, 64)
        Me.txtFTPServer.Name = "txtFTPServer"
        Me.txtFTPServer.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPServer.TabIndex = 2
        '
        'lblFTPFile
        '
        Me.lblFTPFile.AutoSize = True
        Me.lblFTPFile.Location = New System.Drawing.Point(12, 93)
        Me.lblFTPFile.Name = "lblFTPFile"
        Me.lblFTPFile.Text = "[FTP] FTPFile"
        '
        'txtFTPFile
        '
        Me.txtFTPFile.Location = New System.Drawing.Point(150, 90)
        Me.txtFTPFile.Name = "txtFTPFile"
        Me.txtFTPFile.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPFile.TabIndex = 3
        '
        'lblFTPUser
        '
        Me.lblFTPUser.AutoSize = True
        Me.lblFTPUser.Location = New System.Drawing.Point(12, 119)
        Me.lblFTPUser.Name = "lblFTPUser"
        Me.lblFTPUser.Text = "[FTP] FTPUser"
        '
        'txtFTPUser
        '
        Me.txtFTPUser.Location = New System.Drawing.Point(150, 116)
        Me.txtFTPUser.Name = "txtFTPUser"
        Me.txtFTPUser.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPUser.TabIndex = 4
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.AutoSize = True
        Me.lblFTPPassword.Location = New System.Drawing.Point(12, 145)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Text = "[FTP] FTPPassword"
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.Location = New System.Drawing.Point(150, 142)
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPPassword.TabIndex = 5
        '
        'lblFTPPort
        '
        Me.lblFTPPort.AutoSize = True
        Me.lblFTPPort.Location = New System.Drawing.Point(12, 171)
        Me.lblFTPPort.Name = "lblFTPPort"
        Me.lblFTPPort.Text = "[FTP] FTPPort"
        '
        'txtFTPPort
        '
        Me.txtFTPPort.Location = New System.Drawing.Point(150, 168)
        Me.txtFTPPort.Name = "txtFTPPort"
        Me.txtFTPPort.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPPort.TabIndex = 6
        '
        'lblFTPCloudID
        '
        Me.lblFTPCloudID.AutoSize = True
        Me.lblFTPCloudID.Location = New System.Drawing.Point(12, 197)
        Me.lblFTPCloudID.Name = "lblFTPCloudID"
        Me.lblFTPCloudID.Text = "[FTP] FTPCloudID"
        '
        'txtFTPCloudID
        '
        Me.txtFTPCloudID.Location = New System.Drawing.Point(150, 194)
        Me.txtFTPCloudID.Name = "txtFTPCloudID"
        Me.txtFTPCloudID.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPCloudID.TabIndex = 7
        '
        'lblFTPCloudPassword
        '
        Me.lblFTPCloudPassword.AutoSize = True
        Me.lblFTPCloudPassword.Location = New System.Drawing.Point(12, 223)
        Me.lblFTPCloudPassword.Name = "lblFTPCloudPassword"
        Me.lblFTPCloudPassword.Text = "[FTP] FTPCloudPassword"
        '
        'txtFTPCloudPassword
        '
        Me.txtFTPCloudPassword.Location = New System.Drawing.Point(150, 220)
        Me.txtFTPCloudPassword.Name = "txtFTPCloudPassword"
        Me.txtFTPCloudPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtFTPCloudPassword.TabIndex = 8
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Location = New System.Drawing.Point(12, 249)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Text = "[FTP] Interval"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(150, 246)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(220, 20)
        Me.txtInterval.TabIndex = 9
        '
        'lblPenSize
        '
        Me.lblPenSize.AutoSize = True
        Me.lblPenSize.Location = New System.Drawing.Point(12, 275)
        Me.lblPenSize.Name = "lblPenSize"
        Me.lblPenSize.Text = "[Draw] PenSize"
        '
        'txtPenSize
        '
        Me.txtPenSize.Location = New System.Drawing.Point(150, 272)
        Me.txtPenSize.Name = "txtPenSize"
        Me.txtPenSize.Size = New System.Drawing.Size(220, 20)
        Me.txtPenSize.TabIndex = 10
        '
        'lblPenColor
        '
        Me.lblPenColor.AutoSize = True
        Me.lblPenColor.Location = New System.Drawing.Point(12, 301)
        Me.lblPenColor.Name = "lblPenColor"
        Me.lblPenColor.Text = "[Draw] PenColor"
        '
        'txtPenColor
        '
        Me.txtPenColor.Location = New System.Drawing.Point(150, 298)
        Me.txtPenColor.Name = "txtPenColor"
        Me.txtPenColor.Size = New System.Drawing.Size(220, 20)
        Me.txtPenColor.TabIndex = 11
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(214, 330)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(295, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Abbrechen"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(382, 365)
        Me.Controls.Add(Me.lblProgrammMode)
        Me.Controls.Add(Me.txtProgrammMode)
        Me.Controls.Add(Me.lblUseFTP)
        Me.Controls.Add(Me.txtUseFTP)
        Me.Controls.Add(Me.lblFTPServer)
        Me.Controls.Add(Me.txtFTPServer)
        Me.Controls.Add(Me.lblFTPFile)
        Me.Controls.Add(Me.txtFTPFile)
        Me.Controls.Add(Me.lblFTPUser)
        Me.Controls.Add(Me.txtFTPUser)
        Me.Controls.Add(Me.lblFTPPassword)
        Me.Controls.Add(Me.txtFTPPassword)
        Me.Controls.Add(Me.lblFTPPort)
        Me.Controls.Add(Me.txtFTPPort)
        Me.Controls.Add(Me.lblFTPCloudID)
        Me.Controls.Add(Me.txtFTPCloudID)
        Me.Controls.Add(Me.lblFTPCloudPassword)
        Me.Controls.Add(Me.txtFTPCloudPassword)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.txtInterval)
        Me.Controls.Add(Me.lblPenSize)
        Me.Controls.Add(Me.txtPenSize)
        Me.Controls.Add(Me.lblPenColor)
        Me.Controls.Add(Me.txtPenColor)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einstellungen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProgrammMode As System.Windows.Forms.Label
    Friend WithEvents txtProgrammMode As System.Windows.Forms.TextBox
    Friend WithEvents lblUseFTP As System.Windows.Forms.Label
    Friend WithEvents txtUseFTP As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPServer As System.Windows.Forms.Label
    Friend WithEvents txtFTPServer As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPFile As System.Windows.Forms.Label
    Friend WithEvents txtFTPFile As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPUser As System.Windows.Forms.Label
    Friend WithEvents txtFTPUser As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPPassword As System.Windows.Forms.Label
    Friend WithEvents txtFTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPPort As System.Windows.Forms.Label
    Friend WithEvents txtFTPPort As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPCloudID As System.Windows.Forms.Label
    Friend WithEvents txtFTPCloudID As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPCloudPassword As System.Windows.Forms.Label
    Friend WithEvents txtFTPCloudPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblPenSize As System.Windows.Forms.Label
    Friend WithEvents txtPenSize As System.Windows.Forms.TextBox
    Friend WithEvents lblPenColor As System.Windows.Forms.Label
    Friend WithEvents txtPenColor As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class
