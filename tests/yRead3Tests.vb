Imports System.Collections.ObjectModel
Imports SJVars
Imports yRead3

''' <summary>
''' The program through frmMain, as it starts. The talker stand-in prints what it says, which
''' these tests read back from standard output.
''' </summary>
Public Class yRead3Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own server, folder and
    ''' speech capture, and Dispose runs after each one.
    ''' </summary>
    Private ReadOnly Server As New LocalServer
    Private ReadOnly Folder As String = NewFolder()
    ''' <summary>
    ''' Spoken collects everything the speech code prints, while Output keeps the real console
    ''' writer so Dispose can restore it.
    ''' </summary>
    Private ReadOnly Spoken As New StringWriter
    Private ReadOnly Output As TextWriter = Console.Out
    Private Main As frmMain

    Public Sub New()
        ' The synchronized wrapper serialises each write, so speech printed from any thread lands
        ' whole in the builder that PlayToTheEnd clears and reads.
        Console.SetOut(TextWriter.Synchronized(Spoken))
        ' The automatic update check is off by default, so only the test that turns it on sees a
        ' startup request; every update download is pointed at the local server.
        clsShared.cSettings.sSet("NoAutoCheck", "True")
        clsShared.cSettings.sSet("UpdateServer", Server.URL)
        ' Calling Opened here drains anything an earlier test's desktop opener left behind, so
        ' later calls see only this test's requests.
        Opened()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(Output)
        Server.Dispose()
        ' The form was created on the window thread, so it must be disposed there through Run.
        If Main IsNot Nothing Then Run(Sub() Main.Dispose())
    End Sub

    ''' <summary>Starts the program's main window with this command line.</summary>
    Private Sub Start(ParamArray Args() As String)
        ' The program's command line comes from a non-public property of the application
        ' framework's base class; setting it by reflection before the form is built lets each test
        ' pass its own arguments, or an empty list for none, which the form reads during start.
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Global.yRead3.My.MyProject.Application, New ReadOnlyCollection(Of String)(Args))
        ' Start must be called on the window thread, which is why every test wraps it in Run.
        Main = New frmMain
        Main.Show()
    End Sub

    Private Function Book(Text As String) As String
        ' Every call overwrites the same book.txt, so the window title and status text name
        ' book.txt in every test that uses it.
        File.WriteAllText(Folder & "book.txt", Text)
        Return Folder & "book.txt"
    End Function

    ''' <summary>Plays and waits until reading has ended; returns what was said.</summary>
    Private Function PlayToTheEnd() As String
        ' Clearing the builder drops earlier speech so only this playback is returned; reading
        ' counts as ended once Play is enabled again, and the test fails if that takes more than
        ' ten seconds.
        Spoken.GetStringBuilder().Clear()
        Click(Main.tsbPlay)
        Assert.True(WaitFor(Function() Main.tsbPlay.Enabled, 10))
        Return Spoken.ToString()
    End Function

    <Fact>
    Public Sub StartUp_ShowsTheWelcome_WithSettingsAndLogInTheDataFolder()
        ' The settings file is written before Start so the form can be seen applying Fontsize=20
        ' while starting; at the end the file is deleted and 14 is set back so later tests start
        ' at that size.
        Dim Data As String = clsShared.cSpecialFolders.LocalAppFolderNoVersion
        Directory.CreateDirectory(Data)
        File.WriteAllText(Path.Combine(Data, "yRead3.ini"), "Fontsize=20")
        Run(Sub() Start())
        Assert.Equal(Data, DataPath)
        Assert.Equal("yRead3 (Unregistered Version)", Main.Text)
        Assert.Contains("Welcome to yRead 3!", Main.RichTextBox1.Text)
        Assert.Equal(20, Main.RichTextBox1.Font.Size)
        ' Finding "Startup Complete" in log.txt shows the log was written into DataPath during
        ' start.
        Assert.Contains("Startup Complete", File.ReadAllText(Path.Combine(Data, "log.txt")))
        File.Delete(Path.Combine(Data, "yRead3.ini"))
        clsShared.cSettings.sSet("Fontsize", "14")
    End Sub

    <Fact>
    Public Sub FileOpen_LoadsTheChosenFile_AndReloadReadsItAgain()
        Dim Name As String = Book("First words. Second words.")
        Run(Sub()
                Start()
                WithDialogs(Sub(Dialog)
                                ' The open-file dialog is answered by typing the path into its
                                ' first editable combo box and pressing the button whose text,
                                ' without its & accelerator marker, is Open.
                                AllControls(Dialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Name
                                AllControls(Dialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                            End Sub, Sub() Click(Main.OpenToolStripMenuItem))
                Assert.Equal("First words. Second words.", Main.RichTextBox1.Text)
                ' "First words. Second words." is counted as 4 words in the status label.
                Assert.Equal("book.txt (4 words)", Main.tsLabel1.Text)
                Assert.Equal("yRead3 - book.txt (Unregistered Version)", Main.Text)
                Assert.True(Main.mnuReload.Enabled)
                ' Reload reads the file from disk again, so a change made after opening must show
                ' up.
                File.WriteAllText(Name, "Changed.")
                Click(Main.mnuReload)
                Assert.Equal("Changed.", Main.RichTextBox1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub FileOnTheCommandLine_IsLoadedAndReadAtOnce()
        Run(Sub()
                ' The book mixes two sentences on one line, a single blank line and a run of
                ' several blank lines; each sentence is expected to be spoken once, as a line of
                ' its own.
                Start(Book("Read me now. Then this." & vbCrLf & vbCrLf & "Next paragraph." & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "Last one."))
                Assert.True(WaitFor(Function() Main.tsbPlay.Enabled, 10))
            End Sub)
        ' Spoken lines look like "Speaking (voice, pitch n): text" followed by a newline; carriage
        ' returns are removed so the check holds with either line ending.
        Assert.Contains("): Read me now." & vbLf, Spoken.ToString().Replace(vbCr, ""))
        Assert.Contains("): Then this." & vbLf, Spoken.ToString().Replace(vbCr, ""))
        Assert.Contains("): Next paragraph." & vbLf, Spoken.ToString().Replace(vbCr, ""))
        Assert.Contains("): Last one." & vbLf, Spoken.ToString().Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub PlayPauseStop_ReadSentenceBySentence_HighlightingEach()
        Run(Sub()
                Start()
                ' Four marks end sentences here, the colon included, so stopping after "Three?"
                ' must leave "Four" unsaid.
                Main.RichTextBox1.Text = "One. Two! Three? Four: five."
                ' The caret is put at the start, so reading begins with the first sentence.
                Main.RichTextBox1.Select(0, 0)
                Spoken.GetStringBuilder().Clear()
                Click(Main.tsbPlay)
                ' The first sentence is already highlighted when Click returns, before any speech
                ' has finished.
                Assert.Equal("One.", Main.RichTextBox1.SelectedText)
                Assert.True(WaitFor(Function() Main.RichTextBox1.SelectedText = "Two!", 3))
                Click(Main.tsbPause)
                Dim SaidSoFar As String = Spoken.ToString()
                ' A condition that never holds makes WaitFor just pump messages for one second, so
                ' any speech made while paused would show up in the comparison.
                WaitFor(Function() False, 1)
                Assert.Equal(SaidSoFar, Spoken.ToString())
                Click(Main.tsbPause)
                Assert.True(WaitFor(Function() Main.RichTextBox1.SelectedText = "Three?", 3))
                ' Stop takes effect at once: Play is enabled, Stop is disabled, and nothing more
                ' is spoken afterwards.
                Click(Main.tsbStop)
                Assert.True(Main.tsbPlay.Enabled)
                Assert.False(Main.tsbStop.Enabled)
                SaidSoFar = Spoken.ToString()
                WaitFor(Function() False, 1)
                Assert.Equal(SaidSoFar, Spoken.ToString())
                Assert.DoesNotContain("Four", SaidSoFar)
                Assert.Contains("): Two!", SaidSoFar)
            End Sub)
    End Sub

    <Fact>
    Public Sub Pronunciations_AddEditDelete_AreSavedAndUsedWhileReading()
        Run(Sub()
                Start()
                ' Starting from no dictionary file makes the first row of the list the word this
                ' test adds.
                File.Delete(Path.Combine(DataPath, "yr3Dict.txt"))
                ' Add "tomato", then edit it to be said "tomahto".
                WithDialogs(Sub(Dialog)
                                ' The word list opens a frmWordPair for Add and again for Edit;
                                ' both nested dialogs reach the Else branch because each dialog is
                                ' answered from its own message loop, where WithDialogs still
                                ' watches.
                                If TypeOf Dialog Is frmLex Then
                                    Dim Lex = CType(Dialog, frmLex)
                                    Click(Lex.cmdAdd)
                                    Lex.lvWords.Items(0).Selected = True
                                    Click(Lex.cmdEdit)
                                    ' Cancel only closes the list; the added and edited pair is
                                    ' expected to be on disk already, as the file check that
                                    ' follows shows.
                                    Lex.DialogResult = DialogResult.Cancel
                                Else
                                    Dim Pair = CType(Dialog, frmWordPair)
                                    ' The Replace on the next line runs for both dialogs, so Add,
                                    ' which opens with an empty Text1, already saves
                                    ' tomato=tomahto; in Edit a pair with no y passes through
                                    ' unchanged.
                                    If Pair.Text1.Text = "" Then Pair.Text1.Text = "tomato" : Pair.Text2.Text = "tomayto"
                                    Pair.Text2.Text = Pair.Text2.Text.Replace("y", "h")
                                    Click(Pair.cmdOK)
                                End If
                            End Sub, Sub() Click(Main.mnuPron))
                Assert.Equal("tomato=tomahto", File.ReadAllText(Path.Combine(DataPath, "yr3Dict.txt")).Trim())
                Main.RichTextBox1.Text = "I like tomato soup."
                Main.RichTextBox1.Select(0, 0)
                ' The pair is applied to the text as it is spoken, so "tomato" in the box is said
                ' as "tomahto".
                Assert.Contains("): I like tomahto soup.", PlayToTheEnd())

                WithDialogs(Sub(Dialog)
                                Dim Lex = CType(Dialog, frmLex)
                                Lex.lvWords.Items(0).Selected = True
                                Click(Lex.cmdDelete)
                                Lex.DialogResult = DialogResult.Cancel
                            End Sub, Sub() Click(Main.mnuPron))
                ' Deleting the only pair leaves an empty file rather than removing it.
                Assert.Equal("", File.ReadAllText(Path.Combine(DataPath, "yr3Dict.txt")))
            End Sub)
    End Sub

    <Fact>
    Public Sub SpeechSettings_AreSavedAndApplied()
        Run(Sub()
                Start()
                Click(Main.VoiceToolStripMenuItem)
                ' SpeechSettings is a form kept in a non-public field and opened without being
                ' modal, so it is driven directly here instead of through WithDialogs.
                Dim Config = CType(Field(Main, "SpeechSettings"), SJSpeech.frmConfig)
                Assert.True(Config.Visible)
                ' Changing the list and the pitch control is expected to save LastEngine and Pitch
                ' straight away, before the window is hidden.
                Config.lstVoices.SelectedItem = "Second voice"
                Config.udPitch.Value = 3
                Config.Hide()
                Assert.Equal("Second voice", clsShared.cSettings.sGet("LastEngine"))
                Assert.Equal("3", clsShared.cSettings.sGet("Pitch"))
                Main.RichTextBox1.Text = "Hello."
                Assert.Contains("Speaking (Second voice, pitch 3): Hello.", PlayToTheEnd())
                ' Disposing and starting again on the same thread shows the voice and pitch are
                ' read back from the settings; both are reset at the end so other tests speak with
                ' the defaults.
                Main.Dispose()

                ' The next start takes them from the settings.
                Start()
                Main.RichTextBox1.Text = "Again."
                Assert.Contains("Speaking (Second voice, pitch 3): Again.", PlayToTheEnd())
                clsShared.cSettings.sSet("LastEngine", "Default voice")
                clsShared.cSettings.sSet("Pitch", "0")
            End Sub)
    End Sub

    <Fact>
    Public Sub FontBiggerSmaller_IsSavedWithinItsLimits()
        Run(Sub()
                Start()
                ' SelectAll followed by SelectionFont reads the size applied to the text itself,
                ' not only the control's Font.
                Dim TextSize = Function()
                                   Main.RichTextBox1.SelectAll()
                                   Return Main.RichTextBox1.SelectionFont.SizeInPoints
                               End Function
                ' From 14, one step bigger gives 15 and two steps smaller give 13; each step is
                ' saved to Fontsize.
                Main.RichTextBox1.Font = New Drawing.Font(Main.RichTextBox1.Font.Name, 14)
                Click(Main.tsbBigger)
                Assert.Equal(15.0F, TextSize())
                Assert.Equal("15", clsShared.cSettings.sGet("Fontsize"))
                Click(Main.DecreaseFontSizeToolStripMenuItem)
                Click(Main.DecreaseFontSizeToolStripMenuItem)
                Assert.Equal(13.0F, TextSize())
                Assert.Equal("13", clsShared.cSettings.sGet("Fontsize"))

                ' At 42 a step bigger changes nothing, and at 7 a step smaller changes nothing;
                ' neither writes Fontsize, which stays at 13.
                Main.RichTextBox1.Font = New Drawing.Font(Main.RichTextBox1.Font.Name, 42)
                Click(Main.IncreaseFontSizeToolStripMenuItem)
                Assert.Equal(42.0F, TextSize())
                Main.RichTextBox1.Font = New Drawing.Font(Main.RichTextBox1.Font.Name, 7)
                Click(Main.tsbSmaller)
                Assert.Equal(7.0F, TextSize())
                Assert.Equal("13", clsShared.cSettings.sGet("Fontsize"))
                clsShared.cSettings.sSet("Fontsize", "14")
            End Sub)
    End Sub

    <Fact>
    Public Sub LanguageMenu_TranslatesTheWindow_AndIsKept()
        ' Language files are read from a Languages folder beside the program, one key=text pair
        ' per line; the Finally removes the folder so other tests see only English.
        Dim Languages As String = Path.Combine(clsShared.App.Path, "Languages")
        Directory.CreateDirectory(Languages)
        File.WriteAllText(Path.Combine(Languages, "Deutsch.txt"), "Open=Öffnen" & vbLf & "Exit=Beenden" & vbLf)
        Try
            Run(Sub()
                    Start()
                    ' The menu lists English first, then each language file by its name without
                    ' the .txt extension.
                    Assert.Equal({"English", "Deutsch"}, Main.mnuLang.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                    Click(Main.mnuLang.DropDownItems(1))
                    Assert.Equal("Öffnen", Main.OpenToolStripMenuItem.Text)
                    Assert.Equal("Beenden", Main.mnuQuit.Text)
                    Main.Dispose()

                    ' After a restart the chosen language is still applied and checked; choosing
                    ' English brings back the built-in texts and saves langID.
                    Start()
                    Assert.Equal("Öffnen", Main.OpenToolStripMenuItem.Text)
                    Assert.True(CType(Main.mnuLang.DropDownItems(1), ToolStripMenuItem).Checked)
                    Click(Main.mnuLang.DropDownItems(0))
                    Assert.Equal("Open", Main.OpenToolStripMenuItem.Text)
                    Assert.Equal("English", clsShared.cSettings.sGet("langID"))
                End Sub)
        Finally
            Directory.Delete(Languages, True)
        End Try
    End Sub

    <Fact>
    Public Sub GutenbergCatalogue_ReadHandsTheBookBackToBeRead()
        Dim Data As String = clsShared.cSpecialFolders.LocalAppFolderNoVersion
        Directory.CreateDirectory(Data)
        ' A one-line index in the catalogue's angle-bracket format; its path is served by the
        ' local server, and its title and author come back in the window title as "An Author - A
        ' Free Book (GUT 99).txt".
        File.WriteAllText(Path.Combine(Data, "GutIndex2.txt"), "</9/9/99/99.txt>,<>,<>,<A Free Book, by An Author>" & vbCrLf)
        Directory.CreateDirectory(Server.Root & "9/9/99")
        File.WriteAllText(Server.Root & "9/9/99/99.txt", "Free words.")
        Run(Sub()
                Start()
                WithDialogs(Sub(Dialog)
                                Dim Catalog = CType(Dialog, BrabeRen.frmCatalog)
                                ' The download source is pointed at the local server and the
                                ' target at the data folder, and the only row is both focused and
                                ' selected before download and read.
                                Catalog.txtDLSource.Text = Server.URL
                                Catalog.txtDownloadPath.Text = Data
                                Catalog.ListView1.FocusedItem = Catalog.ListView1.Items(0)
                                Catalog.ListView1.Items(0).Selected = True
                                Click(Catalog.cmdDownloadAndRead)
                            End Sub, Sub() Click(Main.ProjectGutenbergCatalogToolStripMenuItem))
                Assert.Equal("Free words.", Main.RichTextBox1.Text)
                Assert.Equal("yRead3 - An Author - A Free Book (GUT 99).txt (Unregistered Version)", Main.Text)
                ' The downloaded book starts reading at once, so waiting for Play to be enabled
                ' lets that reading finish before the next step.
                Assert.True(WaitFor(Function() Main.tsbPlay.Enabled, 10))
                ' Closed without a choice, the catalogue hands nothing back.
                Main.RichTextBox1.Text = "Kept."
                ' Closing the catalogue without a choice must leave the text box as it was.
                WithDialogs(Sub(Dialog) Dialog.Close(), Sub() Click(Main.ProjectGutenbergCatalogToolStripMenuItem))
                Assert.Equal("Kept.", Main.RichTextBox1.Text)
            End Sub)
        ' Checked after Run returns, once all work on the window thread is done.
        Assert.Contains("): Free words.", Spoken.ToString())
        File.Delete(Path.Combine(Data, "GutIndex2.txt"))
    End Sub

    <Fact>
    Public Sub CheckForUpdate_ShowsTheNewVersion_AndDownloadsItToRunOnExit()
        ' The update check fetches these three files by name from UpdateServer; version 99.1 is
        ' reported as available, with its details text.
        File.WriteAllText(Server.Root & "yRead3Version.txt", "99.1")
        File.WriteAllText(Server.Root & "yRead3Details.txt", "Reads faster.")
        File.WriteAllText(Server.Root & "yRead3Upd.exe", "new version")
        Run(Sub()
                Start()
                Click(Main.mnuCheckForUpdate)
                Dim Updater = CType(Field(Main, "Updater"), Spacejock.frmUpdater)
                Assert.True(Updater.Visible)
                Assert.Contains("Reads faster.", Updater.txtDetails.Text)
                Assert.Equal("yRead3 99.1 is available. Click here for details.", Main.tsLabel1.Text)
                ' Download saves the file into DataPath and records its path in the form's
                ' RunOnExit field.
                Updater.cmdDownload.PerformClick()
                Updater.Hide()
                Assert.Equal(Path.Combine(DataPath, "yRead3Upd.exe"), Field(Main, "RunOnExit"))
                Assert.Equal("new version", File.ReadAllText(Path.Combine(DataPath, "yRead3Upd.exe")))

                Click(Main.CheckForBetaVersionToolStripMenuItem)
                ' The beta check asks the server for a separate version file; only that request is
                ' checked here.
                Assert.Contains("/yRead3BetaVersion.txt", Server.Requests)
                Updater.Hide()
            End Sub)
    End Sub

    <Fact>
    Public Sub AutomaticCheck_RunsFiveSecondsAfterStart_WithoutItsWindow()
        File.WriteAllText(Server.Root & "yRead3Version.txt", "99.2")
        ' The automatic check is switched on with no record of an earlier check, so a check is due
        ' at start; NoAutoCheck is set back afterwards.
        clsShared.cSettings.sSet("NoAutoCheck", "False")
        clsShared.cSettings.sSet("LastUpdateCheck", "")
        Run(Sub()
                Start()
                ' Within ten seconds the status label announces 99.2, while the updater window
                ' stays hidden.
                Assert.True(WaitFor(Function() Main.tsLabel1.Text.StartsWith("yRead3 99.2 is available"), 10))
                Assert.False(CType(Field(Main, "Updater"), Form).Visible)
            End Sub)
        clsShared.cSettings.sSet("NoAutoCheck", "True")
    End Sub

    <Fact>
    Public Sub MenusThatOpenFilesAndPages_HandThemToTheDesktop()
        Run(Sub()
                Start()
                ' The action is only buffered at first; View Log must write it to log.txt before
                ' handing the file to the desktop.
                clsShared.cLog.AddAction("a buffered action")
                Click(Main.ViewLogFileToolStripMenuItem)
                Assert.Contains("a buffered action", File.ReadAllText(Path.Combine(DataPath, "log.txt")))
                ' Opened reads what the xdg-open script placed on PATH recorded, and each call
                ' consumes the list, so each menu is checked in turn.
                Assert.Equal(Path.Combine(DataPath, "log.txt"), Opened().Trim())
                Click(Main.mnuHelp)
                Dim Manual As String = Opened().Trim()
                Assert.Equal(Path.Combine(clsShared.App.Path, "Help", "Index.htm"), Manual)
                Assert.Contains("Pronunciations", File.ReadAllText(Manual))
                Click(Main.mnuyReadPage)
                Assert.Equal("http://www.contoso.example/yRead3.html", Opened().Trim())
                ' The handler is private, so it is called directly with a built link event, as the
                ' text box would raise it.
                CallPrivate(Main, "RichTextBox1_LinkClicked", Main.RichTextBox1, New LinkClickedEventArgs("http://www.contoso.example"))
                Assert.Equal("http://www.contoso.example", Opened().Trim())
            End Sub)
    End Sub

    <Fact>
    Public Sub RegisterAndAbout_StayUnregistered()
        Run(Sub()
                Start()
                Dim Asked As New List(Of String)
                WithDialogs(Sub(Dialog)
                                ' The registration dialog gets a name and serial, then OK and
                                ' Cancel; the message box OK raises goes to the Else branch, which
                                ' records its text and answers OK.
                                If TypeOf Dialog Is Spacejock.frmReg Then
                                    Dim Reg = CType(Dialog, Spacejock.frmReg)
                                    Reg.txtName.Text = "A User"
                                    Reg.txtSerial.Text = "1234-5678"
                                    Reg.AcceptButton.PerformClick()
                                    Reg.CancelButton.PerformClick()
                                Else
                                    Asked.Add(CStr(Field(Dialog, "msgbox_text")))
                                    Dialog.DialogResult = DialogResult.OK
                                End If
                            End Sub, Sub() Click(Main.RegisterToolStripMenuItem))
                ' Exactly one message is shown, the rejection, and RegName stays empty.
                Assert.Equal({"Sorry, that name and serial number are not valid."}, Asked)
                Assert.Equal("", clsShared.cSettings.sGet("RegName"))
                Assert.Equal("yRead3 (Unregistered Version)", Main.Text)

                Click(Main.mnuAbout)
                ' About opens without being modal, so it is found in OpenForms; Last takes the
                ' newest if several are open.
                Dim About As Form = Application.OpenForms.OfType(Of Spacejock.frmAbout).Last()
                Assert.True(About.Visible)
                ' The one control mentioning a donation is expected to be hidden.
                Assert.False(AllControls(About).Single(Function(c) c.Text.Contains("donation")).Visible)
                About.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub EndOfSentence_StopsAtTheFirstMarkOrLineBreak()
        Run(Sub()
                Start()
                Dim EndOf = Function(Text As String, From As Integer) CInt(CallPrivate(Main, "EndOfSentence", Text, From))
                ' The result is one past the first end mark at or after From: in "Hi. Yo." the
                ' mark at index 2 gives 3, and searching from 3 finds the mark at 6, giving 7.
                Assert.Equal(3, EndOf("Hi. Yo.", 0))
                Assert.Equal(7, EndOf("Hi. Yo.", 3))
                ' Leading spaces count toward the index, so "  Hi." with its mark at 4 gives 5;
                ' "!", ":" and "?" end a sentence the same way.
                Assert.Equal(5, EndOf("  Hi.", 0))
                Assert.Equal(3, EndOf("Go! Now. Then", 0))
                Assert.Equal(5, EndOf("Wait: now.", 0))
                Assert.Equal(4, EndOf("Why? Yes.", 0))
                ' A lone CR or LF ends a sentence too: the break at index 8 gives 9.
                Assert.Equal(9, EndOf("Line one" & vbCr & "Line two.", 0))
                Assert.Equal(9, EndOf("Line one" & vbLf & "Line two.", 0))
                ' An em dash ends one as well: the dash at index 7 gives 8, before the quote; with
                ' no mark at all, the text length is returned.
                Assert.Equal(8, EndOf("He said" & ChrW(&H2014) & """ and went.", 0))
                Assert.Equal(13, EndOf("No marks here", 0))
            End Sub)
    End Sub

    <Fact>
    Public Sub SetPronunciation_AppliesThePairsInOrder_CaseSensitive()
        Run(Sub()
                Start()
                ' Pairs are applied in file order, each to the result of the one before, so "cat"
                ' becomes dog and then wolf; "Cat" differs in case and is left alone.
                File.WriteAllText(Path.Combine(DataPath, "yr3Dict.txt"), "cat=dog" & vbLf & "dog=wolf" & vbLf)
                ' LoadWords must run after the file is written for the pairs to take effect, and
                ' again after it is deleted so later tests start without them.
                cDict.LoadWords()
                Assert.Equal("wolf and Cat", CStr(CallPrivate(Main, "SetPronunciation", "cat and Cat")))
                File.Delete(Path.Combine(DataPath, "yr3Dict.txt"))
                cDict.LoadWords()
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadFile_JoinsGutenbergLines_TurnsDashes_ReadsHtmlAndRtf_AndSkipsTheHeader()
        Run(Sub()
                Start()
                ' In this text, which contains "Project Gutenberg", a single line break becomes a
                ' space while a blank line stays a paragraph break; "--" turns into a space and an
                ' em dash, and the lone hyphen in "half-line" into an en dash.
                CallPrivate(Main, "LoadFile", Book("A Project Gutenberg text" & vbCrLf & "A well--made" & vbCrLf & "half-line." & vbCrLf & vbCrLf & "Next."))
                Assert.Equal("A Project Gutenberg text A well " & ChrW(&H2014) & "made half" & ChrW(&H2013) & "line." & vbLf & vbLf & "Next.", Main.RichTextBox1.Text.Replace(vbCr, ""))
                ' With no header found, the caret is left at the start of the text.
                Assert.Equal(0, Main.RichTextBox1.SelectionStart)

                ' HTML is reduced to its body text: tags and the title are dropped, the entity is
                ' decoded and paragraphs are separated by a blank line.
                CallPrivate(Main, "LoadFile", Book("<html><head><title>T</title></head><body><p>Hello <b>world</b>.</p><p>Fish &amp; chips.</p></body></html>"))
                Assert.Equal("Hello world." & vbLf & vbLf & "Fish & chips.", Main.RichTextBox1.Text.Replace(vbCr, "").Trim())
                ' RTF is loaded as formatted text, so the box shows the words and not the markup.
                File.WriteAllText(Folder & "book.rtf", "{\rtf1\ansi Plain {\b bold} text.}")
                CallPrivate(Main, "LoadFile", Folder & "book.rtf")
                Assert.Equal("Plain bold text.", Main.RichTextBox1.Text.Trim())

                ' The caret goes three characters past the "***" that closes the header.
                For Each Header As String In {"*** START OF THIS EBOOK ***", "Old header *END* small print ends ***"}
                    ' Both header forms put the caret near their closing "***", so the text after
                    ' the caret, with leading blank lines trimmed, begins with "Body.".
                    CallPrivate(Main, "LoadFile", Book("Title" & vbCrLf & Header & vbCrLf & vbCrLf & vbCrLf & "Body."))
                    Assert.Equal("Body.", Main.RichTextBox1.Text.Substring(Main.RichTextBox1.SelectionStart).TrimStart())
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub CheckReg_StaysUnregistered_WhateverTheSettingsHold()
        Run(Sub()
                Start()
                ' Even with a name and serial stored, CheckReg leaves Registered false; both
                ' settings are cleared afterwards so other tests see them empty.
                clsShared.cSettings.sSet("RegName", "Someone")
                clsShared.cSettings.sSet("RegSer", "ABCD-1234")
                CallPrivate(Main, "CheckReg")
                Assert.False(Registered)
                Assert.Equal("yRead3 (Unregistered Version)", Main.Text)
                clsShared.cSettings.sSet("RegName", "")
                clsShared.cSettings.sSet("RegSer", "")
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesTheSettingsAndTheWindowsPlace()
        Dim Data As String = NewFolder()
        ' The real program runs under mono as its own process, with a fresh XDG data folder and
        ' the book on its command line; its standard output carries the spoken lines.
        Dim Program As New ProcessStartInfo("mono", """" & Path.Combine(clsShared.App.Path, "yRead3.exe") & """ """ & Book("Hello from the command line.") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Program.EnvironmentVariables("XDG_DATA_HOME") = Data
        Dim Said As New Text.StringBuilder
        Using Running As Process = Process.Start(Program)
            ' Output lines arrive on another thread, so appends to the shared builder are made
            ' under its lock.
            AddHandler Running.OutputDataReceived, Sub(s, e)
                                                       SyncLock Said
                                                           Said.AppendLine(e.Data)
                                                       End SyncLock
                                                   End Sub
            Running.BeginOutputReadLine()
            ' Up to 30 seconds is allowed for the program to start, load the book and speak it.
            Assert.True(WaitFor(Function() Said.ToString().Contains("): Hello from the command line."), 30))
            Dim Window As String = ""
            Dim Xdotool = Function(Args As String)
                              Dim Tool As Process = Process.Start(New ProcessStartInfo("xdotool", Args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
                              Dim Answer As String = Tool.StandardOutput.ReadToEnd()
                              Tool.WaitForExit()
                              Return Answer.Trim()
                          End Function
            ' The search waits until a visible window's title starts with the book's title and may
            ' print several ids, one per line; the last one is used.
            Window = Xdotool("search --sync --onlyvisible --name ""^yRead3 - book.txt""").Split(ControlChars.Lf).Last()
            Xdotool("windowfocus --sync " & Window)
            ' Alt+F opens the File menu, Up moves to its last item and Return chooses it, after
            ' which the process is expected to end.
            Xdotool("key alt+f Up Return")
            ' If the program has not ended within 20 seconds it is killed, so no stray process
            ' outlives the test.
            Dim Ended As Boolean = Running.WaitForExit(20000)
            If Not Ended Then Running.Kill()
            Assert.True(Ended)
        End Using
        ' Settings and log are written to a yRead3 folder under the given data folder; the
        ' window's place must be among the settings saved on exit.
        Dim Settings As String = File.ReadAllText(Path.Combine(Data, "yRead3", "yRead3.ini"))
        Assert.Matches("MainLeft=\d+", Settings)
        Assert.Matches("MainWidth=\d+", Settings)
        Assert.Contains("Program startup", File.ReadAllText(Path.Combine(Data, "yRead3", "log.txt")))
    End Sub

End Class
