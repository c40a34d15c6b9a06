Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' A real FTP server (Debian's python3-pyftpdlib) on 127.0.0.1 over a temporary root that holds
''' httpdocs/cloud/0/, with an empty file list there for the start to fetch.
''' </summary>
Public Class FtpServer
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "ftproot" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Cloud As String = Path.Combine(Root, "httpdocs", "cloud")
    Public Port As Integer = 2121
    Private ReadOnly Server As Process

    Public Sub New()
        ' The start fetches the file list from cloud/0, so the folder and the list must exist
        ' before any form opens.
        Directory.CreateDirectory(Path.Combine(Cloud, "0"))
        File.WriteAllText(Path.Combine(Cloud, "0", "filelist_dualmonitor.txt"), "")
        ' FTPConnect takes the port as a Short, so it is looked for below 32768.
        Do Until Free(Port)
            Port += 1
        Loop
        ' pyftpdlib's -u and -P set the one login, -d sets the root, and -w grants the write
        ' access that uploads need.
        Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {Port} -u user -P secret -d {Root} -w") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Standard error is redirected and drained so the server's log can't fill the pipe and
        ' stall the server.
        AddHandler Server.ErrorDataReceived, Sub() Return
        Server.BeginErrorReadLine()
        ' The port is polled up to 100 times at 100 ms, about ten seconds, until it accepts a
        ' connection, and the constructor carries on either way.
        For Try_ As Integer = 1 To 100
            If Not Free(Port) Then Exit For
            Threading.Thread.Sleep(100)
        Next
    End Sub

    ''' <summary>
    ''' Free is True when connecting throws SocketException, meaning nothing listens; it is used
    ''' both to pick a port and to wait for the server.
    ''' </summary>
    Private Shared Function Free(Port As Integer) As Boolean
        Try
            Using Client As New TcpClient("127.0.0.1", Port)
            End Using
            Return False
        Catch ex As SocketException
            Return True
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' The class fixture starts one server that all tests here share, and disposes it after the last
''' one.
''' </summary>
Public Class FtpTests
    Implements IClassFixture(Of FtpServer)

    Private ReadOnly Ftp As FtpServer

    Public Sub New(Ftp As FtpServer)
        Me.Ftp = Ftp
        ' Uploads and downloads name their files relative to the program's folder, as README's start does.
        Environment.CurrentDirectory = Folder
    End Sub

    Private Function Settings(UseFTP As Integer, CloudID As String) As String()
        ' Type 1 gets a full ftp URL with port and base folder, while type 2 gets only the host
        ' with the port in FTPPort, yet it is expected to reach the same cloud folder.
        Dim Server As String = If(UseFTP = 1, $"ftp://127.0.0.1:{Ftp.Port}/httpdocs/cloud", "127.0.0.1")
        Return {"[FTP]", $"UseFTP={UseFTP}", $"FTPServer={Server}", $"FTPPort={Ftp.Port}", "FTPUser=user", "FTPPassword=secret", $"FTPCloudID={CloudID}"}
    End Function

    <Theory>
    <InlineData(1, "0")>
    <InlineData(1, "")>
    <InlineData(2, "0")>
    Public Sub StrokeUploadsTheJpegIntoTheCloudFolder(UseFTP As Integer, CloudID As String)
        ' With an empty CloudID, Path.Combine skips the empty part, so the target is
        ' cloud/dualmonitor.jpg itself; the stale content must be overwritten.
        Dim Remote As String = Path.Combine(Ftp.Cloud, CloudID, "dualmonitor.jpg")
        File.WriteAllText(Remote, "older")
        Using Form = Start(Settings(UseFTP, CloudID))
            Raise(Form.Anzeige, "OnMouseUp", Mouse(MouseButtons.Left, 1, 1))
        End Using
        Assert.Equal(File.ReadAllBytes(Path.Combine(Folder, "dualmonitor.jpg")), File.ReadAllBytes(Remote))
        Assert.Empty(Directory.GetFiles(Ftp.Cloud, "TEMP_*", SearchOption.AllDirectories))
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub ListsFillFromTheServerAndChoicesSendCommands(UseFTP As Integer)
        ' The local copy is deleted so the lists can only come from the server; .mp4 is expected
        ' among the videos and .JPG, in capitals, among the pictures.
        File.WriteAllLines(Path.Combine(Ftp.Cloud, "0", "filelist_dualmonitor.txt"), {"Intro.mp4", "Slide.JPG"})
        File.Delete(Path.Combine(Folder, "filelist_dualmonitor.txt"))
        Dim Command As String = Path.Combine(Ftp.Cloud, "0", "dualmonitor.cmd")
        Using Form = Start(Settings(UseFTP, "0"))
            Assert.True(Form.Video_grp.Visible)
            Assert.Equal({"Intro.mp4"}, Form.Video_Auswahl.Items.Cast(Of String))
            Assert.Equal({"Slide.JPG"}, Form.Picture_Auswahl.Items.Cast(Of String))
            Form.Video_Auswahl.SelectedIndex = 0
            ' Each choice overwrites dualmonitor.cmd on the server; TrimEnd drops any line ending.
            Assert.Equal("ShowVideo Intro.mp4", File.ReadAllText(Command).TrimEnd)
            Form.Picture_Auswahl.SelectedIndex = 0
            Assert.Equal("ShowPicture Slide.JPG", File.ReadAllText(Command).TrimEnd)
        End Using
    End Sub

    <Fact>
    Public Sub DllTransfersStopWhenTheCloudFolderIsMissing()
        ' The root holds its own list and picture, so a transfer that fell back to the root would
        ' show Other.mp4 or overwrite unrelated.
        File.WriteAllLines(Path.Combine(Ftp.Root, "filelist_dualmonitor.txt"), {"Other.mp4"})
        File.WriteAllText(Path.Combine(Ftp.Root, "dualmonitor.jpg"), "unrelated")
        File.Delete(Path.Combine(Folder, "filelist_dualmonitor.txt"))
        ' This is queued before Start because the missing folder is expected to open a modal box
        ' during startup.
        Answer(Sub(Box) Box.DialogResult = DialogResult.OK)
        Using Form = Start(Settings(2, "missing"))
            Assert.Empty(Form.Video_Auswahl.Items)
            Answer(Sub(Box) Box.DialogResult = DialogResult.OK)
            Raise(Form.Anzeige, "OnMouseUp", Mouse(MouseButtons.Left, 1, 1))
        End Using
        Assert.Equal("unrelated", File.ReadAllText(Path.Combine(Ftp.Root, "dualmonitor.jpg")))
    End Sub

    <Fact>
    Public Sub TransfersWithNoServerShowTheError()
        Dim Lines As String() = Settings(1, "0")
        ' Index 2 is the FTPServer entry, and nothing listens on port 1, so the connection is
        ' refused.
        Lines(2) = "FTPServer=ftp://127.0.0.1:1"
        Using Form = Start(Lines)
            Assert.StartsWith("Error: ", Form.lblVersion.Text)
            Assert.True(Form.lblVersion.Visible)
            Raise(Form.Anzeige, "OnMouseUp", Mouse(MouseButtons.Left, 1, 1))
            Assert.StartsWith("Error: ", Form.lblVersion.Text)
            Assert.True(Form.lblVersion.Visible)
        End Using
    End Sub

End Class
