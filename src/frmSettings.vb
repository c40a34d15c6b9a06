Imports DualMonitorDisplay.INI.bas_INI_Function

''' <summary>
''' Edits the settings that DualMonitorDisplay_Load reads. OK sets the globals and writes each to
''' the INI; Cancel changes nothing.
''' </summary>
Public Class frmSettings

    ''' <summary>
    ''' The boxes are refilled from the globals each time the form becomes visible, so text left
    ''' behind by a cancelled edit is replaced at the next showing.
    ''' </summary>
    Private Sub frmSettings_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            txtProgrammMode.Text = Programm_Mode
            txtUseFTP.Text = UseFTP_Type
            txtFTPServer.Text = FTPServer
            txtFTPFile.Text = FTPFile
            txtFTPUser.Text = FTPUser
            txtFTPPassword.Text = FTPPassword
            txtFTPPort.Text = FTPPort
            txtFTPCloudID.Text = FTPCloudID
            txtFTPCloudPassword.Text = FTPCloudPassword
            txtInterval.Text = FTPInterval
            txtPenSize.Text = Draw_Pensize
            txtPenColor.Text = Draw_SelectedColor
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Val reads the leading number and gives 0 for text that doesn't start with one, so 12abc
        ' becomes 12 and abc becomes 0.
        Programm_Mode = Val(txtProgrammMode.Text)
        UseFTP_Type = Val(txtUseFTP.Text)
        FTPServer = txtFTPServer.Text
        FTPFile = txtFTPFile.Text
        FTPUser = txtFTPUser.Text
        FTPPassword = txtFTPPassword.Text
        FTPPort = Val(txtFTPPort.Text)
        FTPCloudID = txtFTPCloudID.Text
        FTPCloudPassword = txtFTPCloudPassword.Text
        FTPInterval = Val(txtInterval.Text)
        Draw_Pensize = Val(txtPenSize.Text)
        Draw_SelectedColor = Val(txtPenColor.Text)

        ' The INI receives the parsed values, not the raw text, so a port typed as abc is stored
        ' as 0; each of these twelve calls rereads and rewrites the file.
        INI_Write_String("Main", "ProgrammMode", Programm_Mode)
        INI_Write_String("FTP", "UseFTP", UseFTP_Type)
        INI_Write_String("FTP", "FTPServer", FTPServer)
        INI_Write_String("FTP", "FTPFile", FTPFile)
        INI_Write_String("FTP", "FTPUser", FTPUser)
        INI_Write_String("FTP", "FTPPassword", FTPPassword)
        INI_Write_String("FTP", "FTPPort", FTPPort)
        INI_Write_String("FTP", "FTPCloudID", FTPCloudID)
        INI_Write_String("FTP", "FTPCloudPassword", FTPCloudPassword)
        INI_Write_String("FTP", "Interval", FTPInterval)
        INI_Write_String("Draw", "PenSize", Draw_Pensize)
        INI_Write_String("Draw", "PenColor", Draw_SelectedColor)

        ' Setting DialogResult on the modally shown form closes it and reports OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
