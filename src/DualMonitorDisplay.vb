' Shows a picture on a form and either shares it by FTP or fetches it from there, depending on the
' program mode read from the INI file. In mode 0, images pasted to the clipboard or opened from
' disk are shown and can be painted on with the mouse. Each one is saved as a JPEG next to the
' executable and uploaded, and picking a list entry uploads a one-line command file instead. In
' mode 1, a timer reloads the JPEG from the FTPServer path at the configured interval. Load copies
' the INI settings into shared variables that every other handler branches on, and the window
' bounds are written back on close.
Imports System.Drawing.Imaging
Imports System
Imports DualMonitorDisplay.INI.bas_INI_Function

Public Class DualMonitorDisplay

    ''' <summary>
    ''' Set by a left-button press and cleared on release; while it is true, mouse moves paint dots
    ''' onto the picture.
    ''' </summary>
    Dim Down As Boolean = False
    Dim myBrush As Object = Brushes.Yellow
    ''' <summary>
    ''' While painting, this points to the same bitmap object that Anzeige displays.
    ''' </summary>
    Dim bmp As Bitmap

    ''' <summary>
    ''' Shared watcher instance whose Changed event drives the clipboard display; the form disposes
    ''' it when the form itself is disposed.
    ''' </summary>
    Private WithEvents _Watcher As ClipboardWatcher = ClipboardWatcher.Singleton

    Private Sub DualMonitorDisplay_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        _Watcher.Dispose()
    End Sub

#Region "Picture or Video from Clipboard paste"

    Private Sub _Watcher_Changed(sender As Object, e As System.EventArgs) Handles _Watcher.Changed
        ' Clipboard images are taken only in mode 0, and only image content is used; other
        ' clipboard changes are ignored.
        If Programm_Mode = 0 Then
            If (Clipboard.ContainsImage()) Then
                Anzeige.Image = Clipboard.GetImage()
                Anzeige.Refresh()
                Anzeige.Invalidate()
                lblVersion.Visible = False

                If UseFTP_Type > 0 Then
                    Upload_File("jpg")
                End If
            End If
        End If
    End Sub

#End Region
   
    Private Sub Timer_Tick(sender As System.Object, e As System.EventArgs) Handles Timer.Tick
        If Programm_Mode = 1 Then
            Try
                ' No separator is inserted, so FTPServer must end with one. The picture shown
                ' before is disposed once the new one has loaded.
                Dim Vorher As Image = Anzeige.Image
                Anzeige.Image = System.Drawing.Bitmap.FromFile(FTPServer & FTPFile & ".jpg")
                If Vorher IsNot Nothing Then Vorher.Dispose()
                Anzeige.Refresh()
            Catch ex As Exception
                ' On failure the previous picture stays shown, and the message plus the combined
                ' path stay on the label until something else hides it.
                lblVersion.Text = "Error: " & ex.Message & vbNewLine & FTPServer & FTPFile
                lblVersion.Visible = True
            End Try
        End If
    End Sub

    Private Sub DualMonitorDisplay_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The state is always stored, but the bounds only in Normal state, so a maximized size
        ' never overwrites the restored size; Load reads them back under the same rule.
        INI_Write_String("Display", "WindowState", Me.WindowState)
        If Me.WindowState = FormWindowState.Normal Then
            INI_Write_String("Display", "Left", Me.Left)
            INI_Write_String("Display", "Top", Me.Top)
            INI_Write_String("Display", "Width", Me.Width)
            INI_Write_String("Display", "Height", Me.Height)
        End If


    End Sub

    ''' <summary>
    ''' The default button is No (DefaultButton2), so pressing Enter keeps the form open; when
    ''' uploading is active the prompt also warns that sharing stops.
    ''' </summary>
    Private Sub DualMonitorDisplay_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Ret As Integer
        Dim Msg As String = "Wollen Sie Dual-Monitor wirklich schließen?"
        If UseFTP_Type > 0 Then
            Msg = Msg & vbNewLine & vbNewLine & "ACHTUNG: Bereitstellen der Screens wir hiermit beendet!!"
        End If
        Ret = MsgBox(Msg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Renrotor")
        If Ret = MsgBoxResult.No Then
            e.Cancel = True
        End If
    End Sub

    Private Sub DualMonitorDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' All settings must be read before Label_Info_Anzeigen and Video_Picture_List_Laden run,
        ' because both branch on Programm_Mode and UseFTP_Type.
        Programm_Mode = INI_Read_Integer("Main", "ProgrammMode", 0)

        UseFTP_Type = INI_Read_Integer("FTP", "UseFTP", 0)
        FTPServer = INI_Read_String("FTP", "FTPServer", "Server")
        FTPFile = INI_Read_String("FTP", "FTPFile", "dualmonitor")
        FTPUser = INI_Read_String("FTP", "FTPUser", "User")
        FTPPassword = INI_Read_String("FTP", "FTPPassword", "xxx")
        FTPPort = INI_Read_Integer("FTP", "FTPPort", 21)
        FTPCloudID = INI_Read_String("FTP", "FTPCloudID", "0")
        FTPCloudPassword = INI_Read_String("FTP", "FTPCloudPassword", "password")

        FTPInterval = INI_Read_String("FTP", "Interval", 1000)
        ' The timer interval is in milliseconds, so the default of 1000 reloads once per second in
        ' mode 1.
        Timer.Interval = FTPInterval

        Draw_Pensize = INI_Read_String("Draw", "PenSize", 10)
        Draw_SelectedColor = INI_Read_Integer("Draw", "PenColor", 1)

        Dim iWin As Integer = INI_Read_Integer("Display", "WindowState", FormWindowState.Normal)
        If iWin = FormWindowState.Normal Then
            Me.Left = INI_Read_Integer("Display", "Left", 10)
            Me.Top = INI_Read_Integer("Display", "Top", 10)
            Me.Width = INI_Read_Integer("Display", "Width", 1000)
            Me.Height = INI_Read_Integer("Display", "Height", 500)
        Else
            ' The stored integer is applied as a FormWindowState, e.g. 2 restores Maximized and
            ' ignores the saved bounds.
            Me.WindowState = iWin
        End If

        Label_Info_Anzeigen()
        Me.Refresh()

        Video_Picture_List_Laden()

    End Sub

    Private Sub DualMonitorDisplay_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Anzeige.Left = 1
        Anzeige.Top = 1
        ' The picture box follows the form size, and the label sits at 10% of the width and 80% of
        ' the height, e.g. (100, 400) on a 1000x500 form.
        Anzeige.Width = Me.Width
        Anzeige.Height = Me.Height
        lblVersion.Left = Me.Width * 0.1
        lblVersion.Top = Me.Height * 0.8
    End Sub

    ''' <summary>
    ''' Returns the first codec from GetImageDecoders whose FormatID equals the format's Guid, or
    ''' Nothing when none matches; Upload_File uses it to get the JPEG codec for saving.
    ''' </summary>
    Private Function GetEncoder(format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo

        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()

        Dim codec As System.Drawing.Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing

    End Function

    Private Sub Label_Info_Anzeigen()
        lblVersion.Text = "Dual-Monitor Display"
        lblVersion.Text = lblVersion.Text & " Version: " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.MinorRevision
        ' The suffix depends on both mode and type; type 0, other type values, or modes other than
        ' 0 and 1 add nothing.
        If Programm_Mode = 0 Then
            If UseFTP_Type = 1 Then
                lblVersion.Text = lblVersion.Text & " UseFTP .net"
            End If
            If UseFTP_Type = 2 Then
                lblVersion.Text = lblVersion.Text & " UseFTP dll"
            End If
            If UseFTP_Type = 3 Then
                lblVersion.Text = lblVersion.Text & " UseFTP save"
            End If
        End If
        If Programm_Mode = 1 Then
            If UseFTP_Type = 1 Then
                lblVersion.Text = lblVersion.Text & " Download .net"
            End If
            If UseFTP_Type = 2 Then
                lblVersion.Text = lblVersion.Text & " Download dll"
            End If
            If UseFTP_Type = 3 Then
                lblVersion.Text = lblVersion.Text & " Download save"
            End If
        End If
    End Sub

    Private Sub Anzeige_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Anzeige.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Down = True
        End If
        ' The settings dialog is modal; once it closes, the label and the lists are rebuilt from
        ' the current shared values.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            frmSettings.ShowDialog()
            Label_Info_Anzeigen()
            Video_Picture_List_Laden()
        End If
    End Sub

    Private Sub Anzeige_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Anzeige.MouseMove
        If Down Then
            Dim myBrush As Brush

            ' Colour codes 1 to 4 map to red, blue, green and yellow; any other value paints
            ' AliceBlue.
            Select Case Draw_SelectedColor
                Case 1
                    myBrush = Brushes.Red
                Case 2
                    myBrush = Brushes.Blue
                Case 3
                    myBrush = Brushes.Green
                Case 4
                    myBrush = Brushes.Yellow
                Case Else
                    myBrush = Brushes.AliceBlue
            End Select

            '"Scale Image"
            Dim widthRatio, heightRatio As Single
            Dim Scale As Single
            ' Maps the mouse point from the box into image pixels for a picture scaled to fit and
            ' centered. Example: a 2000x1000 image in a 1000x800 box gives ratios 0.5 and 0.8, so
            ' Scale is 0.5.
            widthRatio = (1 / Anzeige.Image.Width) * Anzeige.Width
            heightRatio = (1 / Anzeige.Image.Height) * Anzeige.Height

            If widthRatio < heightRatio Then
                Scale = widthRatio
            Else
                Scale = heightRatio
            End If

            '"Compute the size of the picture borders for center the picture "
            Dim LeftOS As Integer
            ' Continuing the example: LeftOS = -((1000/0.5) - 2000)/2 = 0 and TopOS = -((800/0.5)
            ' - 1000)/2 = -300, so a click at (500, 400) lands on image pixel (1000, 500), the
            ' centre.
            LeftOS = -((Anzeige.Width / Scale) - Anzeige.Image.Width) / 2
            Dim TopOS As Integer
            TopOS = -((Anzeige.Height / Scale) - Anzeige.Image.Height) / 2

            bmp = DirectCast(Anzeige.Image, Bitmap)
            Dim myGraph As Graphics = Graphics.FromImage(bmp)
            ' The point is the ellipse's top-left corner, and Draw_Pensize is a size in image
            ' pixels, so on-screen dots shrink as the picture is scaled down.
            myGraph.FillEllipse(myBrush, e.X / Scale + LeftOS, e.Y / Scale + TopOS, Draw_Pensize, Draw_Pensize)
            myGraph.Dispose()
            ' Reassigning the image makes the box repaint with the new dot.
            Anzeige.Image = bmp

        End If
    End Sub

    Private Sub Anzeige_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Anzeige.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Down = False
            ' On release, the painted picture is saved and, when an FTP type is set, uploaded.
            Upload_File("jpg")
        End If
    End Sub

    ''' <summary>
    ''' For "jpg" the displayed image may be shrunk and is then saved as FTPFile.jpg; for any type,
    ''' the file FTPFile.Type is then sent the way UseFTP_Type selects.
    ''' </summary>
    Private Sub Upload_File(ByVal Type As String)
        If LCase(Type) = "jpg" Then
            Dim MaxWidth As Integer = INI_Read_Integer("Export", "MaxWidth", 0)
            Dim MaxHeight As Integer = INI_Read_Integer("Export", "MaxHeight", 0)
            ' Both limits must be positive; the default of 0 turns shrinking off.
            If MaxWidth > 0 And MaxHeight > 0 Then

                Dim widthRatio, heightRatio As Decimal
                Dim scale As Decimal

                ' The smaller ratio wins, e.g. 4000x3000 with limits 1920x1080 gives 0.48 and
                ' 0.36, so the image becomes 1440x1080. A scale of 1 or more leaves it unchanged,
                ' so images are never enlarged.
                widthRatio = (1 / Anzeige.Image.Width) * MaxWidth
                heightRatio = (1 / Anzeige.Image.Height) * MaxHeight

                If widthRatio > heightRatio Then
                    scale = heightRatio
                Else
                    scale = widthRatio
                End If

                If scale < 1 Then
                    Dim myBitmap As Bitmap = New Bitmap(Anzeige.Image)
                    Dim myBitmap2 As Bitmap = New Bitmap(CInt(myBitmap.Width * scale), CInt(myBitmap.Height * scale))
                    Dim myGraph As Graphics = Graphics.FromImage(myBitmap2)
                    myGraph.DrawImage(myBitmap, 0, 0, myBitmap2.Width + 1, myBitmap2.Height + 1)
                    myGraph.Dispose()
                    myBitmap.Dispose()
                    ' The shrunk copy replaces the displayed picture for good, and the old image
                    ' is disposed only after the swap.
                    Dim Vorher As Image = Anzeige.Image
                    Anzeige.Image = myBitmap2
                    Vorher.Dispose()
                End If

            End If

        End If

        If LCase(Type) = "jpg" Then
            ' The JPEG quality comes from the INI file (default 80), and the file is written
            ' beside the executable under the FTPFile name.
            Dim qual As Integer = INI_Read_Integer("Export", "Quality", 80)
            Dim bm As Bitmap = New Bitmap(Anzeige.Image)
            '''Save a JPEG with quality setting
            'JPEG image codec
            Dim jpgEncoder As ImageCodecInfo = Me.GetEncoder(ImageFormat.Jpeg)
            'Encoder parameter for image quality
            Dim QualityEncoder As System.Drawing.Imaging.Encoder =
            System.Drawing.Imaging.Encoder.Quality
            Dim myEncoderParameters As EncoderParameters =
              New EncoderParameters(1)
            Dim myEncoderParameter As EncoderParameter =
              New EncoderParameter(QualityEncoder, qual)
            myEncoderParameters.Param(0) = myEncoderParameter
            bm.Save(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & System.IO.Path.DirectorySeparatorChar & FTPFile & "." & Type, jpgEncoder, myEncoderParameters)
            bm.Dispose()
            myEncoderParameters.Dispose()
        End If

        If UseFTP_Type = 1 Then
            lblVersion.Text = "Upload .net"
            lblVersion.Visible = True
            lblVersion.Refresh()
            Try
                ' A blank cloud ID uploads to the server root; otherwise the ID becomes a folder,
                ' e.g. ID 7 gives FTPServer & "/7/dualmonitor.jpg". The source is the bare file
                ' name, so it resolves against the working directory.
                If FTPCloudID.Trim = "" Then
                    My.Computer.Network.UploadFile _
                    (FTPFile & "." & Type, _
                    FTPServer & "/" & FTPFile & "." & Type, _
                    FTPUser, FTPPassword, True, 500, FileIO.UICancelOption.DoNothing)
                Else
                    My.Computer.Network.UploadFile _
                    (FTPFile & "." & Type, _
                    FTPServer & "/" & FTPCloudID & "/" & FTPFile & "." & Type, _
                    FTPUser, FTPPassword, True, 500, FileIO.UICancelOption.DoNothing)
                End If
            Catch ex As Exception
                ' The error text stays visible because the method returns before the label is
                ' hidden.
                lblVersion.Text = "Error: " & ex.Message
                Exit Sub
            End Try
        End If

        If UseFTP_Type = 2 Then
            lblVersion.Text = "Upload dll"
            lblVersion.Visible = True
            lblVersion.Refresh()
            ' Type 2 passes the file name, credentials and port to the module routine; no
            ' exception is caught here.
            bas_SEVFTP.Upload_FTP(FTPFile & "." & Type, FTPServer, FTPUser, FTPPassword, FTPPort)
        End If

        If UseFTP_Type = 3 Then
            lblVersion.Text = "Upload save"
            lblVersion.Visible = True
            lblVersion.Refresh()
            ' Type 3 only shows a message and transfers nothing.
            MsgBox("SAVE Not implemented", vbOKOnly + vbInformation, "Renrotor")
        End If

        ' The status label is hidden at the end of every call that met no error.
        lblVersion.Visible = False
    End Sub

    ''' <summary>
    ''' Mirrors Upload_File, saving to the bare name in the working directory with overwrite on;
    ''' type 2 requests the file list name built from FTPFile.
    ''' </summary>
    Private Sub Download_File(ByVal Datei As String)

        If UseFTP_Type = 1 Then
            lblVersion.Text = "Download .net"
            lblVersion.Visible = True
            lblVersion.Refresh()
            Try
                If FTPCloudID.Trim = "" Then
                    My.Computer.Network.DownloadFile _
                        (FTPServer & "/" & Datei, _
                        Datei, _
                        FTPUser, FTPPassword, True, 500, True)
                Else
                    My.Computer.Network.DownloadFile _
                        (FTPServer & "/" & FTPCloudID & "/" & Datei, _
                        Datei, _
                        FTPUser, FTPPassword, True, 500, True)
                End If
            Catch ex As Exception
                lblVersion.Text = "Error: " & ex.Message
                Exit Sub
            End Try
        End If

        If UseFTP_Type = 2 Then
            lblVersion.Text = "Download dll"
            lblVersion.Visible = True
            lblVersion.Refresh()
            bas_SEVFTP.Download_FTP("filelist_" & FTPFile & ".txt", FTPServer, FTPUser, FTPPassword, FTPPort)
        End If
        lblVersion.Visible = False
    End Sub

    Private Sub Video_Picture_List_Laden()
        ' The selection group appears only in mode 0 with an FTP type set, because picking an
        ' entry uploads a command file.
        If Programm_Mode <> 0 Or UseFTP_Type = 0 Then
            Video_grp.Visible = False
        Else
            Video_Auswahl.Items.Clear()
            Picture_Auswahl.Items.Clear()

            Download_File("filelist_" & FTPFile & ".txt")
            ' Reads whatever local copy of the list exists after the download attempt; if none
            ' exists, both lists stay empty.
            If System.IO.File.Exists("filelist_" & FTPFile & ".txt") Then
                For Each line As String In System.IO.File.ReadLines("filelist_" & FTPFile & ".txt")
                    ' Lines ending in .jpg, in any case, go to the picture list, and every other
                    ' line, blank ones included, goes to the video list.
                    If line.ToLower.EndsWith(".jpg") Then
                        Picture_Auswahl.Items.Add(line)
                    Else
                        Video_Auswahl.Items.Add(line)
                    End If
                Next
            End If

            Video_grp.Visible = True
        End If

    End Sub

    Private Sub local_Picture_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles local_Picture_btn.Click
        Dim DefaultPath As String
        ' The last folder used is kept in the INI file and is updated only after a file was
        ' actually opened.
        DefaultPath = INI_Read_String("Import", "DefaultPath", Application.ExecutablePath)

        With OpenFileDialog1

            .Filter =
                "Bilddateien (*.jpg)|*.jpg|Alle Dateien (*.*)|*.*"

            .FilterIndex = 1

            .InitialDirectory = DefaultPath

            .Title = "Select Picture file"

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Anzeige.Image = System.Drawing.Bitmap.FromFile(.FileName)
                Anzeige.Refresh()
                Anzeige.Invalidate()

                If UseFTP_Type > 0 Then
                    Upload_File("jpg")
                End If

                Call INI_Write_String("Import", "DefaultPath", System.IO.Path.GetDirectoryName(.FileName))

            End If

        End With
    End Sub

    Private Sub Video_Auswahl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Video_Auswahl.SelectedIndexChanged

        Dim Buffer As String = Video_Auswahl.Text

        Dim strFile As String
        ' Writes the single line "ShowVideo <entry>" beside the executable, replacing any earlier
        ' command file, and then uploads it; for "cmd", Upload_File skips the JPEG steps.
        strFile = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & FTPFile & ".cmd"
        ' FreeFile supplies an unused file number, and FileClose without arguments closes every
        ' file opened with FileOpen.
        Dim iFile As Integer = FreeFile()
        FileOpen(iFile, strFile, OpenMode.Output)
        PrintLine(iFile, "ShowVideo " & Buffer)
        FileClose()

        Upload_File("cmd")

    End Sub

    Private Sub Picture_Auswahl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Picture_Auswahl.SelectedIndexChanged

        Dim Buffer As String = Picture_Auswahl.Text

        Dim strFile As String
        ' Same as the video handler, but the command written is "ShowPicture <entry>".
        strFile = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & FTPFile & ".cmd"
        Dim iFile As Integer = FreeFile()
        FileOpen(iFile, strFile, OpenMode.Output)
        PrintLine(iFile, "ShowPicture " & Buffer)
        FileClose()

        Upload_File("cmd")

    End Sub

    Private Sub Video_grp_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Video_grp.DoubleClick
        ' The Static value keeps its value between double-clicks, so each one switches between the
        ' compact size of the group and the full screen bounds placed at (1, 1).
        Static State As Integer
        If State = 0 Then
            State = 1
            Me.Width = Video_grp.Width
            Me.Height = Video_grp.Height + 39
        Else
            State = 0
            Me.Left = 1
            Me.Top = 1
            Me.Width = My.Computer.Screen.Bounds.Width
            Me.Height = My.Computer.Screen.Bounds.Height
        End If

    End Sub

    Private Sub Anzeige_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Anzeige.Click

    End Sub

End Class
