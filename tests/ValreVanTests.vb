Imports ICSharpCode.SharpZipLib.Zip
Imports ValreVan

''' <summary>The zip library's jobs, each read back from the zip it leaves.</summary>
Public Class ValreVanTests

    ''' <summary>
    ''' Each test instance gets its own Root and Output from NewFolder, and both paths end with a
    ''' separator, so file paths are built by plain concatenation such as Root &amp; "a.txt".
    ''' </summary>
    Private ReadOnly Root As String = NewFolder()
    Private ReadOnly Output As String = NewFolder()

    ''' <summary>
    ''' The tree holds a.txt and b.txt at the top and c.txt one level down in sub, so a test can
    ''' tell a flat zip from a recursive one by whether sub/c.txt appears.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Root & "sub")
        File.WriteAllText(Root & "a.txt", "alpha")
        File.WriteAllText(Root & "b.txt", "beta")
        File.WriteAllText(Root & "sub/c.txt", "gamma")
    End Sub

    ''' <summary>Entry names and contents of a zip, "name=content" each, in name order.</summary>
    Private Function Entries(Zipfile As String) As String
        ' Every entry is read in full and the list is sorted ordinally, so the result does not
        ' depend on the order entries were written; entries written as sub/c.txt then a.txt still
        ' give "a.txt=alpha sub/c.txt=gamma".
        Dim Found As New List(Of String)
        Using Zip As New ZipFile(Zipfile)
            For Each Entry As ZipEntry In Zip
                Found.Add(Entry.Name & "=" & New StreamReader(Zip.GetInputStream(Entry)).ReadToEnd())
            Next
        End Using
        Return String.Join(" ", Found.OrderBy(Function(s) s, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub ZipFolder_TakesTheFilesOfTheFolderOnly()
        ' The expected string lacks sub/c.txt, so ZipFolder takes only the files directly in the
        ' folder and does not descend into sub.
        Dim Zip As New clsZip With {.RootDirectory = Root}
        Assert.True(Zip.ZipFolder(Root, Output & "folder.zip"))
        Assert.Equal("a.txt=alpha b.txt=beta", Entries(Output & "folder.zip"))
    End Sub

    <Fact>
    Public Sub Zip_ThenAddFileToZip_NamesEntriesFromTheZipsFolder()
        Dim Zip As New clsZip With {.RootDirectory = Root}
        ' one.zip is placed in Root itself; the expected entry name sub/c.txt shows that added
        ' files are named by their path relative to the zip's own folder.
        Assert.True(Zip.Zip(Root & "one.zip", Root & "a.txt"))
        Assert.True(Zip.AddFileToZip(Root & "one.zip", Root & "sub/c.txt"))
        Assert.Equal("a.txt=alpha sub/c.txt=gamma", Entries(Root & "one.zip"))
    End Sub

    <Fact>
    Public Sub AddMatchingFiles_Recursed_NamesEntriesFromTheRoot()
        Dim Zip As New clsZip
        Dim Progress As New List(Of Integer)
        ' Each event is packed as Current * 10 + Total, so {13, 23, 33} reads as files 1, 2 and 3
        ' of 3; this packing only decodes cleanly while there are fewer than ten files.
        AddHandler Zip.ZipProgress, Sub(Current, Total) Progress.Add(Current * 10 + Total)
        Zip.Setup()
        Zip.RootDirectory = Root
        ' The made folder does not exist yet, so MakeZipFile is expected to create it and to
        ' return 0 on success.
        Zip.ZipFilename = Output & "made/matching.zip"
        Zip.AddMatchingFiles(Root, "*.txt", True)
        Assert.Equal(0, Zip.MakeZipFile())
        Assert.Equal("a.txt=alpha b.txt=beta sub/c.txt=gamma", Entries(Output & "made/matching.zip"))
        Assert.Equal({13, 23, 33}, Progress)
    End Sub

    <Fact>
    Public Sub AddOrUpdateMultipleFiles_CreatesThenUpdatesTheZip()
        ' The second call reuses the same zip with a changed a.txt and one extra nested name; the
        ' expected contents show the existing entry replaced rather than duplicated.
        Dim Update As New clsUpdate
        Dim Files As New Collection From {"a.txt"}
        Assert.True(Update.AddOrUpdateMultipleFiles(Output & "update.zip", Root, Files))
        Assert.Equal("a.txt=alpha", Entries(Output & "update.zip"))

        File.WriteAllText(Root & "a.txt", "changed")
        Files = New Collection From {"a.txt", "sub/c.txt"}
        Assert.True(Update.AddOrUpdateMultipleFiles(Output & "update.zip", Root, Files))
        Assert.Equal("a.txt=changed sub/c.txt=gamma", Entries(Output & "update.zip"))
    End Sub

    <Fact>
    Public Sub UnPackAll_RestoresEveryEntryWithItsFolders()
        ' 5000 bytes following i * 7 mod 256 give binary, non-text content, compared byte for byte
        ' after the round trip.
        File.WriteAllBytes(Root & "sub/d.bin", Enumerable.Range(0, 5000).Select(Function(i) CByte(i * 7 Mod 256)).ToArray())
        Dim Zip As New clsZip With {.RootDirectory = Root}
        Zip.ZipFilename = Output & "all.zip"
        ' With "*.*" and recursion on, d.bin is picked up alongside the text files.
        Zip.AddMatchingFiles(Root, "*.*", True)
        Assert.Equal(0, Zip.MakeZipFile())

        Assert.True(New clsUnZip(Output & "all.zip").UnPackAll(Output & "out"))
        For Each Name As String In {"a.txt", "b.txt", "sub/c.txt", "sub/d.bin"}
            Assert.Equal(File.ReadAllBytes(Root & Name), File.ReadAllBytes(Output & "out/" & Name))
        Next
    End Sub

    <Fact>
    Public Sub ErrorPaths_ReturnFailure()
        Dim Zip As New clsZip
        ' A clsZip with no Setup and no ZipFilename returns 1 from MakeZipFile, while the other
        ' calls report failure as False.
        Assert.Equal(1, Zip.MakeZipFile())
        Assert.False(Zip.ZipFiles(New Collection, Output & "empty.zip"))
        Assert.False(Zip.ZipFolder(Root & "missing", Output & "missing.zip"))
        Assert.False(New clsUpdate().AddOrUpdateMultipleFiles(Output & "none.zip", Root, New Collection))
        ' A failed update with an empty list must leave no zip file behind.
        Assert.False(File.Exists(Output & "none.zip"))
        ' A plain text file and a path that does not exist both make UnPackAll return False.
        Assert.False(New clsUnZip(Root & "a.txt").UnPackAll(Output & "bad"))
        Assert.False(New clsUnZip(Root & "missing.zip").UnPackAll(Output & "bad"))
    End Sub

End Class
