Imports BrabeRen
Imports SJVars

''' <summary>
''' The Gutenberg catalogue dialog as yRead3 opens it, against a local server standing in for the
''' Gutenberg servers.
''' </summary>
Public Class BrabeRenTests
    Implements IDisposable

    Private ReadOnly Server As New LocalServer
    ''' <summary>
    ''' Paths are built as DataPath &amp; "ls-R" with no separator in between, so this folder path
    ''' must end in a separator for the files to land inside it. Books from NewFolder is used the
    ''' same way.
    ''' </summary>
    Private ReadOnly DataPath As String = NewFolder()
    Private Catalog As frmCatalog

    ''' <summary>
    ''' The listing is in ls-R form: a "dir:" line, its file names, then a blank line. Each book
    ''' gets the directory that fits one path form. 11 has a folder per digit, 12345 only has the -0
    ''' file, 2222 uses the short path and 3333 the tiny path with -8. Two year folders hold the
    ''' old-style names.
    ''' </summary>
    Private Const LsR As String = ".:" & vbLf & "1" & vbLf & "etext98" & vbLf & "etext99" & vbLf & vbLf &
        "./1/1/11:" & vbLf & "11.txt" & vbLf & "11.zip" & vbLf & vbLf &
        "./1/2/3/4/5/12345:" & vbLf & "12345-0.txt" & vbLf & vbLf &
        "./2/2/2/2222:" & vbLf & "2222.txt" & vbLf & vbLf &
        "./3/3333:" & vbLf & "3333-8.txt" & vbLf & vbLf &
        "./etext98:" & vbLf & "oldbk10.txt" & vbLf & vbLf &
        "./etext99:" & vbLf & "oldbk10.txt" & vbLf & "2lice10.txt" & vbLf & "readme" & vbLf
    ''' <summary>
    ''' Eight titles come out of this: 11, 12345, 2222, 3333, the Lost Letter and Old books, and the
    ''' two PG-OZ lines. Lines before the start marker are ignored, so the header's trailing "11"
    ''' adds nothing. The GUTINDEX.99 and GUTINDEX-1998 headings choose etext99 and etext98 for the
    ''' old names that follow them.
    ''' </summary>
    Private Const GutIndex As String = "Header text before the listings 11" & vbLf &
        "<==Start GUTINDEX.ALL listings==>" & vbLf & "GUTINDEX.99" & vbLf &
        "Alice's Adventures in Wonderland, by Lewis Carroll        11" & vbLf &
        "Unicode Book, by Some Writer                           12345" & vbLf &
        "Short Path Book, by A Writer                            2222" & vbLf &
        "Tiny Path Book                                          3333" & vbLf &
        "Dec 1999 Lost Letter Book [?licexx.xxx]" & vbLf & "GUTINDEX-1998" & vbLf &
        "Dec 1998 Old Book, by Old Author [oldbkxx.xxx]" & vbLf &
        "Audio: Spoken Book                                      4444" & vbLf &
        "A line with no book at all" & vbLf
    ''' <summary>
    ''' The fields are number, number, type and title. The "html" type turns into 0200021h.html in
    ''' the generated list. "a short line" has too few fields and is dropped.
    ''' </summary>
    Private Const OzCatalogue As String = "0100011,0100011,txt,Oz Book by Oz Author" & vbLf &
        "0200021,0200021,html,Another Oz Book" & vbLf & "a short line" & vbLf

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with its own server files
    ''' and data folder. Only books 11 and 2222 have contents on the server, and those are the two
    ''' the download tests save. The result of Opened is dropped here, before any test acts.
    ''' </summary>
    Public Sub New()
        File.WriteAllText(Server.Root & "ls-R", LsR)
        File.WriteAllText(Server.Root & "GUTINDEX.ALL", GutIndex)
        File.WriteAllText(Server.Root & "catalogue.txt", OzCatalogue)
        Directory.CreateDirectory(Server.Root & "1/1/11")
        File.WriteAllText(Server.Root & "1/1/11/11.txt", "Alice was beginning to get very tired.")
        Directory.CreateDirectory(Server.Root & "2/2/2/2222")
        File.WriteAllText(Server.Root & "2/2/2/2222/2222.txt", "A short book.")
        Opened()
    End Sub

    ''' <summary>
    ''' Catalog is Nothing until Open runs. It was created inside Run, so it is disposed through Run
    ''' as well.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
        If Catalog IsNot Nothing Then Run(Sub() Catalog.Dispose())
    End Sub

    ''' <summary>Opens the dialog as yRead3 does, with its boxes pointed at the local server.</summary>
    Private Sub Open()
        Catalog = New frmCatalog(DataPath, "test-tag")
        Catalog.LoadCat()
        Catalog.Show()
        ' The boxes are filled after LoadCat and Show. This way the local server replaces whatever
        ' address the dialog loaded or defaulted to.
        Catalog.txtCatalogURL.Text = Server.URL
        Catalog.txtDLSource.Text = Server.URL
        Catalog.txtDownloadPath.Text = DataPath
    End Sub

    ''' <summary>Puts the catalogue files in the data folder and generates the catalogue.</summary>
    Private Sub Generate()
        ' Writing the three source files straight into DataPath lets regeneration run without any
        ' download step.
        File.WriteAllText(DataPath & "ls-R", LsR)
        File.WriteAllText(DataPath & "GUTINDEX.ALL", GutIndex)
        File.WriteAllText(DataPath & "catalogue.txt", OzCatalogue)
        Open()
        Click(Catalog.cmdRegenCatalogue)
    End Sub

    ''' <summary>
    ''' Gives the text of every list row, in the order the list shows them.
    ''' </summary>
    Private Function Titles() As String()
        Return Enumerable.Range(0, Catalog.ListView1.Items.Count).Select(Function(i) Catalog.ListView1.Items(i).Text).ToArray()
    End Function

    ''' <summary>
    ''' The title must be in the list: Array.IndexOf gives -1 otherwise, and Items(-1) throws. The
    ''' wait ends once lblTitle shows the chosen title.
    ''' </summary>
    Private Sub SelectTitle(Title As String)
        Dim Item As ListViewItem = Catalog.ListView1.Items(Array.IndexOf(Titles(), Title))
        Catalog.ListView1.FocusedItem = Item
        Item.Selected = True
        WaitFor(Function() Catalog.lblTitle.Text = Title, 2)
    End Sub

    <Fact>
    Public Sub DownloadButtons_FetchTheCatalogueFiles()
        Run(Sub()
                Open()
                Assert.Equal("NO", Catalog.lblLSRExists.Text)
                Click(Catalog.cmdDLLSR)
                Click(Catalog.cmdDLGUTINDEX)
                Assert.Equal(LsR, File.ReadAllText(DataPath & "ls-R"))
                Assert.Equal("YES", Catalog.lblGUTINDEXExists.Text)
                Assert.True(Catalog.cmdRegenCatalogue.Enabled)

                ' catalogue.txt comes from the PG-OZ site the code names, here through the proxy.
                clsShared.cSettings.sSet("ProxyAddress", "127.0.0.1")
                clsShared.cSettings.sSet("ProxyPort", New Uri(Server.URL).Port.ToString())
                Dim Asked = Answering(Sub() Click(Catalog.cmdDLOzCat), DialogResult.OK, DialogResult.No, DialogResult.OK)
                clsShared.cSettings.sSet("ProxyAddress", "")
                Assert.Equal(3, Asked.Count)
                Assert.Equal(OzCatalogue, File.ReadAllText(DataPath & "catalogue.txt"))
                Assert.Contains("http://gutenberg.net.au/catalogue.txt", Server.Requests)
                Assert.Equal("YES", Catalog.lblOZCATExists.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' The server's ls-R is replaced by a small HTML page before the dialog opens. The only message
    ''' must begin with the failure text, no ls-R file may be written, and the one thing opened
    ''' afterwards is ls-R.txt in the data folder.
    ''' </summary>
    <Fact>
    Public Sub DownloadButton_CatchesASmallErrorPage()
        File.WriteAllText(Server.Root & "ls-R", "<html><body>404 Not Found</body></html>")
        Run(Sub()
                Open()
                Dim Asked = Answering(Sub() Click(Catalog.cmdDLLSR), DialogResult.OK)
                Assert.StartsWith("Failed to download " & Server.URL & "ls-R", Asked.Single())
                Assert.False(File.Exists(DataPath & "ls-R"))
                Assert.Equal("NO", Catalog.lblLSRExists.Text)
            End Sub)
        Assert.Equal(DataPath & "ls-R.txt", Opened().Trim())
    End Sub

    ''' <summary>
    ''' Two dialogs are answered with OK. The opened address is the server URL followed by the file
    ''' name.
    ''' </summary>
    <Fact>
    Public Sub WebButtons_OpenTheFilesAddressInTheBrowser()
        Run(Sub()
                Open()
                Answering(Sub() Click(Catalog.cmdWEBGutIndex), DialogResult.OK, DialogResult.OK)
            End Sub)
        Assert.Equal(Server.URL & "GUTINDEX.ALL", Opened().Trim())
    End Sub

    ''' <summary>
    ''' Each line of GutIndex2.txt has the form &lt;/path&gt;,&lt;&gt;,&lt;&gt;,&lt;title&gt;. The
    ''' list is sorted by title, so "Alice's" comes before "Another", and both PG-OZ entries keep
    ''' their *PG-OZ* mark.
    ''' </summary>
    <Fact>
    Public Sub GenerateCatalogue_BuildsTheSortedTitleList()
        Run(Sub()
                Generate()
                Assert.Equal("Project Gutenberg: 8 titles.", Catalog.Text)
                Assert.Equal("Alice's Adventures in Wonderland, by Lewis Carroll", Titles()(0))
            End Sub)
        ' The candidate paths for a number (full, -0, short, tiny -8), old "xx.x" names in the
        ' heading's year folder, a "?" name tried from 9 down, PG-OZ entries; skipped: the header,
        ' Audio, no book, short OZ lines.
        Assert.Equal({"</1/1/11/11.txt>,<>,<>,<Alice's Adventures in Wonderland, by Lewis Carroll>",
                      "</0200021/0200021h.html>,<>,<>,<Another Oz Book *PG-OZ*>",
                      "</etext99/2lice10.txt>,<>,<>,<Lost Letter Book>",
                      "</etext98/oldbk10.txt>,<>,<>,<Old Book, by Old Author>",
                      "</0100011/0100011.txt>,<>,<>,<Oz Book by Oz Author *PG-OZ*>",
                      "</2/2/2/2222/2222.txt>,<>,<>,<Short Path Book, by A Writer>",
                      "</3/3333/3333-8.txt>,<>,<>,<Tiny Path Book>",
                      "</1/2/3/4/5/12345/12345-0.txt>,<>,<>,<Unicode Book, by Some Writer>"},
                     File.ReadAllLines(DataPath & "GutIndex2.txt"))
    End Sub

    ''' <summary>
    ''' The filter only takes effect after a pause, so the test waits up to 5 for the caption. "oz"
    ''' is typed in lower case yet matches both "Oz" titles. A PG-OZ entry's address uses
    ''' gutenberg.net.au, even though txtDLSource points at the local server.
    ''' </summary>
    <Fact>
    Public Sub Filter_NarrowsTheListAfterAPause_AndXClearsIt()
        Run(Sub()
                Generate()
                SelectTitle("Unicode Book, by Some Writer")
                Catalog.txtSearch.Text = "oz"
                Assert.True(WaitFor(Function() Catalog.Text = "Project Gutenberg: 2 items matching 'oz'.", 5))
                Assert.Equal("Another Oz Book *PG-OZ*", Titles()(0))
                SelectTitle("Oz Book by Oz Author *PG-OZ*")
                Assert.Equal({"Oz Book by Oz Author *PG-OZ*", "http://gutenberg.net.au/0100011/0100011.txt", "0100011.txt"}, {Catalog.lblTitle.Text, Catalog.txtUrl.Text, Catalog.lblFilename.Text})
                Click(Catalog.cmdClear)
                Assert.Equal("Project Gutenberg: 8 titles.", Catalog.Text)
                Assert.Equal(8, Titles().Length)
            End Sub)
    End Sub

    ''' <summary>
    ''' The first book is focused through SelectTitle and the second is only added to the selection;
    ''' both are saved. A title "X, by Y" becomes "Y - X (GUT n).txt". The address is Server.URL
    ''' followed by the listed path without its leading slash, for example "1/1/11/11.txt".
    ''' </summary>
    <Fact>
    Public Sub Download_SavesTheSelectedBooksUnderAuthorAndTitle()
        Dim Books As String = NewFolder()
        Run(Sub()
                Generate()
                Catalog.txtDownloadPath.Text = Books
                SelectTitle("Alice's Adventures in Wonderland, by Lewis Carroll")
                Assert.Equal(Server.URL & "1/1/11/11.txt", Catalog.txtUrl.Text)
                Catalog.ListView1.Items(Array.IndexOf(Titles(), "Short Path Book, by A Writer")).Selected = True
                Click(Catalog.cmdDownload)
                Assert.Equal("Your book(s) have been saved to " & Books, Catalog.tssStatus2.Text)
            End Sub)
        Assert.Equal("Alice was beginning to get very tired.", File.ReadAllText(Books & "Lewis Carroll - Alice's Adventures in Wonderland (GUT 11).txt"))
        Assert.Equal("A short book.", File.ReadAllText(Books & "A Writer - Short Path Book (GUT 2222).txt"))
        Assert.Equal(Books, Opened().Trim())
    End Sub

    ''' <summary>
    ''' RootDirectory = Books stores 12.txt under its bare name. Deleting the original means the
    ''' final read can only pass if Unzip recreated the file.
    ''' </summary>
    <Fact>
    Public Sub Unzip_UnpacksAZipWithValreVan()
        Dim Books As String = NewFolder()
        File.WriteAllText(Books & "12.txt", "zipped book")
        Dim Zip As New ValreVan.clsZip With {.RootDirectory = Books}
        Assert.True(Zip.Zip(Books & "12.zip", Books & "12.txt"))
        File.Delete(Books & "12.txt")
        Run(Sub()
                Open()
                Assert.True(CBool(CallPrivate(Catalog, "Unzip", Books & "12.zip", Books)))
            End Sub)
        Assert.Equal("zipped book", File.ReadAllText(Books & "12.txt"))
    End Sub

    ''' <summary>
    ''' A double click must show no message. It saves the book, hides the dialog and leaves the
    ''' saved path in FileToRead.
    ''' </summary>
    <Fact>
    Public Sub Read_DownloadsHidesAndHandsTheFileBack()
        Run(Sub()
                Generate()
                Dim Books As String = NewFolder()
                Catalog.txtDownloadPath.Text = Books
                SelectTitle("Short Path Book, by A Writer")
                Assert.Empty(Answering(Sub() CallPrivate(Catalog, "ListView1_DoubleClick", Catalog.ListView1, EventArgs.Empty), DialogResult.OK))
                Assert.False(Catalog.Visible)
                Assert.Equal(Books & "A Writer - Short Path Book (GUT 2222).txt", Catalog.FileToRead)
                Assert.True(File.Exists(Catalog.FileToRead))
            End Sub)
    End Sub

    <Fact>
    Public Sub AmazonProxyAndDefaults_AndTheBoxesAreKept()
        Run(Sub()
                Generate()
                SelectTitle("Another Oz Book *PG-OZ*")
                Assert.Equal("http://gutenberg.net.au/0200021/0200021h.html", Catalog.txtUrl.Text)
                Click(Catalog.cmdAmazon)
                WithDialogs(Sub(Dialog)
                                Dim Proxy = CType(Dialog, Spacejock.frmProxy)
                                Proxy.txtAddress.Text = "proxy.example"
                                Proxy.txtPort.Text = "3128"
                                Proxy.AcceptButton.PerformClick()
                            End Sub, Sub() Click(Catalog.cmdProxy))
                Assert.Equal("proxy.example", clsShared.cSettings.sGet("ProxyAddress"))
                clsShared.cSettings.sSet("ProxyAddress", "")
                Click(Catalog.cmdDefaults)
                Assert.Equal("http://www.gutenberg.org/dirs/", Catalog.txtDLSource.Text)

                Catalog.txtCatalogURL.Text = Server.URL
                Catalog.ListView1.Columns(0).Width = 333
                Catalog.Bounds = New Drawing.Rectangle(40, 50, 700, 500)
                CallPrivate(Catalog, "frmCatalog_FormClosing", Catalog, New FormClosingEventArgs(CloseReason.UserClosing, False))
                Assert.False(Catalog.Visible)
                Catalog.Dispose()
                Open()
                Assert.Equal(Server.URL, clsShared.cSettings.sGet("GutenCatalogURL"))
                Assert.Equal(333, Catalog.ListView1.Columns(0).Width)
                Assert.Equal(New Drawing.Rectangle(40, 50, 700, 500), Catalog.Bounds)
            End Sub)
        Assert.Equal("https://www.amazon.com/s?k=Another%20Oz%20Book&i=stripbooks&tag=test-tag", Opened().Trim())
    End Sub

    ''' <summary>
    ''' Without Generate, Open uses the GutIndex2.txt written here. The "?" name is resolved against
    ''' GutFiles.txt to 2lice10.txt. The title has no ", by", so the file name has no author part.
    ''' Here the request is recorded by path alone because no proxy is set.
    ''' </summary>
    <Fact>
    Public Sub QuestionMarkName_IsResolvedFromGutFiles()
        File.WriteAllText(DataPath & "GutIndex2.txt", "</etext99/?lice10.txt>,<>,<>,<Lost Letter Book>" & vbCrLf)
        File.WriteAllText(DataPath & "GutFiles.txt", "/etext98/x.txt" & vbLf & "/etext99/2lice10.txt" & vbLf)
        Directory.CreateDirectory(Server.Root & "etext99")
        File.WriteAllText(Server.Root & "etext99/2lice10.txt", "letters")
        Run(Sub()
                Open()
                SelectTitle("Lost Letter Book")
                Click(Catalog.cmdDownloadAndRead)
                Assert.Equal(DataPath & "Lost Letter Book (GUT 2lice10).txt", Catalog.FileToRead)
            End Sub)
        Assert.Contains("/etext99/2lice10.txt", Server.Requests)
    End Sub

    ''' <summary>
    ''' Appending "" makes Nothing and an empty string compare the same, so either way FileToRead
    ''' counts as unset.
    ''' </summary>
    <Fact>
    Public Sub Read_WithNothingChosen_AsksForABook()
        Run(Sub()
                Open()
                Dim Asked = Answering(Sub() Click(Catalog.cmdDownloadAndRead), DialogResult.OK)
                Assert.Equal({"Please select a book from the list first"}, Asked)
                Assert.Equal("", Catalog.FileToRead & "")
            End Sub)
    End Sub

    ''' <summary>
    ''' The count argument limits the search: with 0 the first entry is not found, even though it is
    ''' in the array. For "12345" the full path has a folder for each of the five digits, the short
    ''' path drops the last one (1/2/3/4), and the tiny path keeps only the first (1).
    ''' </summary>
    <Fact>
    Public Sub FindRec_FindsEachEndTheMiddleAndNothingElse()
        Dim Sorted() As String = {"/1/a.txt", "/1/b.txt", "/2/c.txt", "/3/d.txt", "/etext99/e.txt"}
        Run(Sub()
                Open()
                For i As Integer = 0 To Sorted.Length - 1
                    Assert.Equal(i, CInt(CallPrivate(Catalog, "FindRec", Sorted, Sorted.Length, Sorted(i))))
                Next
                Assert.Equal(-1, CInt(CallPrivate(Catalog, "FindRec", Sorted, Sorted.Length, "/2/b.txt")))
                Assert.Equal(-1, CInt(CallPrivate(Catalog, "FindRec", Sorted, 0, "/1/a.txt")))
                Assert.Equal("/1/2/3/4/5/12345/12345.txt", Catalog.BuildPathPlusFile("12345"))
                Assert.Equal("/1/2/3/4/12345/12345.txt", Catalog.BuildShortPathPlusFile("12345"))
                Assert.Equal("/1/12345/12345.txt", Catalog.BuildTinyPathPlusFile("12345"))
            End Sub)
    End Sub

End Class
