' Builds a local catalogue of Project Gutenberg titles, lets the user browse and search it, and
' downloads a chosen book for reading. Regenerating turns the ls-R directory listing into
' GutFiles.txt, matches each numbered GUTINDEX.ALL entry against that sorted file list to write
' GutIndex2.txt, optionally appends PG-OZ entries from catalogue.txt, and then sorts the result by
' title. LoadVer2Catalogue reads GutIndex2.txt into colItems, which a virtual ListView shows
' either directly or through colDisplayItems while a timer-driven filter is active. Picking a row
' fills the title, file name and URL fields through UpdateCurrent, and the download methods read
' those fields. A successful download-and-read stores the path in FileToRead and hides the form
' rather than closing it.
Imports Spacejock
Imports SJVars
Imports System.IO

Public Class frmCatalog
    ''' <summary>
    ''' Returns the path picked by DownloadAndRead. It is empty after ResetPick or when no
    ''' downloaded file could be found, and callers read it once the form has hidden itself.
    ''' </summary>
    Public ReadOnly Property FileToRead() As String
        Get
            FileToRead = mvarFileToRead
        End Get
    End Property

    Dim Initialising As Boolean
    ''' <summary>
    ''' FindRec returns this when nothing matches. ParseVer2GutindexAll compares against it to
    ''' decide whether to try the next path layout.
    ''' </summary>
    Private Const NOT_FOUND As Short = -1

    Private WithEvents InetForm As clsInternet = New clsInternet(clsShared.cLog)

    ''' <summary>
    ''' Ends with a separator once the constructor has run. Several methods build paths with &amp;
    ''' or + rather than Path.Combine, so they rely on that.
    ''' </summary>
    Dim sDataPath As String

    Private Const LSFile As String = "ls-R"
    ''' <summary>
    ''' Default for the catalogue source field; cmdDefaults_Click and ReadSettings fall back to it.
    ''' </summary>
    Private Const BooksHtml As String = "http://www.gutenberg.org/dirs/"
    ''' <summary>
    ''' Default download root. UpdateCurrent joins the value in txtDLSource, which starts out as
    ''' this, to each book's stored path.
    ''' </summary>
    Private Const BookRoot As String = "http://www.gutenberg.org/dirs/"
    Private Const USCatalogFile As String = "GUTINDEX.ALL"
    Private Const AusCatalogFile As String = "catalogue.txt"
    Private Const AusCatalogURL As String = "http://gutenberg.net.au/catalogue.txt"
    Private Const AusURL As String = "http://gutenberg.net.au/"
    ''' <summary>
    ''' Added to the end of every PG-OZ title. UpdateCurrent checks for it to choose the Australian
    ''' base URL, and cmdAmazon_Click strips it before searching.
    ''' </summary>
    Private Const PGOZTAG As String = "*PG-OZ*"
    ''' <summary>
    ''' Written by ParseVer2GutindexAll, appended to by ParseAusCatalogue, sorted by
    ''' SortVer2Catalogue and read by LoadVer2Catalogue; each line holds four angle-bracketed
    ''' fields: path, two empty fields, title.
    ''' </summary>
    Private Const yBook2CatalogueFile As String = "GutIndex2.txt"

    Dim UnzipOK As Boolean
    Dim InAustralia As Boolean

    ''' <summary>
    ''' Both are set by DownloadAndUnpack and read afterwards by DownloadAndRead, so they describe
    ''' the most recent download attempt.
    ''' </summary>
    Dim ShortFilename As String
    Dim LongFilename As String

    Public Sub New(ByVal DataPath As String, ByVal AssocID As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'translation
        clsShared.cLang.TranslateForm(Me)

        ' This must run before ReadSettings, which falls back to sDataPath when no book path is
        ' stored or the stored folder no longer exists.
        sDataPath = clsShared.cFile.AddSlashIfMissing(DataPath)

        ' This replaces the field's initial value and is passed to the title search in
        ' cmdAmazon_Click.
        AssociatesID = AssocID

        'set defaults etc
        ReadSettings()

        'Catalogue files check
        ScanSourceFiles()

        clsShared.cSubs.NormalMouse()
    End Sub

    Private Sub cmdAmazon_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdAmazon.Click
        Dim cAmazon As clsAmazon

        cAmazon = New clsAmazon(clsShared.cLog)
        Dim strBook As String = lblTitle.Text
        ' The PG-OZ marker is removed so the search receives only the title text from lblTitle.
        strBook = Replace(strBook, PGOZTAG, "")
        cAmazon.SeekOnAmazon(strBook, True, AssociatesID)

    End Sub

    Private Sub cmdDefaults_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDefaults.Click
        txtCatalogURL.Text = BooksHtml
        txtDLSource.Text = BookRoot
        txtDownloadPath.Text = sDataPath
    End Sub

    Private Sub cmdDownload_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDownload.Click
        Dim li As ListViewItem

        ' Each selected row is focused in turn so that UpdateCurrent refreshes txtUrl, lblFilename
        ' and lblTitle, which DownloadAndUnpack reads. Without that step every pass would download
        ' the previously focused book again.
        With ListView1
            For i As Integer = 0 To .Items.Count - 1
                li = .Items(i)
                If li.Selected = True Then
                    .FocusedItem = li
                    UpdateCurrent()
                    DownloadAndUnpack()
                End If
            Next i
        End With

        'report
        tssStatus2.Text = "Your book(s) have been saved to " & txtDownloadPath.Text

        ' The output folder is opened after the loop even if no download succeeded, and a failure
        ' to open it is ignored.
        Try
            clsShared.cFile.RunFile(txtDownloadPath.Text)
        Catch ex As Exception
        End Try

    End Sub

    Private Function DownloadAndUnpack() As Boolean
        'returns TRUE if the file was downloaded, it doesn't matter whether Unzip worked or not

        Dim ReadPath As String
        Dim strBook As String
        Dim ReturnValue As Boolean

        ReturnValue = False

        ' UpdateCurrent puts "-" here when no row is focused, so this means nothing has been
        ' picked.
        If txtUrl.Text = "-" Then
            MsgBox(clsShared.cLang.GetTranslation("Please select a book from the list first"))
        ElseIf clsShared.cFile.FolderExists(txtDownloadPath.Text) = False Then
            MsgBox(clsShared.cLang.GetTranslation("Invalid output folder. Please fix it."))
        Else
            Dim FilesAsText As String = ""
            'new for Gutenberg version 2 - if the filename contains a ? then get the right character from Gutfiles.txt

            ShortFilename = lblFilename.Text
            Dim strUrl As String = txtUrl.Text
            If (lblFilename.Text.Contains("?")) Then
                'open the 'GutFiles.txt' file in the data folder which has ALL Gutenberg files and find the book
                clsShared.cFile.LoadTextFile(IO.Path.Combine(sDataPath, "GutFiles.txt"), FilesAsText, False)
                ' A "?" in the file name stands for one unknown character. GutFiles.txt is
                ' searched from the end for the name minus its first character, and the character
                ' just before that match fills the "?". For example, "?1234.txt" matching
                ' ".../81234.txt" gives "81234.txt".
                Dim PosDelChar As Integer = InStrRev(FilesAsText, Mid(lblFilename.Text, 2))
                If PosDelChar > 0 Then
                    Dim delimit As String = Mid(FilesAsText, PosDelChar - 1, 1)
                    ShortFilename = Replace(lblFilename.Text, "?", delimit)
                    ' The URL gets the same replacement, so it and ShortFilename name the same
                    ' file.
                    strUrl = Replace(strUrl, lblFilename.Text, ShortFilename)
                End If
            End If

            'v1.19: prepend file name with author

            Try
                ReadPath = txtDownloadPath.Text
                strBook = lblTitle.Text
                clsShared.cFile.CleanString(strBook)
                Dim Prefix As String = ""
                ' The title is split at its last " by ". For "Title, by Author", Prefix becomes
                ' "Author - " and strBook becomes "Title,", which loses its trailing comma below.
                If strBook.ToLower.Contains(" by ") Then
                    Prefix = Mid(strBook, InStrRev(strBook, " by ", -1, CompareMethod.Text) + 4) & " - "
                    strBook = Strings.Left(strBook, InStrRev(strBook, " by ", -1, CompareMethod.Text) - 1)
                    If strBook.EndsWith(",") Then strBook = strBook.Substring(0, strBook.Length - 1)
                    strBook = strBook.Trim
                    strBook = clsShared.cText.RemoveDblSpaces(strBook)
                End If

                ' The saved name keeps the book file's extension, so a zip is unpacked below.
                LongFilename = Prefix & strBook & " (GUT " & clsShared.cFile.Fileroot(ShortFilename) & ")." & clsShared.cFile.ExtOnly(ShortFilename)

                ' An empty folder falls back to the data folder. The field is written back so that
                ' DownloadAndRead and StoreSettings use the folder actually used for the download.
                If ReadPath = "" Then ReadPath = sDataPath
                txtDownloadPath.Text = ReadPath

                clsShared.cSubs.BusyMouse()
                Dim LongFilePath As String = IO.Path.Combine(ReadPath, LongFilename)
                Dim cInet As New clsInternet(clsShared.cLog)
                ' A True result is returned before the unzip step, so DownloadAndRead goes on to
                ' look for the saved file even when unpacking fails.
                If cInet.DownloadFile(clsShared.cSettings, strUrl, LongFilePath, True) = True Then
                    ReturnValue = True

                    If clsShared.cFile.ExtOnly(LongFilePath).ToLower = "zip" Then Unzip(LongFilePath, ReadPath)
                End If
            Catch ex As Exception
                tssStatus.Text = ex.Message
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

            ' The busy cursor is restored on both paths, because the Catch above does not rethrow.
            clsShared.cSubs.NormalMouse()
        End If

        DownloadAndUnpack = ReturnValue

    End Function

    Private Sub cmdDownloadAndRead_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdDownloadAndRead.Click
        DownloadAndRead()
    End Sub

    Private Sub DownloadAndRead()
        Dim TextFile As String
        Dim sFinalFile As String

        If DownloadAndUnpack() = True Then
            TextFile = IO.Path.Combine(txtDownloadPath.Text, clsShared.cFile.Fileroot(ShortFilename) & "." & clsShared.cFile.ExtOnly(ShortFilename))
            sFinalFile = IO.Path.Combine(txtDownloadPath.Text, LongFilename)

            ' TextFile is the server's short name and sFinalFile the author-and-title name. When
            ' the short-named file exists, any old final file is erased first, because Rename
            ' fails when its target already exists.
            If clsShared.cFile.FileExists(TextFile) = True Then
                clsShared.cFile.EraseFile(sFinalFile)
                Rename(TextFile, sFinalFile)
            End If

            ' The final name is preferred, then the short name. If neither exists, FileToRead is
            ' empty and the form stays open for the user.
            If (clsShared.cFile.FileExists(sFinalFile)) Then
                mvarFileToRead = sFinalFile
                ExitForm()
            ElseIf (clsShared.cFile.FileExists(TextFile)) Then
                mvarFileToRead = TextFile
                ExitForm()
            Else
                mvarFileToRead = ""
                MsgBox(clsShared.cLang.GetTranslation("Cannot determine the file name, please open manually from") & " " & txtDownloadPath.Text)
            End If
        End If
    End Sub

    Private Sub cmdFind_Click(eventSender As Object, eventArgs As EventArgs)
        FindFirst()
    End Sub

    Private Sub cmdFindNext_Click(eventSender As Object, eventArgs As EventArgs)
        FindNext()
    End Sub

    Private Sub FindFirst()
        Dim strFind As String
        Dim li As ListViewItem

        strFind = txtSearch.Text
        If strFind = "" Then
            MsgBox(clsShared.cLang.GetTranslation("Please enter one or more words to search for"))
        Else
            ' Subitems are not searched. In virtual mode the ListView raises SearchForVirtualItem,
            ' and its handler does the case-insensitive substring match starting from the top.
            li = ListView1.FindItemWithText(strFind, False, 0)
            If li Is Nothing Then MsgBox(clsShared.cLang.GetTranslation("No matches")) : Exit Sub
            ListView1.FocusedItem = li
            li.Selected = True
            li.EnsureVisible()
            UpdateCurrent()
        End If
    End Sub

    Private Sub FindNext()
        Dim strFind As String
        Dim li As ListViewItem

        If ListView1.Items.Count = 0 Then Exit Sub

        strFind = LCase(txtSearch.Text)
        If strFind = "" Then
            MsgBox(clsShared.cLang.GetTranslation("Please enter one or more words to search for"))
        Else
            ' With nothing focused, the search starts as if row 0 were focused.
            If ListView1.FocusedItem Is Nothing Then ListView1.FocusedItem = ListView1.Items(0)
            ' The start index is two past the focused row because SearchForVirtualItem counts rows
            ' from 1 and tests Row >= StartIndex. A focused index of 4 gives StartIndex 6, so the
            ' first row tested is index 5, just below the focused one.
            li = ListView1.FindItemWithText(strFind, False, ListView1.FocusedItem.Index + 2)
            If li Is Nothing Then
                ' When nothing matches below, the search wraps round by restarting from the top.
                FindFirst()
                Exit Sub
            End If
            'the next lines are the same as FindFirst
            ListView1.FocusedItem.Selected = False
            ' The old focused row was deselected first, so only the new match stays selected.
            ListView1.FocusedItem = li
            li.Selected = True
            li.EnsureVisible()
            UpdateCurrent()
        End If
    End Sub
    Private Sub FindPrev()
        Dim strFind As String
        Dim li As ListViewItem

        If ListView1.Items.Count = 0 Then Exit Sub

        strFind = LCase(txtSearch.Text)
        If strFind = "" Then
            MsgBox(clsShared.cLang.GetTranslation("Please enter one or more words to search for"))
        Else
            ' With nothing focused, the last row becomes the focus, so the backward scan starts
            ' just above it.
            If ListView1.FocusedItem Is Nothing Then ListView1.FocusedItem = ListView1.Items(ListView1.Items.Count - 1)
            ' Index - 1 is the row above the focused one in the list shown.
            For i As Integer = ListView1.FocusedItem.Index - 1 To 0 Step -1
                li = ListView1.Items(i)
                ' InStr with a text compare matches anywhere in the title regardless of case, and
                ' a non-zero position counts as True. Reading Items(i) in virtual mode fetches the
                ' row through RetrieveVirtualItem.
                If InStr(li.Text, strFind, CompareMethod.Text) Then
                    'the next lines are the same as FindFirst
                    ListView1.FocusedItem.Selected = False
                    ListView1.FocusedItem = li
                    li.Selected = True
                    li.EnsureVisible()
                    UpdateCurrent()
                    Exit Sub
                End If
            Next i
            ' If nothing matches above the focused row, the search falls back to the first match
            ' from the top.
            FindFirst()
        End If
    End Sub

    Private Sub cmdProxy_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdProxy.Click
        Dim ProxyForm As New frmProxy(clsShared.cSettings, clsShared.cLog)
        ' frmProxy receives the same cSettings object that every DownloadFile call in this form is
        ' given.
        ProxyForm.ShowDialog()
    End Sub

    Private Sub cmdRegenCatalogue_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdRegenCatalogue.Click
        If RegenVer2Catalogue() = True Then
            LoadVer2Catalogue()
        End If
    End Sub

    Private Function RegenVer2Catalogue() As Boolean
        Dim blnOK As Boolean
        Dim AusCatalogPath As String

        blnOK = False

        ' The filter timer is stopped so TimerFilter_Tick cannot rebuild colDisplayItems while the
        ' catalogue is being rebuilt. It is started again at the end whatever the outcome.
        TimerFilter.Stop()

        'get the files
        If ParseLSLR() = True Then
            ' The order matters. ParseLSLR writes GutFiles.txt, which this step sorts and
            ' searches. The PG-OZ lines are then appended to the file this step created, and
            ' sorting comes last so that it covers both sources.
            If ParseVer2GutindexAll() = True Then
                blnOK = True
                AusCatalogPath = IO.Path.Combine(sDataPath, AusCatalogFile)
                ' The Australian catalogue is optional; if the file is missing, only the US
                ' entries are used.
                If clsShared.cFile.FileExists(AusCatalogPath) Then ParseAusCatalogue()

                SortVer2Catalogue()
            End If
        End If

        ' These run even when parsing failed, so the status labels and the list match whatever
        ' files are now on disk.
        ScanSourceFiles()
        LoadVer2Catalogue()
        TimerFilter.Start()

        RegenVer2Catalogue = blnOK

    End Function

    Private Sub SortVer2Catalogue()
        Const sSeparator As String = "#@#"
        Dim GutenTextPath As String
        Dim saGut2File() As String
        Dim sSplit() As String
        Dim i As Integer
        Dim sFinalString As String

        GutenTextPath = IO.Path.Combine(sDataPath, yBook2CatalogueFile)

        clsShared.cSubs.BusyMouse()
        tssStatus2.Text = "Sorting catalogue"
        Application.DoEvents()
        saGut2File = clsShared.cFile.TextFileIntoArray(GutenTextPath)

        ' UBound above 1 means at least three lines; a shorter file is left unsorted.
        If UBound(saGut2File) > 1 Then
            For i = 0 To saGut2File.Length - 1
                ' Each line is split at its first comma and the halves are swapped around "#@#".
                ' So "</1/2/12/12.txt>,<>,<>,<Title>" becomes "<>,<>,<Title>#@#</1/2/12/12.txt>".
                ' Every line then starts with the same "<>,<>,<", so the sort orders them by
                ' title.
                sSplit = Split(saGut2File(i), ",", 2)
                If UBound(sSplit) = 1 Then
                    sFinalString = sSplit(1) & sSeparator & sSplit(0)
                    ' Double quotes are stripped from the whole swapped line before sorting.
                    sFinalString = Replace(sFinalString, Chr(34), "")
                    saGut2File(i) = sFinalString
                End If
            Next

            cArray.SortStrings(saGut2File)

            For i = 0 To saGut2File.Length - 1
                ' Splitting at the separator undoes the swap and restores the path-first layout
                ' that LoadVer2Catalogue expects.
                sSplit = Split(saGut2File(i), sSeparator, 2)
                If UBound(sSplit) = 1 Then
                    sFinalString = sSplit(1) & "," & sSplit(0)
                    saGut2File(i) = sFinalString
                End If
            Next

            tssStatus2.Text = "Writing sorted catalogue"
            Application.DoEvents()
            ' The sorted lines overwrite GutIndex2.txt, joined with CRLF.
            clsShared.cFile.WriteTextFile(GutenTextPath, Join(saGut2File, vbCrLf), False)
            tssStatus2.Text = "Catalogue ready"
            Application.DoEvents()
        End If
        clsShared.cSubs.NormalMouse()

    End Sub

    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs)
        ExitForm()
    End Sub

    Private Sub cmdWebCat_Click(eventSender As Object, eventArgs As EventArgs)
        Dim cWWW As New clsWww(clsShared.cLog)

        MsgBox("Your web browser will now open with the Gutenberg index displayed." & vbCrLf & "Download the files 'LS-R' (NOT LS-lR!) and 'GUTINDEX.ALL' and save them to " & sDataPath & vbCrLf & "Afterwards, click Regen Catalogue to create a catalogue from the data.")
        cWWW.WebSiteVisit("http://www.gutenberg.net/dirs/")

        If MsgBox("Click OK once you've downloaded 'LS-R' and 'Gutindex.all'", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            'check whether catalogue files exist
            ScanSourceFiles()
        End If

    End Sub

    ''' <summary>
    ''' A public entry point so code outside the form can load the catalogue into the list.
    ''' </summary>
    Public Sub LoadCat()
        LoadVer2Catalogue()
    End Sub

    ''' <summary>
    ''' Holds every catalogue row, keyed by its 1-based record number as a string.
    ''' RetrieveVirtualItem looks rows up by that key, so the keys have to run from 1 to Count with
    ''' no gaps.
    ''' </summary>
    Private colItems As New Collection
    ''' <summary>
    ''' Holds the rows matching the current filter, re-keyed from 1 to n by DisplayFilteredList. The
    ''' ListViewItem objects are shared with colItems, not copied.
    ''' </summary>
    Private colDisplayItems As New Collection

    ''' <summary>
    ''' Rebuilds colItems from GutIndex2.txt and shows it in the virtual list. An exception is
    ''' logged and shown in the status bar, leaving the list as far as it got.
    ''' </summary>
    Private Sub LoadVer2Catalogue()
        Dim GutenTextPath As String
        Dim FileStream As StreamReader
        Dim sTextLine As String = ""
        Dim mListItem As ListViewItem
        Dim aFields() As String
        Dim CurRecord As Integer = 0

        Try
            TimerFilter.Stop()

            'so data can't be tampered with by the display routines
            ListView1.VirtualMode = False

            colItems.Clear()

            GutenTextPath = IO.Path.Combine(sDataPath, yBook2CatalogueFile)

            ' Without a catalogue file the list stays empty and non-virtual, and the window title
            ' tells the user what to do.
            If clsShared.cFile.FileExists(GutenTextPath) = False Then
                tssStatus.Text = "No catalogue file. See the SETUP tab to create one."
                Text = "Project Gutenberg: Create a catalogue to begin."
                Exit Sub
            End If

            clsShared.cSubs.BusyMouse()
            Application.DoEvents()

            'reload
            FileStream = clsShared.cFile.OpenAsciiFile(GutenTextPath)

            While Not FileStream.EndOfStream

                sTextLine = FileStream.ReadLine()

                If sTextLine <> "" Then
                    ' Fields are separated by ">,<". The outer "<" of the first field and ">" of
                    ' the last remain and are stripped below. "</1/2/12/12.txt>,<>,<>,<Title>"
                    ' gives "/1/2/12/12.txt", "", "" and "Title". A line without exactly four
                    ' fields is skipped and uses no record number.
                    aFields = Split(sTextLine, ">,<")
                    If aFields.Length = 4 Then

                        CurRecord += 1
                        For i As Integer = 0 To aFields.Length - 1
                            aFields(i) = Replace(aFields(i), "<", "")
                            aFields(i) = Replace(aFields(i), ">", "")
                        Next

                        ' The title becomes the item text. Subitem 3 holds the file name from the
                        ' path, and the other added subitems stay blank.
                        mListItem = New ListViewItem(Trim(aFields(3)))
                        mListItem.SubItems.Add("")
                        mListItem.SubItems.Add("")
                        mListItem.SubItems.Add(clsShared.cFile.FileOnly(aFields(0)))
                        mListItem.SubItems.Add("")
                        ' The 1-based record number in the full catalogue.
                        mListItem.SubItems(1).Tag = CurRecord
                        ' The path keeps its leading slash; UpdateCurrent drops it with Mid(...,
                        ' 2) before prefixing a base URL.
                        mListItem.Tag = aFields(0) 'for loading

                        ' The key matches CurRecord, which rises only for accepted lines, so the
                        ' keys stay consecutive.
                        colItems.Add(mListItem, CStr(CurRecord))

                    End If
                End If

            End While

            FileStream.Close()
            clsShared.cSubs.NormalMouse()

            'should be inserted now
            DisplayFullList()

            TimerFilter.Start()
        Catch ex As Exception
            ' The reader may still be Nothing if the error came before the file was opened.
            If FileStream IsNot Nothing Then FileStream.Close()
            clsShared.cSubs.NormalMouse()
            tssStatus.Text = ex.Message
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            TimerFilter.Start()
        End Try

    End Sub

    Private Sub DisplayFullList()
        ' Virtual mode is turned on only when there are rows. Setting VirtualListSize before
        ' VirtualMode lets the ListView fetch rows through RetrieveVirtualItem, which reads the
        ' collection that ListIsFiltered selects.
        If colItems.Count > 0 Then
            'the magic line
            ListView1.VirtualListSize = colItems.Count
            ListView1.VirtualMode = True
        End If
        Text = "Project Gutenberg: " & colItems.Count & " titles."
    End Sub

    Private Function Unzip(ByVal Zipfile As String, ByVal OutputFolder As String) As Boolean
        On Error GoTo oops

        Unzip = False

        clsShared.cFile.MkMissingDir(OutputFolder)

        ' A name that is not a zip counts as success, and nothing is unpacked.
        If LCase(clsShared.cFile.ExtOnly(Zipfile)) = "zip" Then
            Dim cZip As New ValreVan.clsUnZip(Zipfile)
            If cZip.UnPackAll(OutputFolder) = True Then
                tssStatus2.Text = "Unpacked " & Zipfile & " to " & OutputFolder
                Unzip = True
                Exit Function
            Else
                MsgBox("Error unpacking zip file")
            End If
        Else
            Unzip = True
            Exit Function
        End If
        Exit Function

oops:
        ' On error number 75 the error is logged and execution resumes at the line after the one
        ' that failed. Any other error puts its description in the status bar and the function
        ' ends with whatever value Unzip already holds.
        If Err.Number <> 75 Then
            tssStatus2.Text = "Unzip: " & Err.Description
        Else
            clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
            Resume Next
        End If

    End Function

    ''' <summary>
    ''' Settings are stored on every exit. The form is hidden rather than closed, so the instance
    ''' and FileToRead stay available to the caller.
    ''' </summary>
    Private Sub ExitForm()
        'Do Shutdown here, called on Cancel and X

        StoreSettings()

        Hide()
        Application.DoEvents()

    End Sub

    Private Sub StoreSettings()
        ' The key names must match those read in ReadSettings; "Gutenberg" is also the section
        ' that frmCatalog_Load reads the window and column layout from.
        clsShared.cSettings.sSet("BookPath", txtDownloadPath.Text)
        clsShared.cSettings.sSet("GutenCatalogURL", txtCatalogURL.Text)
        clsShared.cSettings.sSet("GutenDownloadPath", txtDLSource.Text)

        clsShared.cSettings.StoreWindowSettings("Gutenberg", Me)

        clsShared.cSettings.StoreColumnSettings("Gutenberg", ListView1)

    End Sub

    Dim mvarFileToRead As String

    Public Sub ResetPick()
        ' After this, FileToRead returns an empty string until DownloadAndRead picks a book again.
        mvarFileToRead = ""
    End Sub

    Private Sub ReadSettings()
        Try
            'see also Wizard

            txtDownloadPath.Text = clsShared.cSettings.sGet("BookPath", sDataPath)

            ' A stored folder that has since been removed would fail the folder check in
            ' DownloadAndUnpack, so the data folder is used instead.
            If (Not clsShared.cFile.FolderExists(txtDownloadPath.Text)) Then
                txtDownloadPath.Text = sDataPath
            End If

            txtCatalogURL.Text = clsShared.cSettings.sGet("GutenCatalogURL", BooksHtml)

            txtDLSource.Text = clsShared.cSettings.sGet("GutenDownloadPath", BookRoot)

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Function ParseLSLR() As Boolean
        ' Any error is logged and execution resumes at the next line, so a bad line is skipped
        ' rather than ending the parse.
        On Error GoTo oops
        ParseLSLR = False

        'find the ls-R file
        Dim LSLRPath As String

        LSLRPath = IO.Path.Combine(sDataPath, LSFile)

        ' Without ls-R the function returns False and leaves any existing GutFiles.txt untouched.
        If clsShared.cFile.FileExists(LSLRPath) = False Then Exit Function

        Dim ioTextFile As IO.StreamReader
        Dim sLine As New System.Text.StringBuilder
        Dim x As Short
        Dim y As Short
        Dim BookLibID As String
        Dim strExt As String
        Dim SpacePos As Short
        Dim BookID As String
        Dim FoundDir As Boolean = False

        BookLibID = ""

        ioTextFile = clsShared.cFile.OpenAsciiFile(IO.Path.Combine(sDataPath, LSFile))

        Dim iFileRead As Short = 0
        Dim iTotalCharsRead As Long
        Dim sTextLine As String

        ' The size in KB is used only for the progress text. The plain + works because sDataPath
        ' ends with a separator.
        Dim iTotalKB As Long = clsShared.cFile.FileSize(sDataPath + LSFile) \ 1024

        ' This stays False in this method, so each file line is appended whole. If it were True,
        ' only the last space-separated word would be taken as the name.
        Dim UseLastWord As Boolean = False

        While Not ioTextFile.EndOfStream

            sTextLine = ioTextFile.ReadLine()
            iFileRead += 1
            ' Two characters are added per line for the line break, giving an approximate byte
            ' count for progress and a non-zero total whenever any line was read.
            iTotalCharsRead += sTextLine.Length + 2

            ' The listing alternates between a directory header and the files under it, ended by a
            ' blank line. FoundDir records which of the two the reader is in.
            If Not FoundDir Then
                x = CShort(InStr(sTextLine, ".", CompareMethod.Binary))
                y = CShort(InStr(sTextLine, ":", CompareMethod.Binary))

                ' Requiring y > x + 1 means there must be text between the dot and the colon, so a
                ' bare ".:" is not taken as a header.
                If x > 0 And y > x + 1 Then
                    ' A directory header starts with "." and ends with ":"; "./1/2/12:" gives
                    ' BookLibID "/1/2/12".
                    If x = 1 And y = Len(sTextLine) Then
                        'Set Directory
                        FoundDir = True
                        BookLibID = Mid(sTextLine, 2, Len(sTextLine) - 2)
                    End If
                End If

            Else
                ' A blank line ends the current directory's file list, so the next header is
                ' looked for.
                If Trim(sTextLine) = "" Then
                    FoundDir = False
                Else
                    'File
                    strExt = clsShared.cFile.ExtOnly(sTextLine).ToLower

                    If strExt <> "" Then
                        ' An extension passes when it appears inside "htmltxtzip", which keeps
                        ' txt, html and zip entries.
                        If "htmltxtzip".Contains(strExt) Then
                            If UseLastWord Then
                                SpacePos = CShort(InStrRev(sTextLine, " ", -1, CompareMethod.Binary))
                                BookID = BookLibID & "/" & Trim(Mid(sTextLine, SpacePos))
                            Else
                                ' The directory and name are joined, so "/1/2/12" and "12.txt"
                                ' give "/1/2/12/12.txt". That is the same form BuildPathPlusFile
                                ' produces for lookups.
                                BookID = BookLibID & "/" & sTextLine
                            End If

                            sLine.AppendLine(BookID)
                        End If
                    End If

                End If
            End If

            ' Every 1000 lines the status bar shows progress and cDelay.DoEvents lets the form
            ' stay responsive.
            If iFileRead = 1000 Then
                tssStatus2.Text = "ls-R: " & Math.Round(iTotalCharsRead / 1024, 0) & " of " & iTotalKB & " kb"
                cDelay.DoEvents()
                iFileRead = 0
            End If
        End While

        ioTextFile.Close()

        ' Written one path per line. ParseVer2GutindexAll sorts and binary-searches this list, and
        ' DownloadAndUnpack searches it as raw text to fill a "?" in a file name.
        clsShared.cFile.WriteAsciiForced(IO.Path.Combine(sDataPath, "GutFiles.txt"), sLine.ToString)

        ' Returns True when ls-R had any content, even if no entry qualified.
        If iTotalCharsRead > 0 Then ParseLSLR = True

        Exit Function
oops:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    Private Function ParseVer2GutindexAll() As Boolean
        'search for gutindex.all

        Dim ReturnValue As Boolean = False
        Dim gutFileID As String
        Dim FileStream As StreamWriter
        Dim strEntry As String
        Dim Position As Short
        Dim Position2 As Integer
        Dim PositionOfChar As Integer
        Dim TestString As String = ""
        Dim TestString2 As String = ""
        Dim AlternativeFile As String = ""
        Dim i As Integer
        Dim thePickedOne As Integer
        Dim GutFilesTxt As String()
        Dim Gutindex As Integer
        Dim SearchForFile As String
        Dim NumRec As Integer
        Dim BookFound As Boolean
        Dim LongFilesPos As Boolean

        Const FlagSearch As String = "xx.x"
        Const LongFilesStart As String = "<==Start GUTINDEX.ALL listings==>"

        If clsShared.cFile.FileExists(IO.Path.Combine(sDataPath, USCatalogFile)) = True Then
            Try
                ' Used to build "/etext" paths for entries that have no numbered file. GUTINDEX
                ' header lines met later in the file replace it.
                gutFileID = "93" 'default value

                'progress
                tssStatus2.Text = "Reading GutFiles.txt"
                Application.DoEvents()
                GutFilesTxt = clsShared.cFile.TextFileIntoArray(IO.Path.Combine(sDataPath, "GutFiles.txt"))

                'sort the list so we can use a binary search
                tssStatus2.Text = "Sorting data"
                Application.DoEvents()
                NumRec = GutFilesTxt.Length
                ' Sorting is required because FindRec is a binary search. NumRec is read before
                ' sorting, which does not change the length.
                cArray.SortStrings(GutFilesTxt)

                'now read Gutindex.all
                Dim GutindexTxt() As String
                GutindexTxt = clsShared.cFile.TextFileIntoArray(sDataPath + USCatalogFile)
                Dim intEntries As Integer

                tssStatus2.Text = "Writing data"
                Application.DoEvents()
                ' GutIndex2.txt is rewritten from scratch here, and ParseAusCatalogue appends to
                ' it later.
                FileStream = clsShared.cFile.OpenOutputStream(IO.Path.Combine(sDataPath, yBook2CatalogueFile))

                intEntries = GutindexTxt.Length()
                Dim NumListed As Integer

                For Gutindex = 0 To intEntries - 1

                    NumListed += 1

                    BookFound = False

                    strEntry = GutindexTxt(Gutindex)
                    strEntry = Trim(strEntry)

                    If strEntry.Length() > 0 Then
                        ' Lines before this marker are ignored, and once the marker is seen
                        ' LongFilesPos stays True for the rest of the file.
                        If clsShared.cText.StringContains(strEntry, LongFilesStart) Then LongFilesPos = True
                        ' The status bar shows progress every 250 lines, and events are pumped so
                        ' the window repaints.
                        If NumListed >= 250 Then
                            tssStatus2.Text = "Line " & Gutindex + 1 & " of " & intEntries
                            Application.DoEvents()
                            NumListed = 0
                        End If
                        If LongFilesPos = True Then
                            If strEntry.StartsWith("GUTINDEX.") Then
                                ' A "GUTINDEX." header supplies its last two characters as the new
                                ' gutFileID.
                                gutFileID = Strings.Right(strEntry, 2)
                            ElseIf strEntry.StartsWith("GUTINDEX-") Then
                                ' The year's last two digits, zero-based characters 11 and 12, so
                                ' "GUTINDEX-1998" gives "98".
                                gutFileID = strEntry.Substring(11, 2)
                            End If

                            'test for number at end
                            Position = InStrRev(strEntry, " ")
                            ' The last space-separated word is the candidate book number, so
                            ' "Title, by Author   12345" gives TestString "12345".
                            If Position > 0 Then
                                TestString = Trim(Mid(strEntry, Position)) 'trimmed
                                TestString2 = TestString

                                If IsNumeric(TestString) Then
                                    ' Candidates are tried until one is found: the full digit
                                    ' path, then with -0 and -8, then the short path without the
                                    ' last digit level, with -0 and -8, then the tiny path with -8
                                    ' and -0, and last the bare number. For "12345" the first is
                                    ' "/1/2/3/4/5/12345/12345.txt".
                                    SearchForFile = BuildPathPlusFile(TestString)

                                    thePickedOne = FindRec(GutFilesTxt, NumRec, SearchForFile)
                                    If (thePickedOne = NOT_FOUND) Then

                                        thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(SearchForFile, ".txt", "-0.txt"))
                                        If (thePickedOne > 0) Then
                                            TestString2 = TestString
                                            ' TestString takes the suffix, while TestString2 keeps
                                            ' the bare number that is later removed from the title
                                            ' text.
                                            TestString = TestString & "-0"
                                        End If
                                    End If
                                    If (thePickedOne = NOT_FOUND) Then

                                        thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(SearchForFile, ".txt", "-8.txt"))
                                        If (thePickedOne > 0) Then
                                            TestString2 = TestString
                                            TestString = TestString & "-8"
                                        End If
                                    End If

                                    If (thePickedOne = NOT_FOUND) Then
                                        SearchForFile = BuildShortPathPlusFile(TestString)
                                        thePickedOne = FindRec(GutFilesTxt, NumRec, SearchForFile)
                                    End If

                                    If (thePickedOne = NOT_FOUND) Then

                                        thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(SearchForFile, ".txt", "-0.txt"))
                                        If (thePickedOne > 0) Then
                                            TestString2 = TestString
                                            TestString = TestString & "-0"
                                        End If
                                    End If
                                    If (thePickedOne = NOT_FOUND) Then
                                        thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(SearchForFile, ".txt", "-8.txt"))
                                        If (thePickedOne > 0) Then
                                            TestString2 = TestString
                                            TestString = TestString & "-8"
                                        End If
                                    End If
                                    If (thePickedOne = NOT_FOUND) Then
                                        SearchForFile = BuildTinyPathPlusFile(TestString)
                                        thePickedOne = FindRec(GutFilesTxt, NumRec, SearchForFile)
                                    End If

                                    If (thePickedOne = NOT_FOUND) Then

                                        thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(SearchForFile, ".txt", "-8.txt"))
                                        If (thePickedOne > 0) Then
                                            TestString2 = TestString
                                            TestString = TestString & "-8"
                                        End If
                                    End If
                                    If (thePickedOne = NOT_FOUND) Then
                                        thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(SearchForFile, ".txt", "-0.txt"))
                                        If (thePickedOne > 0) Then
                                            TestString2 = TestString
                                            TestString = TestString & "-0"
                                        End If
                                    End If

                                    If (thePickedOne = NOT_FOUND) Then
                                        thePickedOne = FindRec(GutFilesTxt, NumRec, TestString)
                                    End If
                                Else
                                    thePickedOne = NOT_FOUND
                                End If

                                ' On a match, any bracketed note from the first "[" onward is cut
                                ' and the matched path is used. The number is then removed so only
                                ' the title text is left, and an empty result is not written.
                                If thePickedOne <> NOT_FOUND Then
                                    '<mod ver2> removed [illustrations] if present
                                    Position = InStr(strEntry, "[")
                                    If Position > 0 Then
                                        strEntry = Trim(Strings.Left(strEntry, Position - 1))
                                    End If

                                    AlternativeFile = GutFilesTxt(thePickedOne)
                                    strEntry = Trim(Replace(strEntry, TestString2, ""))
                                    If Trim(strEntry) <> "" Then BookFound = True
                                Else
                                    ' An unmatched entry may carry an "xx.x" style name in
                                    ' brackets. "[abcxx.xxx]" becomes "abc." once its x characters
                                    ' are removed, and then "abc10.txt" once the dot is replaced.
                                    Position = InStr(strEntry, FlagSearch)
                                    If Position > 0 Then
                                        'get start of filename
                                        Position2 = InStrRev(strEntry, "[", Position) + 1
                                        PositionOfChar = InStr(Position, strEntry, "]")
                                        If Position2 > 0 And PositionOfChar > 0 Then
                                            TestString2 = TestString
                                            TestString = Mid(strEntry, Position2, PositionOfChar - Position2)
                                            TestString = Replace(TestString, "x", "")
                                            TestString = Replace(TestString, ".", "10.txt")
                                        End If
                                    Else
                                        ' Otherwise the last word itself gets ".txt", so "12345"
                                        ' becomes "12345.txt".
                                        TestString = TestString & ".txt"
                                    End If

                                    ' Entries that mention "Audio:" are never written, because
                                    ' BookFound stays False for them.
                                    If clsShared.cText.StringContains(strEntry, "Audio:") = False Then
                                        'remove leading text
                                        If IsNumeric(Mid(strEntry, 5, 4)) Then
                                            strEntry = strEntry.Substring(8).Trim
                                        End If

                                        'see change to BuildPathPlusFile too
                                        AlternativeFile = Trim("/etext" & gutFileID) & "/" & TestString

                                        ' A leading "?" is tried as each digit from 9 down to 0
                                        ' until the path exists in GutFiles.txt. The digit found
                                        ' is copied into TestString as well.
                                        If TestString.StartsWith("?") Then
                                            For i = 9 To 0 Step -1
                                                thePickedOne = FindRec(GutFilesTxt, NumRec, Replace(AlternativeFile, "?", CStr(i)))
                                                If thePickedOne <> NOT_FOUND Then
                                                    AlternativeFile = Replace(AlternativeFile, "?", CStr(i))
                                                    TestString = Replace(TestString, "?", CStr(i)) 'this is for later
                                                    Exit For
                                                End If
                                            Next

                                        End If

                                        Position = InStr(strEntry, "[") ' has a leading?
                                        If Position > 0 Then 'yes, cut ending
                                            strEntry = Trim(Strings.Left(strEntry, Position - 1))
                                        End If

                                        strEntry = strEntry.Trim

                                        ' An entry is written only when title text remains and its
                                        ' /etext path exists in GutFiles.txt.
                                        If strEntry.Length() > 0 Then
                                            thePickedOne = FindRec(GutFilesTxt, NumRec, AlternativeFile)
                                            If (thePickedOne <> NOT_FOUND) Then BookFound = True
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If BookFound = True Then
                            ' The fields are written in the same four-field bracketed layout that
                            ' ParseAusCatalogue writes, which LoadVer2Catalogue splits on ">,<".
                            FileStream.Write(clsShared.cHtml.Enclose(AlternativeFile, "<", ">,"))
                            FileStream.Write("<>,")
                            FileStream.Write("<>,")
                            FileStream.WriteLine(clsShared.cHtml.Enclose(strEntry, "<", ">"))
                        End If

                    End If 'end length > 0
                Next 'end gutindex

                FileStream.Close()

                tssStatus2.Text = "Catalogue file saved"
                Application.DoEvents()

                ' Returns True whenever GUTINDEX.ALL had any lines, even if none were written.
                If intEntries > 0 Then ReturnValue = True
            Catch ex As Exception
                If FileStream IsNot Nothing Then FileStream.Close()
                tssStatus.Text = ex.Message
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try

        End If

        ParseVer2GutindexAll = ReturnValue

    End Function

    Private Sub ParseAusCatalogue()
        Dim AusIndex As Integer
        Dim PGOZFile As StreamWriter
        Dim GutBookID As String
        Dim GutBookFile As String
        Dim GutBookTitle As String

        GutBookID = ""
        GutBookFile = ""
        GutBookTitle = ""

        If clsShared.cFile.FileExists(sDataPath & AusCatalogFile) = False Then
            MsgBox("PG Australia file 'catalogue.txt' not found. Please download again, and make sure you save the file in " & sDataPath)
            Exit Sub
        End If

        tssStatus2.Text = "Adding PG-OZ files"
        Application.DoEvents()

        Dim AusCatalogTxt() As String
        AusCatalogTxt = clsShared.cFile.TextFileIntoArray(sDataPath & AusCatalogFile)
        ' This appends to GutIndex2.txt, so it has to run after ParseVer2GutindexAll creates that
        ' file and before SortVer2Catalogue.
        PGOZFile = clsShared.cFile.OpenAppendFile(sDataPath & yBook2CatalogueFile)
        For AusIndex = 0 To AusCatalogTxt.Length - 1
            ' A line splits into at most four comma fields: ID, file, format and title, and the
            ' title keeps any further commas. Lines with fewer fields are skipped.
            Dim sThisLine() As String = Split(AusCatalogTxt(AusIndex), ",", 4)
            If sThisLine.Length = 4 Then
                GutBookID = sThisLine(0)
                GutBookFile = sThisLine(1)
                Dim sFileFormat As String = sThisLine(2)
                GutBookTitle = Trim(sThisLine(3))

                ' For HTML entries, "h" is appended to the file root unless it already ends in
                ' one. Any other format is written as .txt.
                If LCase(sFileFormat) = "html" Then
                    If Strings.Right(GutBookFile, 1) <> "h" Then GutBookFile &= "h"
                    '</1234/2345h.html>
                    PGOZFile.Write("</" & GutBookID & "/" & GutBookFile & ".html>,")
                Else
                    PGOZFile.Write("</" & GutBookID & "/" & GutBookFile & ".txt>,")
                End If

                PGOZFile.Write("<>,")
                PGOZFile.Write("<>,")
                ' The tag marks the title as a PG-OZ entry, and UpdateCurrent checks for it when
                ' it builds the download URL.
                PGOZFile.WriteLine("<" & GutBookTitle & " " & PGOZTAG & ">")
            End If
        Next AusIndex
        PGOZFile.Close()

        tssStatus2.Text = "Catalogue generated"
        Application.DoEvents()
    End Sub

    Private Sub UpdateCurrent()
        Dim strBook As String
        Dim strFilename As String

        With ListView1
            ' With no focused row every field shows "-", which DownloadAndUnpack treats as nothing
            ' selected.
            If .FocusedItem Is Nothing Then
                lblFilename.Text = "-"
                txtUrl.Text = "-"
                lblTitle.Text = "-"
            Else
                strBook = .FocusedItem.Text
                lblTitle.Text = strBook
                If clsShared.cText.StringContains(ListView1.FocusedItem.Text, PGOZTAG) Then
                    ' Mid(..., 2) drops the path's leading slash before the path is joined to the
                    ' base, so "/1/2/12/12.txt" with the default source gives the dirs URL
                    ' followed by "1/2/12/12.txt". The base therefore has to end in "/".
                    strFilename = AusURL & Mid(CStr(ListView1.FocusedItem.Tag), 2)
                Else
                    strFilename = txtDLSource.Text & Mid(CStr(ListView1.FocusedItem.Tag), 2)
                End If

                lblFilename.Text = clsShared.cFile.FileOnly(strFilename)
                txtUrl.Text = strFilename
            End If
        End With
    End Sub

    ''' <summary>
    ''' Binary search over sArray(0 .. RecCount-1). The array must already be sorted in the same
    ''' order as the &lt; and &gt; string comparisons below, or matches are missed. Returns the
    ''' index of a match or NOT_FOUND (-1), and RecCount 0 returns NOT_FOUND at once. Both ends
    ''' are checked on every pass as well as the midpoint.
    ''' </summary>
    Private Function FindRec(ByRef sArray() As String, ByVal RecCount As Integer, ByVal RecToFind As String) As Integer

        ' Search a Sorted Array (binary search)
        ' Array comes back in the original order

        On Error GoTo ErrorHandler

        Dim LRec As Integer
        Dim Start As Integer
        Dim Finish As Integer
        Dim Match As Boolean

        Start = 0 : LRec = 0 : Finish = RecCount - 1
        If RecCount = 0 Then FindRec = NOT_FOUND : Exit Function
        If sArray(Start) = RecToFind Then
            LRec = Start : Match = True
        ElseIf sArray(Finish) = RecToFind Then
            LRec = Finish : Match = True
        End If
        ' The loop stops on a match or once Start passes Finish; each pass discards the half that
        ' cannot hold the target.
        While Start <= Finish And Not Match
            ' Integer division picks the midpoint; for Start 0 and Finish 9, LRec is 4.
            LRec = (Start + Finish) \ 2
            If sArray(Start) = RecToFind Then
                LRec = Start : Match = True
            ElseIf sArray(Finish) = RecToFind Then
                LRec = Finish : Match = True
            ElseIf sArray(LRec) = RecToFind Then
                Match = True
            ElseIf sArray(LRec) > RecToFind Then
                Finish = LRec - 1
            ElseIf sArray(LRec) < RecToFind Then
                Start = LRec + 1
            End If
        End While
        If Match Then FindRec = LRec : Exit Function
        FindRec = NOT_FOUND
        Exit Function

