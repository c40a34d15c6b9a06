''' <summary>
''' Declares the entry points of the external sevFTP10 library and builds two routines on them that
''' move one file to or from a cloud folder on an FTP server. Each routine connects, changes into
''' the folder chosen by the module-level FTPCloudID, transfers with transfer mode 2, and closes the
''' session with FTPQuit. The upload routine writes to a temporary name and renames it only after
''' the transfer succeeds. A failure at any step shows a message box and returns False; every exit
''' after a successful connect calls FTPQuit first.
''' </summary>
Module bas_SEVFTP
    'Declarations for "sevFTP10.dll"
    'declare the functions you want to use
    Public Declare Function FTPConnect Lib "sevFTP10.dll" (ByVal sServer As String, ByVal sUser As String, ByVal sPassword As String, ByVal nPort As Short) As Short
    Public Declare Sub FTPQuit Lib "sevFTP10.dll" (ByVal hSocket As Short)
    Public Declare Function FTPStatusCode Lib "sevFTP10.dll" () As Short
    Public Declare Function FTPStatusMsg Lib "sevFTP10.dll" () As String
    Public Declare Function FTPSend Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sCommand As String) As Short
    Public Declare Function FTPProgress Lib "sevFTP10.dll" () As Short
    Public Declare Sub FTPCancel Lib "sevFTP10.dll" ()
    Public Declare Function FTPChangeDir Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sRemoteDir As String) As Short
    Public Declare Function FTPCurDir Lib "sevFTP10.dll" (ByVal hSocket As Short) As String
    Public Declare Function FTPMakeDir Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sRemoteDir As String) As Short
    Public Declare Function FTPFolderList Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sServer As String, ByRef sFolders() As String) As Short
    Public Declare Function FTPFolderListEx Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sServer As String, ByRef sFolders() As String) As Short
    Public Declare Function FTPRemoveDir Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sRemoteDir As String) As Short
    Public Declare Function FTPFileList Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sServer As String, ByRef sFiles() As String) As Short
    Public Declare Function FTPFileListEx Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sServer As String, ByRef sFiles() As String) As Short
    'Declare nTransferMode Short to upload or download Text or Binary
    Public Declare Function FTPFileUpload Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal hStatus As Short, ByVal sServer As String, ByVal sRemoteFile As String, ByVal sLocalFile As String, ByVal nTransferMode As Short) As Short
    Public Declare Function FTPFileDownload Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal hStatus As Short, ByVal sServer As String, ByVal sRemoteFile As String, ByVal sLocalFile As String, ByVal nTransferMode As Short) As Short
    Public Declare Function FTPFileRead Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal hStatus As Short, ByVal sServer As String, ByVal sRemoteFile As String, ByVal nTransferMode As Short) As String
    Public Declare Function FTPFileDelete Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sRemoteFile As String) As Short
    Public Declare Function FTPFileRename Lib "sevFTP10.dll" (ByVal hSocket As Short, ByVal sOldFile As String, ByVal sNewFile As String) As Short
    Public Declare Function FTPFileParseName Lib "sevFTP10.dll" (ByVal sIncomingData As String) As String

    ''' <summary>
    ''' FTP_Datei is both the local path that is read and the remote name that is written. For
    ''' "data.txt" the file is uploaded as "TEMP_data.txt", then "data.txt" is deleted and
    ''' "TEMP_data.txt" is renamed to "data.txt", so a failed upload leaves the old remote copy
    ''' untouched.
    ''' </summary>
    Public Function Upload_FTP(ByVal FTP_Datei As String, FTP_Server As String, FTP_User As String, FTP_Password As String, FTP_Port As Integer) As Boolean
        Dim hSocket As Short
        Dim rtn As Long, nTransferMode As Long, FTP_TempFile As String

        FTP_TempFile = "TEMP_" & FTP_Datei

        ' A handle of zero or below means the connection failed. FTPStatusCode and FTPStatusMsg
        ' are read right away so the message reports the reason for that failure.
        hSocket = FTPConnect(FTP_Server, FTP_User, FTP_Password, FTP_Port)
        If (hSocket <= 0) Then
            MsgBox("Verbindung konnte nicht hergestellt werden." & vbCrLf & "Statuscode: " & FTPStatusCode() & vbCrLf & FTPStatusMsg(), MsgBoxStyle.Critical, Nothing)
            Return (False)
        End If

        ' An empty or all-blank cloud ID selects the base cloud folder. Otherwise the trimmed ID
        ' names a subfolder, so " abc " becomes "/httpdocs/cloud/abc".
        If (FTPCloudID.Trim = "") Then
            rtn = FTPChangeDir(hSocket, "/httpdocs/cloud")
        Else
            rtn = FTPChangeDir(hSocket, "/httpdocs/cloud/" & FTPCloudID.Trim)
        End If

        ' A failed directory change is reported and ends the session, so nothing is written
        ' outside the cloud folder.
        If rtn = 0 Then
            MsgBox("Error during FTP-ChangeDir", MsgBoxStyle.Critical, "Renrotor")
            FTPQuit(hSocket)
            Return (False)
        End If
        nTransferMode = 2
        ' The file goes up under the temporary name, and the real name is not touched until this
        ' call returns nonzero.
        rtn = FTPFileUpload(hSocket, 0, FTPServer, FTP_TempFile, FTP_Datei, nTransferMode)

        If (rtn = 0) Then
            MsgBox("Fehler beim Upload." & vbCrLf & FTPStatusCode() & ", " & FTPStatusMsg())
            FTPQuit(hSocket)
            Return (False)
        End If

        ' The delete's result is not checked, so a missing remote file does not stop the swap.
        ' Only a failed rename is reported, and in that case the upload stays on the server under
        ' the TEMP_ name.
        FTPFileDelete(hSocket, FTP_Datei)
        rtn = FTPFileRename(hSocket, FTP_TempFile, FTP_Datei)
        If rtn = 0 Then
            MsgBox("Fehler beim Rename" & vbCrLf & FTPStatusCode() & ", " & FTPStatusMsg())
            FTPQuit(hSocket)
            Return (False)
        End If
        ' Reaching this point means connect, directory change, upload and rename all succeeded.
        FTPQuit(hSocket)
        Return (True)
    End Function

    ''' <summary>
    ''' Follows the same steps as Upload_FTP but uses no temporary name. The remote FTP_Datei in the
    ''' cloud folder is written straight to a local file of the same name.
    ''' </summary>
    Public Function Download_FTP(ByVal FTP_Datei As String, FTP_Server As String, FTP_User As String, FTP_Password As String, FTP_Port As Integer) As Boolean
        Dim hSocket As Short
        Dim rtn As Long, nTransferMode As Long

        hSocket = FTPConnect(FTP_Server, FTP_User, FTP_Password, FTP_Port)

        If (hSocket <= 0) Then
            MsgBox("Verbindung konnte nicht hergestellt werden." & vbCrLf & "Statuscode: " & FTPStatusCode() & vbCrLf & FTPStatusMsg(), MsgBoxStyle.Critical, Nothing)
            Return (False)
        End If

        If (FTPCloudID.Trim = "") Then
            rtn = FTPChangeDir(hSocket, "/httpdocs/cloud")
        Else
            rtn = FTPChangeDir(hSocket, "/httpdocs/cloud/" & FTPCloudID.Trim)
        End If

        If rtn = 0 Then
            MsgBox("Error during FTP-ChangeDir", MsgBoxStyle.Critical, "Renrotor")
            FTPQuit(hSocket)
            Return (False)
        End If
        nTransferMode = 2
        ' The same string is passed as both remote and local file, so the download lands under the
        ' name it has on the server.
        rtn = FTPFileDownload(hSocket, 0, FTPServer, FTP_Datei, FTP_Datei, nTransferMode)
        If (rtn = 0) Then
            MsgBox("Fehler beim Download." & vbCrLf & FTPStatusCode() & ", " & FTPStatusMsg())
            FTPQuit(hSocket)
            Return (False)
        End If
        ' The session is closed only after a nonzero download result. Each earlier failure closes
        ' it on its own path.
        FTPQuit(hSocket)
        Return (True)
    End Function
End Module
