Namespace INI
    ''' <summary>
    ''' Reads and writes DualMonitorDisplay.ini in the program's folder: [Section] and Key=Value
    ''' lines, names matched whatever their case.
    ''' </summary>
    Module bas_INI_Function

        Private Function INI_File() As String
            ' The path is built beside the executable, not in the current directory, and is
            ' rebuilt on each call, so every read and write goes to the file found there at that
            ' moment.
            Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "DualMonitorDisplay.ini")
        End Function

        ''' <summary>
        ''' Returns the index of the key's line in the section, or -1. Last receives the index after
        ''' the section's last non-blank line, or -1 when there is no such section.
        ''' </summary>
        Private Function INI_Find(Lines As List(Of String), Section As String, Key As String, ByRef Last As Integer) As Integer
            Dim InSection As Boolean = False
            Dim Found As Integer = -1
            Last = -1
            For i As Integer = 0 To Lines.Count - 1
                Dim Line As String = Lines(i).Trim
                If Line.StartsWith("[") Then
                    ' The next header after the matching section ends the search, so a second
                    ' section with the same name is never read or extended.
                    If InSection Then Exit For
                    InSection = String.Equals(Line.Trim("["c, "]"c).Trim, Section, StringComparison.OrdinalIgnoreCase)
                    If InSection Then Last = i + 1
                ElseIf InSection Then
                    ' Blank lines don't move Last, so new keys go before a section's trailing
                    ' blanks: for [Display], Left=1, Top=2, blank, Last ends at 3 and Width is
                    ' inserted ahead of the blank.
                    If Line <> "" Then Last = i + 1
                    Dim Pos As Integer = Line.IndexOf("="c)
                    ' Found < 0 keeps the first of duplicate keys; Pos > 0 skips lines with no '='
                    ' and lines that start with one.
                    If Found < 0 And Pos > 0 AndAlso String.Equals(Line.Substring(0, Pos).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                        Found = i
                    End If
                End If
            Next
            Return Found
        End Function

        Private Function INI_Lines() As List(Of String)
            If System.IO.File.Exists(INI_File) Then
                Return New List(Of String)(System.IO.File.ReadAllLines(INI_File))
            End If
            Return New List(Of String)
        End Function

        Public Function INI_Read_String(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
            Dim Lines As List(Of String) = INI_Lines()
            ' The literal 0 is passed to the ByRef parameter as a temporary, so the insertion
            ' point is thrown away.
            Dim i As Integer = INI_Find(Lines, Section, Key, 0)
            If i < 0 Then Return DefaultValue
            ' The value is everything after the first '=', trimmed, so a=b=c reads as b=c.
            Return Lines(i).Substring(Lines(i).IndexOf("="c) + 1).Trim
        End Function

        Public Function INI_Read_Integer(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Integer) As Integer
            Dim Value As Integer
            ' The empty default makes a missing key fail TryParse just as non-numeric text does,
            ' and both give DefaultValue.
            If Integer.TryParse(INI_Read_String(Section, Key, ""), Value) Then
                Return Value
            End If
            Return DefaultValue
        End Function

        Public Sub INI_Write_String(ByVal Section As String, ByVal Key As String, ByVal Value As String)
            Dim Lines As List(Of String) = INI_Lines()
            Dim Last As Integer
            Dim i As Integer = INI_Find(Lines, Section, Key, Last)
            ' The key is written in the caller's spelling, so a case-insensitive match also
            ' rewrites the stored name's case.
            Dim Entry As String = Key & "=" & Value
            If i >= 0 Then
                Lines(i) = Entry
            ElseIf Last >= 0 Then
                Lines.Insert(Last, Entry)
            Else
                ' With no such section, its header and the entry are appended at the end of the
                ' file.
                Lines.Add("[" & Section & "]")
                Lines.Add(Entry)
            End If
            ' Each call rewrites the whole file, so every write is a full read and write of its
            ' own.
            System.IO.File.WriteAllLines(INI_File, Lines)
        End Sub

    End Module
End Namespace