ErrorHandler:
        ' Errors are logged and execution resumes at the next line, so the search carries on past
        ' a failed step.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function


    ''' <summary>
    ''' Only the first digit becomes a directory, so "12345" gives "/1/12345/12345.txt". An empty
    ''' BookID makes Substring throw, and the empty string is returned.
    ''' </summary>
    Public Function BuildTinyPathPlusFile(ByVal BookID As String) As String
        Dim sPath As String

        sPath = ""

        Try
            sPath = "/" & BookID.Substring(0, 1) & "/" 'root and first char
            sPath = sPath & BookID & "/" 'book number + leading slash
            sPath = sPath & BookID & ".txt"

        Catch ex As Exception
            'do nothing

        End Try

        Return sPath
    End Function

    Public Function BuildShortPathPlusFile(ByVal BookID As String) As String
        '12345/12345.txt becomes
        '/1/2/3/4/12345/12345.txt
        Dim sPath As String

        sPath = ""
        ' A one-character BookID skips this loop, so "5" gives "/5/5.txt".
        For x As Short = 0 To CShort(BookID.Length - 2)
            sPath = sPath & "/" & BookID.Substring(x, 1)
        Next x
        sPath = sPath & "/" & BookID & "/"
        sPath = sPath & BookID & ".txt"
        BuildShortPathPlusFile = sPath

    End Function

    Public Function BuildPathPlusFile(ByVal BookID As String) As String
        '12345/12345.txt becomes
        '/1/2/3/4/5/12345/12345.txt
        Dim sPath As String

        sPath = ""

        ' Every digit becomes a directory level. This is the same layout that ParseLSLR builds
        ' from the ls-R headers, so FindRec can match the two.
        For x As Short = 0 To CShort(BookID.Length - 1)
            sPath = sPath & "/" & BookID.Substring(x, 1)
        Next x

        sPath = sPath & "/" & BookID & "/"
        sPath = sPath & BookID & ".txt"
        BuildPathPlusFile = sPath

    End Function

    Private Sub ScanSourceFiles()
        Dim blSourcesFound As Boolean

        'LSR file
        blSourcesFound = True
        ' A file of 50 bytes or less counts as missing. Regen Catalogue is enabled only when both
        ' ls-R and GUTINDEX.ALL pass; the Australian catalogue only updates its own labels.
        If clsShared.cFile.FileExists(sDataPath + LSFile) And clsShared.cFile.FileSize(sDataPath + LSFile) > 50 Then
            lblLSRExists.Text = "YES"
            lblLSRExists.ForeColor = System.Drawing.Color.Green
            lblLSRDate.Text = clsShared.cFile.FileDate(sDataPath + LSFile)
        Else
            lblLSRExists.Text = "NO"
            lblLSRExists.ForeColor = System.Drawing.Color.Red
            lblLSRDate.Text = "-"
            blSourcesFound = False
        End If

        If clsShared.cFile.FileExists(sDataPath + USCatalogFile) And clsShared.cFile.FileSize(sDataPath + USCatalogFile) > 50 Then
            lblGUTINDEXExists.Text = "YES"
            lblGUTINDEXExists.ForeColor = System.Drawing.Color.Green
            lblGUTINDEXDate.Text = clsShared.cFile.FileDate(sDataPath + USCatalogFile)
        Else
            lblGUTINDEXExists.Text = "NO"
            lblGUTINDEXExists.ForeColor = System.Drawing.Color.Red
            lblGUTINDEXDate.Text = "-"
            blSourcesFound = False
        End If

        If blSourcesFound = True Then
            cmdRegenCatalogue.Enabled = True
        Else
            cmdRegenCatalogue.Enabled = False
        End If

        'Australian catalogue
        If clsShared.cFile.FileExists(sDataPath & AusCatalogFile) And clsShared.cFile.FileSize(sDataPath + AusCatalogFile) > 50 Then
            lblOZCATExists.Text = "YES"
            lblOZCATExists.ForeColor = System.Drawing.Color.Green
            lblOZCATDate.Text = clsShared.cFile.FileDate(sDataPath & AusCatalogFile)
        Else
            lblOZCATExists.Text = "NO"
            lblOZCATExists.ForeColor = System.Drawing.Color.Red
            lblOZCATDate.Text = "-"
        End If

        If clsShared.cFile.FileExists(sDataPath & yBook2CatalogueFile) Then
            tssStatus.Text = "Catalogue last updated: " & Format(clsShared.cFile.FileDate(sDataPath & yBook2CatalogueFile), "hh:mm:ss MMMM dd, yyyy")
        Else
            tssStatus.Text = "No catalogue found"
        End If

        Application.DoEvents()

    End Sub

    Private Sub cmdDLLSR_Click(sender As Object, e As EventArgs) Handles cmdDLLSR.Click
        Dim FileToDl As String
        ' Path.Combine adds no separator when the URL already ends in "/", as the default does.
        FileToDl = IO.Path.Combine(txtCatalogURL.Text, LSFile)
        DownloadCat(FileToDl)
    End Sub

    Private Sub cmdDLGUTINDEX_Click(sender As Object, e As EventArgs) Handles cmdDLGUTINDEX.Click
        Dim FileToDl As String
        FileToDl = IO.Path.Combine(txtCatalogURL.Text, USCatalogFile)
        DownloadCat(FileToDl)
    End Sub

    Private Sub cmdDLOzCat_Click(sender As Object, e As EventArgs) Handles cmdDLOzCat.Click
        Dim FileToDL As String
        If MsgBox("Some of the files on PG Australia are still copyrighted in the rest of the world. To incorporate files from the PG-OZ catalogue, please confirm you live in Australia.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            ' The download goes ahead only after OK followed by No.
            If MsgBox("You'll have to prove it with a bit of local knowledge. Tell me, are drop bears for real?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                MsgBox("G'day mate! PG-OZ catalogue unlocked.")
                FileToDL = AusCatalogURL
                DownloadCat(FileToDL)
            Else
                MsgBox("I'm sorry, but a real Australian would know the answer to that question.")
            End If
        End If

    End Sub

    Private Sub cmdWebLSR_Click(sender As Object, e As EventArgs) Handles cmdWebLSR.Click
        Dim FileToDl As String
        ' Plain concatenation is used here, so the catalogue URL must end in "/".
        FileToDl = txtCatalogURL.Text & LSFile
        DownloadInBrowser(FileToDl)
    End Sub

    Private Sub DownloadInBrowser(ByVal URL As String)
        If MsgBox("The file '" & clsShared.cFile.FileOnly(URL) & "' will be downloaded by your web browser. Once complete, save the file to " & sDataPath, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Dim cWWW As New clsWww(clsShared.cLog)

            cWWW.WebSiteVisit(URL)

            ' The browser download isn't tracked; once the user confirms, ScanSourceFiles re-reads
            ' the data folder.
            If MsgBox("Click OK when you've saved the file", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                'check whether catalogue files exist
                ScanSourceFiles()
            End If
        End If
    End Sub

    Private Sub cmdWEBGutIndex_Click(sender As Object, e As EventArgs) Handles cmdWEBGutIndex.Click
        Dim FileToDl As String
        FileToDl = txtCatalogURL.Text & USCatalogFile
        DownloadInBrowser(FileToDl)
    End Sub

    Private Function DownloadCat(ByVal URL As String) As Boolean
        'wrapper procedure to map url path and add the path.sep character(s)

        Dim ReturnValue As Boolean
        Dim DestFile As String
        Dim FileContents As String

        ReturnValue = False
        ' The file is saved in the data folder under the last segment of the URL.
        DestFile = sDataPath & clsShared.cFile.FileOnly(URL)
        FileContents = ""

        Dim cInet As New clsInternet(clsShared.cLog)
        If cInet.DownloadFile(clsShared.cSettings, URL, DestFile, True) Then

            ' Small files are checked for an "<html>" tag. If one is found, the download is
            ' treated as an error page, copied to a .txt file and opened for the user, and the
            ' original is erased so ScanSourceFiles does not count it.
            If clsShared.cFile.FileSize(DestFile) < 5000 Then
                'sometimes if the filename is wrong there's a 404 page - check and delete
                clsShared.cFile.LoadTextFile(DestFile, FileContents, False)
                If InStr(FileContents, "<html>", CompareMethod.Text) = 0 Then
                    ReturnValue = True
                Else
                    clsShared.cFile.CopyFile(DestFile, DestFile & ".txt")
                    clsShared.cFile.RunFile(DestFile & ".txt")
                    clsShared.cFile.EraseFile(DestFile)
                    MsgBox("Failed to download " & URL & ". Contents of file should display so you can work out the problem.")
                End If
            Else
                ReturnValue = True
            End If
            ScanSourceFiles()
        Else
            ' After a failed download, any partial file left behind is erased.
            clsShared.cFile.EraseFile(DestFile)
        End If

        DownloadCat = ReturnValue
    End Function


    Private Sub frmCatalog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is cancelled and turned into a hide; closes for other reasons
        ' go ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ExitForm()
        End If
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        DownloadAndRead()
    End Sub

    Private Sub ListView1_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles ListView1.RetrieveVirtualItem
        Dim strIndex As String
        Dim col As Collection

        If ListIsFiltered Then
            col = colDisplayItems
        Else
            col = colItems
        End If

        Try
            ' Collection keys are 1-based, so ItemIndex 0 looks up key "1".
            strIndex = CStr(e.ItemIndex + 1)
            If col.Contains(strIndex) Then
                e.Item = CType(col.Item(strIndex), ListViewItem)
            Else
                e.Item = New ListViewItem("Unknown")
                e.Item.SubItems.Add("-")
            End If

        Catch ex As Exception
            e.Item = New ListViewItem("Unknown")
        End Try
    End Sub

    ''' <summary>
    ''' Searches the rows shown, colDisplayItems while a filter is active, else colItems, ignoring
    ''' case and matching anywhere in the title. The 1-based row number minus one is returned as
    ''' the index.
    ''' </summary>
    Private Sub ListView1_SearchForVirtualItem(sender As Object, e As SearchForVirtualItemEventArgs) Handles ListView1.SearchForVirtualItem
        Dim Row As Integer = 0
        If e.IsTextSearch Then
            For Each li As ListViewItem In If(ListIsFiltered, colDisplayItems, colItems)
                Row += 1
                ' StartIndex is compared with the 1-based Row, so the scan starts at item
                ' StartIndex - 1; FindFirst passes 0 and so starts at the top.
                If Row >= e.StartIndex Then
                    If InStr(li.Text, e.Text, CompareMethod.Text) > 0 Then
                        e.Index = Row - 1
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        UpdateCurrent()
    End Sub

    Private Sub cmdAbout_Click(sender As Object, e As EventArgs)
        Dim AboutForm As New frmAbout(clsShared.cLog)
        AboutForm.Show()
    End Sub

    Private Sub lblCatalogueDate_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub cmdWebOzCat_Click(sender As Object, e As EventArgs) Handles cmdWebOzCat.Click
        Dim FileToDL As String
        FileToDL = AusCatalogURL
        DownloadInBrowser(FileToDL)
    End Sub

    Private Sub frmCatalog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The window and column layout come from the "Gutenberg" section that StoreSettings
        ' writes.
        clsShared.cSettings.ReadWindowSettings("Gutenberg", Me, True)
        clsShared.cSettings.ReadColumnSettings("Gutenberg", ListView1)

        'translation
        clsShared.cLang.TranslateForm(Me)
    End Sub

    Private Sub cmdFindPrev_Click(sender As Object, e As EventArgs)
        FindPrev()
    End Sub

    ''' <summary>
    ''' Counts timer ticks since txtSearch last changed; TextChanged resets it, and the filter is
    ''' applied once it reaches 3.
    ''' </summary>
    Dim CountSinceKeypress As Integer = 0
    ''' <summary>
    ''' Chooses which collection RetrieveVirtualItem and SearchForVirtualItem read rows from.
    ''' </summary>
    Dim ListIsFiltered As Boolean
    ''' <summary>
    ''' The text last applied by DisplayFilteredList; a tick refilters only when the search box
    ''' differs from it.
    ''' </summary>
    Dim strFilter As String
    Dim AssociatesID As String = "YOUR-ASSOCIATE-TAG"
    Private cArray As New clsArray(clsShared.cLog)

    Private Sub TimerFilter_Tick(sender As Object, e As EventArgs) Handles TimerFilter.Tick
        ' The timer is stopped while it works so a slow filter cannot stack up ticks, and it is
        ' started again at the end.
        TimerFilter.Stop()

        CountSinceKeypress += 1
        ' Three ticks with no typing must pass before the list changes, so typing a word does not
        ' refilter on every key.
        If CountSinceKeypress >= 3 Then
            CountSinceKeypress = 0

            If strFilter <> txtSearch.Text Then
                If txtSearch.Text.Trim() = "" Then
                    ListIsFiltered = False
                    DisplayFullList()
                Else
                    ListIsFiltered = True
                    DisplayFilteredList()
                End If
            End If
        End If
        TimerFilter.Start()
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        txtSearch.Clear()
        ' strFilter is cleared too, so the next tick sees no change and leaves the full list in
        ' place.
        strFilter = ""
        ListIsFiltered = False
        DisplayFullList()
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        CountSinceKeypress = 0
    End Sub

    Private Sub DisplayFilteredList()
        Dim i As Integer

        ' The collection is rebuilt with keys "1" to "n" in colItems order, matching the row
        ' numbers RetrieveVirtualItem asks for.
        colDisplayItems.Clear()
        strFilter = txtSearch.Text
        For Each a As ListViewItem In colItems
            ' The match ignores case and finds the text anywhere in the title; the first title
            ' containing "war" becomes row 1.
            If InStr(a.Text, strFilter, CompareMethod.Text) Then
                i += 1
                colDisplayItems.Add(a, CStr(i))
            End If
        Next
        Text = "Project Gutenberg: " & colDisplayItems.Count & " items matching '" & strFilter & "'."

        'code to update virtual window
        ' For Mono: only a size change in virtual mode drops the focused and selected index of the
        ' longer list, which it would keep past the end of the new one.
        ListView1.VirtualListSize = 0
        ListView1.VirtualMode = False
        ' With no matches, virtual mode stays off and the list shows no rows.
        If colDisplayItems.Count > 0 Then
            'the magic line
            ListView1.VirtualListSize = colDisplayItems.Count
            ListView1.VirtualMode = True
        End If
        ListView1.Refresh()
    End Sub

    Private Sub TableLayoutPanel1_Paint(sender As Object, e As PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub
End Class
