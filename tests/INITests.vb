Imports System.IO
Imports DualMonitorDisplay.INI.bas_INI_Function

Public Class INITests

    Private ReadOnly IniFile As String = Path.Combine(Folder, "DualMonitorDisplay.ini")

    <Fact>
    Public Sub ReadsDefaultsWhenFileSectionOrKeyIsMissingOrNotANumber()
        ' Without the file, every read returns its default.
        File.Delete(IniFile)
        Assert.Equal("x", INI_Read_String("FTP", "FTPFile", "x"))
        File.WriteAllLines(IniFile, {"[Draw]", "PenSize=abc", "[FTP]", "Other=1"})
        Assert.Equal("x", INI_Read_String("FTP", "FTPFile", "x"))
        ' PenSize exists only under Draw, so asking Main for it gives the default.
        Assert.Equal("x", INI_Read_String("Main", "PenSize", "x"))
        Assert.Equal(7, INI_Read_Integer("Draw", "PenSize", 7))
    End Sub

    <Fact>
    Public Sub MatchesNamesWhateverTheirCase()
        ' Spaces around the key and the value are trimmed, and case is ignored.
        File.WriteAllLines(IniFile, {"[ftp]", " ftpfile = shot "})
        Assert.Equal("shot", INI_Read_String("FTP", "FTPFile", "x"))
    End Sub

    <Fact>
    Public Sub WriteCreatesOrReplacesAndKeepsOtherLines()
        File.Delete(IniFile)
        INI_Write_String("Display", "Left", "5")
        Assert.Equal({"[Display]", "Left=5"}, File.ReadAllLines(IniFile))
        File.WriteAllLines(IniFile, {"; note", "[Display]", "Left=1", "Top=2", "", "[FTP]", "UseFTP=1"})
        INI_Write_String("display", "left", "9")
        INI_Write_String("Display", "Width", "300")
        INI_Write_String("Import", "DefaultPath", "/tmp/a.jpg")
        ' left=9 keeps its place in the caller's case, Width goes after Top and before the blank
        ' line, Import is appended at the end, and the note outside any section stays.
        Assert.Equal({"; note", "[Display]", "left=9", "Top=2", "Width=300", "", "[FTP]", "UseFTP=1", "[Import]", "DefaultPath=/tmp/a.jpg"}, File.ReadAllLines(IniFile))
    End Sub

End Class
