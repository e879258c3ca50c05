Imports ValreVan

''' <summary>
''' Runs the zip library's jobs on a folder: ValreVanExample.exe folder [output folder]. The zips,
''' their unpacked copies and log.txt go to the output folder, by default "folder-zips" beside it.
''' </summary>
Module Program

    WithEvents Zip As New clsZip
    WithEvents Update As New clsUpdate

    Sub Main(args As String())
        If args.Length = 0 Then
            Console.WriteLine("Usage: ValreVanExample folder [output folder]")
            Environment.Exit(2)
        End If
        ' Trimming a trailing separator lets Root.Length + 1 cut the root and one separator off
        ' each full path below; e.g. "/data/" becomes "/data", and "/data/a.txt".Substring(6)
        ' gives "a.txt".
        Dim Root As String = Path.GetFullPath(args(0)).TrimEnd(Path.DirectorySeparatorChar)
        ' The default output folder sits beside the root, so the zips and unpacked copies are not
        ' listed among Root's files.
        Dim Output As String = If(args.Length > 1, Path.GetFullPath(args(1)), Root & "-zips")
        Directory.CreateDirectory(Output)
        ' The log is redirected before any library call, so everything the library logs lands in
        ' the output folder.
        SJVars.clsShared.cLog.OverrideLogFilename(Path.Combine(Output, "log.txt"))
        ' Sorting makes First and Last the same files on every run. A missing root gives an empty
        ' list, which is handled after ZipFolder has had its say.
        Dim Files() As String = If(Directory.Exists(Root), Directory.GetFiles(Root, "*", SearchOption.AllDirectories).OrderBy(Function(f) f).ToArray(), {})
        Zip.RootDirectory = Root

        ' ZipFolder is called even when there is nothing to zip, so the library can log its reason
        ' before the run ends.
        Show("ZipFolder", Zip.ZipFolder(Root, Path.Combine(Output, "folder.zip")))
        If Files.Length = 0 Then
            ' The library has logged why it could not zip: that reason ends the run.
            SJVars.clsShared.cLog.WriteActionsToLog()
            ' WriteActionsToLog has just flushed the log, so its last line is the library's
            ' reason. Exit code 1 sets this apart from the usage error's 2.
            Console.WriteLine(File.ReadAllLines(SJVars.clsShared.cLog.CurrentLogFilename).Last())
            Environment.Exit(1)
        End If

        ' AddFileToZip names entries from the zip's own folder, so this zip is made in the root,
        ' under a name that no file of the user's has.
        Dim OneZip As String = Path.Combine(Root, Guid.NewGuid().ToString("N") & ".zip")
        Show("Zip", Zip.Zip(OneZip, Files.First()))
        Show("AddFileToZip", Zip.AddFileToZip(OneZip, Files.Last()))
        ' Copying overwrites any single.zip from an earlier run. Deleting afterwards leaves the
        ' user's folder as it was.
        File.Copy(OneZip, Path.Combine(Output, "single.zip"), True)
        File.Delete(OneZip)

        Zip.Setup()
        Zip.ZipFilename = Path.Combine(Output, "matching.zip")
        Zip.AddMatchingFiles(Root, "*.*", True)
        ' Only a return of 0 from MakeZipFile counts as success here.
        Show("AddMatchingFiles and MakeZipFile", Zip.MakeZipFile() = 0)

        Dim UpdateZip As String = Path.Combine(Output, "update.zip")
        ' The zip is deleted first so the next call really works on a new zip, as its label says.
        ' File.Delete does nothing when the file is absent.
        File.Delete(UpdateZip)
        Dim Relative As New Collection
        Relative.Add(Files.First().Substring(Root.Length + 1))
        Show("AddOrUpdateMultipleFiles on a new zip", Update.AddOrUpdateMultipleFiles(UpdateZip, Root, Relative))
        Relative.Clear()
        ' The second list repeats the first file, so this call updates an existing entry as well
        ' as adding the rest.
        For Each FileRow As String In Files
            Relative.Add(FileRow.Substring(Root.Length + 1))
        Next
        Show("AddOrUpdateMultipleFiles on an existing zip", Update.AddOrUpdateMultipleFiles(UpdateZip, Root, Relative))

        For Each Name As String In {"folder.zip", "single.zip", "matching.zip", "update.zip"}
            Dim Target As String = Path.Combine(Output, "unpacked", Path.GetFileNameWithoutExtension(Name))
            Show("UnPackAll " & Name, New clsUnZip(Path.Combine(Output, Name)).UnPackAll(Target))
            For Each FileRow As String In Directory.GetFiles(Target, "*", SearchOption.AllDirectories)
                ' The entry's path under Target is looked up at the same relative path under Root,
                ' so entries are expected to keep their folders relative to the root.
                Dim Entry As String = FileRow.Substring(Target.Length + 1)
                Dim Same As Boolean = File.ReadAllBytes(FileRow).SequenceEqual(File.ReadAllBytes(Path.Combine(Root, Entry)))
                Console.WriteLine("  " & Entry & If(Same, ": same as the source", ": DIFFERS from the source"))
            Next
        Next
        ' This flushes everything logged during the run to log.txt.
        SJVars.clsShared.cLog.WriteActionsToLog()
    End Sub

    Private Sub Show(Job As String, Result As Boolean)
        Console.WriteLine(Job & ": " & Result)
    End Sub

    Private Sub Zip_ZipProgress(Current As Integer, TotalToZip As Integer) Handles Zip.ZipProgress
        Console.WriteLine("  progress " & Current & " of " & TotalToZip)
    End Sub

    Private Sub Update_UpdateProgress(Current As Integer, TotalToZip As Integer) Handles Update.UpdateProgress
        Console.WriteLine("  update progress " & Current & " of " & TotalToZip)
    End Sub

    ''' <summary>
    ''' One handler serves the Message events of both library objects.
    ''' </summary>
    Private Sub Message(Statusstring As String) Handles Zip.Message, Update.Message
        Console.WriteLine("  message: " & Statusstring)
    End Sub

End Module
