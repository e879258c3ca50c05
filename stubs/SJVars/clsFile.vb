' Stand-in for the maker's shared library (SJVars), written from its callers in this project:
' file and path helpers. Paths may use either "\" or "/" as a separator.
Imports System.Text

Namespace SJVars

    Public Class clsFile
        Private Shared ReadOnly Separators() As Char = {"\"c, "/"c}

        Public Function PathOnly(Filename As String) As String
            Dim Pos As Integer = Filename.LastIndexOfAny(Separators)
            Return If(Pos < 0, "", Filename.Substring(0, Pos))
        End Function

        Public Function FileOnly(Filename As String) As String
            Return Filename.Substring(Filename.LastIndexOfAny(Separators) + 1)
        End Function

        Public Function Fileroot(Filename As String) As String
            Return Path.GetFileNameWithoutExtension(FileOnly(Filename))
        End Function

        ''' <summary>The extension without its dot, "" when there is none.</summary>
        Public Function ExtOnly(Filename As String) As String
            Return Path.GetExtension(FileOnly(Filename)).TrimStart("."c)
        End Function

        Public Function AddSlashIfMissing(Folder As String) As String
            Return If(Folder.EndsWith("\") OrElse Folder.EndsWith("/"), Folder, Folder & Path.DirectorySeparatorChar)
        End Function

        ''' <summary>Drops the characters a file name can't hold.</summary>
        Public Sub CleanString(ByRef Text As String)
            Text = New String(Text.Where(Function(c) Not "\/:*?""<>|".Contains(c) AndAlso Not Char.IsControl(c)).ToArray())
        End Sub

        Public Function FileExists(Filename As String) As Boolean
            Return File.Exists(Filename)
        End Function

        Public Function FolderExists(Folder As String) As Boolean
            Return Directory.Exists(Folder)
        End Function

        Public Function FileDate(Filename As String) As Date
            Return File.GetLastWriteTime(Filename)
        End Function

        Public Function FileSize(Filename As String) As Long
            Return If(File.Exists(Filename), New FileInfo(Filename).Length, 0)
        End Function

        Public Sub MkMissingDir(Folder As String)
            If Folder <> "" Then Directory.CreateDirectory(Folder)
        End Sub

        Public Function EraseFile(Filename As String) As Boolean
            Try
                If File.Exists(Filename) Then File.Delete(Filename)
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        Public Sub CopyFile(Source As String, Destination As String)
            File.Copy(Source, Destination, True)
        End Sub

        ''' <summary>Moves File from FromFolder into ToFolder when it isn't there yet, else deletes it.</summary>
        Public Sub MoveIfMissingAndDelete(FromFolder As String, Filename As String, ToFolder As String)
            Dim Source As String = Path.Combine(FromFolder, Filename)
            If Not File.Exists(Source) Then Exit Sub
            Dim Target As String = Path.Combine(ToFolder, Filename)
            If File.Exists(Target) Then File.Delete(Source) Else File.Move(Source, Target)
        End Sub

        ''' <summary>Opens a file, folder or address with the desktop's opener.</summary>
        Public Function RunFile(Target As String) As Boolean
            Try
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    Process.Start(New ProcessStartInfo("xdg-open", """" & Target & """") With {.UseShellExecute = False})
                Else
                    Process.Start(Target)
                End If
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex.Message & ": " & Target, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>Fills Files with the names in Folder matching Extensions ("*.*", or patterns split by ";").</summary>
        Public Sub FillFiles(Folder As String, Extensions As String, ByRef Files As Collection)
            Fill(Folder, Extensions, Files, SearchOption.TopDirectoryOnly)
        End Sub

        ''' <summary>As FillFiles, through all subfolders, with names relative to Folder.</summary>
        Public Sub FillFilesRecursed(Folder As String, Extensions As String, ByRef Files As Collection)
            Fill(Folder, Extensions, Files, SearchOption.AllDirectories)
        End Sub

        Private Sub Fill(Folder As String, Extensions As String, Files As Collection, Depth As SearchOption)
            Dim Root As String = Path.GetFullPath(AddSlashIfMissing(Folder))
            Dim Found As New SortedSet(Of String)(StringComparer.Ordinal)
            For Each Pattern As String In Extensions.Split(";"c, ","c)
                Pattern = Pattern.Trim()
                If Pattern = "" Then Continue For
                If Not Pattern.Contains("*") Then Pattern = "*." & Pattern.TrimStart("."c)
                For Each Name As String In Directory.GetFiles(Root, Pattern, Depth)
                    Found.Add(Path.GetFullPath(Name).Substring(Root.Length))
                Next
            Next
            For Each Name As String In Found
                Files.Add(Name)
            Next
        End Sub

        ''' <summary>Reads a whole text file into Text; False, logged, when it can't be read.</summary>
        Public Function LoadTextFile(Filename As String, ByRef Text As String, Optional ShowError As Boolean = False) As Boolean
            Try
                Dim Bytes() As Byte = File.ReadAllBytes(Filename)
                Try
                    Text = New UTF8Encoding(False, True).GetString(Bytes).TrimStart(ChrW(&HFEFF))
                Catch ex As DecoderFallbackException
                    Text = Encoding.GetEncoding(28591).GetString(Bytes)
                End Try
                Return True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
                If ShowError Then MsgBox(ex.Message)
                Return False
            End Try
        End Function

        Public Function TextFileIntoArray(Filename As String) As String()
            Dim Text As String = ""
            If Not LoadTextFile(Filename, Text) OrElse Text = "" Then Return New String() {}
            Return Text.TrimEnd(ControlChars.Cr, ControlChars.Lf).Split({vbCrLf, vbLf}, StringSplitOptions.None)
        End Function

        Public Sub WriteTextFile(Filename As String, Text As String, Optional Append As Boolean = False)
            If Append Then File.AppendAllText(Filename, Text) Else File.WriteAllText(Filename, Text)
        End Sub

        ''' <summary>Writes Text as ASCII, replacing the file even when it is read-only.</summary>
        Public Sub WriteAsciiForced(Filename As String, Text As String)
            If File.Exists(Filename) Then File.SetAttributes(Filename, FileAttributes.Normal)
            File.WriteAllText(Filename, Text, Encoding.ASCII)
        End Sub

        Public Function OpenAsciiFile(Filename As String) As StreamReader
            Return New StreamReader(Filename, True)
        End Function

        Public Function OpenOutputStream(Filename As String) As StreamWriter
            Return New StreamWriter(Filename, False)
        End Function

        Public Function OpenAppendFile(Filename As String) As StreamWriter
            Return New StreamWriter(Filename, True)
        End Function
    End Class

End Namespace
