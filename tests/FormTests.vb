Imports System.IO
Imports DualMonitorDisplay.INI.bas_INI_Function

Public Class FormTests

    <Fact>
    Public Sub StartRestoresBoundsAndShowsTheModeInTheLabel()
        ' The bounds come from the Display section; with ProgrammMode 1 and UseFTP 2, the label is
        ' expected to end in Download dll.
        Using Form = Start("[Main]", "ProgrammMode=1", "[FTP]", "UseFTP=2", "[Display]", "WindowState=0", "Left=20", "Top=30", "Width=640", "Height=480")
            Assert.Equal(New Rectangle(20, 30, 640, 480), Form.Bounds)
            Assert.Equal("Dual-Monitor Display Version: 1.0.0 Download dll", Form.lblVersion.Text)
        End Using
        ' This INI has no Main section, and UseFTP=3 is expected to give the label its save
        ' ending.
        Using Form = Start("[FTP]", "UseFTP=3")
            Assert.EndsWith(" UseFTP save", Form.lblVersion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CloseAsksAndStoresTheBoundsOnYes()
        Dim Form = Start("[Display]", "Width=600", "Height=400")
        ' The answer is queued before Close because Close opens a modal box that blocks until it
        ' is answered; No must keep the form open.
        Answer(Sub(Box) Box.DialogResult = DialogResult.No)
        Form.Close()
        Assert.True(Form.Visible)
        Form.Left = 44
        Answer(Sub(Box) Box.DialogResult = DialogResult.Yes)
        Form.Close()
        Assert.True(Form.IsDisposed)
        ' Left was set to 44 between the two closes, so the stored 44 shows that the bounds are
        ' taken at the confirmed close.
        Assert.Equal(0, INI_Read_Integer("Display", "WindowState", -1))
        Assert.Equal(44, INI_Read_Integer("Display", "Left", -1))
        Assert.Equal(600, INI_Read_Integer("Display", "Width", -1))
    End Sub

    <Fact>
    Public Sub RightClickOpensSettingsAndOkRebuildsTheLabel()
        Using Form = Start("[Main]", "ProgrammMode=1", "[FTP]", "UseFTP=0", "FTPFile=shot")
            ' This is queued before the right-click, which opens the settings modally; the indexer
            ' finds controls by name among the dialog's direct children only.
            Answer(Sub(Settings)
                       Settings.Controls("txtUseFTP").Text = "1"
                       Settings.Controls("txtFTPFile").Text = "next"
                       CType(Settings.Controls("btnOK"), Button).PerformClick()
                   End Sub)
            Raise(Form.Anzeige, "OnMouseDown", Mouse(MouseButtons.Right, 5, 5))
            ' UseFTP 1 in mode 1 is expected to rebuild the label as Download .net, and OK has
            ' already rewritten the INI.
            Assert.EndsWith(" Download .net", Form.lblVersion.Text)
            Assert.Equal("next", FTPFile)
            Assert.Equal(1, INI_Read_Integer("FTP", "UseFTP", -1))

            Answer(Sub(Settings)
                       Settings.Controls("txtUseFTP").Text = "3"
                       CType(Settings.Controls("btnCancel"), Button).PerformClick()
                   End Sub)
            Raise(Form.Anzeige, "OnMouseDown", Mouse(MouseButtons.Right, 5, 5))
            Assert.Equal(1, UseFTP_Type)
            Assert.Equal(1, INI_Read_Integer("FTP", "UseFTP", -1))
        End Using
    End Sub

    <Fact>
    Public Sub DragPaintsThePenAtTheImagePointAndSavesTheJpeg()
        Using Form = Start("[FTP]", "FTPFile=drawn", "[Draw]", "PenSize=10", "PenColor=1", "[Display]", "Width=750", "Height=500")
            Raise(Form.Anzeige, "OnMouseDown", Mouse(MouseButtons.Left, 200, 100))
            Raise(Form.Anzeige, "OnMouseMove", Mouse(MouseButtons.Left, 200, 100))
            Raise(Form.Anzeige, "OnMouseUp", Mouse(MouseButtons.Left, 200, 100))
            Assert.Equal(Color.Red.ToArgb(), CType(Form.Anzeige.Image, Bitmap).GetPixel(105, 55).ToArgb())
            Using Saved As New Bitmap(Path.Combine(Folder, "drawn.jpg"))
                ' The saved file is expected at 375 by 250, half of the 750 by 500 display.
                Assert.Equal(New Size(375, 250), Saved.Size)
                Dim Pixel As Color = Saved.GetPixel(105, 55)
                ' JPEG compression changes colours, so the saved pixel only has to be strongly
                ' red.
                Assert.True(Pixel.R > 200 And Pixel.G < 60 And Pixel.B < 60, Pixel.ToString)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SaveShrinksToTheExportLimits()
        ' A mouse-up alone is expected to save; the expected 100 by 67 meets the width limit and
        ' scales the height by the same factor, about two thirds.
        Using Form = Start("[FTP]", "FTPFile=small", "[Export]", "MaxWidth=100", "MaxHeight=100")
            Raise(Form.Anzeige, "OnMouseUp", Mouse(MouseButtons.Left, 1, 1))
            Using Saved As New Bitmap(Path.Combine(Folder, "small.jpg"))
                Assert.Equal(New Size(100, 67), Saved.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LocalPictureIsShownSavedAndRemembered()
        Dim Chosen As String = Path.Combine(Path.GetTempPath(), "chosen.jpg")
        Using Picture As New Bitmap(60, 50)
            Picture.Save(Chosen, Imaging.ImageFormat.Jpeg)
        End Using
        File.Delete(Path.Combine(Folder, "local.jpg"))
        Using Form = Start("[FTP]", "UseFTP=3", "FTPFile=local")
            Answer(Sub(Dialog)
                       ' The chosen path is typed into the dialog's combo box that shows
                       ' OpenFileDialog1, and an answer is queued before Open is clicked, so a
                       ' modal box opened by that click can't block.
                       Dialog.Controls.OfType(Of ComboBox).First(Function(Box) Box.Text = "OpenFileDialog1").Text = Chosen
                       Answer(Sub(Box) Box.DialogResult = DialogResult.OK)
                       Dialog.Controls.OfType(Of Button).First(Function(Button) Button.Text = "Open").PerformClick()
                   End Sub)
            Form.local_Picture_btn.PerformClick()
            Assert.Equal(New Size(60, 50), Form.Anzeige.Image.Size)
            Assert.True(File.Exists(Path.Combine(Folder, "local.jpg")))
            Assert.Equal(Path.GetDirectoryName(Chosen), INI_Read_String("Import", "DefaultPath", ""))
        End Using
    End Sub

    <Fact>
    Public Sub ViewerTickLoadsThePictureOrShowsTheError()
        ' FTPServer is a local folder ending in a slash, and mode 1 is expected to load FTPFile
        ' plus .jpg from it on each tick.
        Dim Shared_ As String = Path.Combine(Path.GetTempPath(), "viewer") & "/"
        Directory.CreateDirectory(Shared_)
        Using Picture As New Bitmap(40, 30)
            Picture.Save(Shared_ & "screen.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        Using Form = Start("[Main]", "ProgrammMode=1", "[FTP]", "FTPServer=" & Shared_, "FTPFile=screen")
            Raise(Form.Timer, "OnTick", EventArgs.Empty)
            Assert.Equal(New Size(40, 30), Form.Anzeige.Image.Size)
            Dim Shown As Image = Form.Anzeige.Image
            Raise(Form.Timer, "OnTick", EventArgs.Empty)
            ' The next tick is expected to dispose the previous image, and a disposed GDI+ image
            ' throws ArgumentException when Width is read.
            Assert.Throws(Of ArgumentException)(Function() Shown.Width)
            ' This is set on the global, not in the INI, so the next tick sees it without a
            ' restart.
            FTPFile = "missing"
            Raise(Form.Timer, "OnTick", EventArgs.Empty)
            Assert.StartsWith("Error: ", Form.lblVersion.Text)
            Assert.True(Form.lblVersion.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeFillsTheFormAndDoubleClickTogglesTheGroupSize()
        Using Form = Start("[Display]", "Width=800", "Height=600")
            Assert.Equal(New Rectangle(1, 1, 800, 600), Form.Anzeige.Bounds)
            ' 80 and 480 are a tenth of the width and four fifths of the height.
            Assert.Equal(New Point(80, 480), Form.lblVersion.Location)
            Raise(Form.Video_grp, "OnDoubleClick", EventArgs.Empty)
            ' The first double-click is expected to fit the form to the group plus 39 pixels of
            ' height, and the second restores the primary screen's size.
            Assert.Equal(New Size(Form.Video_grp.Width, Form.Video_grp.Height + 39), Form.Size)
            Raise(Form.Video_grp, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, Form.Size)
        End Using
    End Sub

End Class
