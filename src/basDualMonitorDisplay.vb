''' <summary>
''' Public fields shared across the program: FTP connection settings and cloud credentials, flags
''' for a clipboard change and a running download, and the selected drawing colour and pen size.
''' </summary>
Module basDualMonitorDisplay
    Public Programm_Mode As Integer
    Public UseFTP_Type As Integer = 0
    Public FTPServer As String = ""
    Public FTPPort As Integer
    Public FTPUser As String = ""
    Public FTPPassword As String = ""
    Public FTPFile As String = ""
    Public FTPInterval As Integer
    Public FTPCloudID As String
    Public FTPCloudPassword As String

    Public ClipboardChanged As Boolean

    Public ActiveDownload As Boolean

    Public Draw_SelectedColor As Integer
    Public Draw_Pensize As Integer

End Module
