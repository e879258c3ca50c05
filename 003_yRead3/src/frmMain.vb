' Main window of a text-to-speech reader: it loads text, HTML or RTF into RichTextBox1 and reads
' it aloud one sentence at a time through clsTalker, selecting each sentence as it is spoken. Play
' runs StartTalking, which calls AddSentence; AddSentence finds the sentence with EndOfSentence,
' respells it with SetPronunciation and queues it alone. When the engine raises SpeakCompleted,
' the next sentence is queued from SpeakEndPos. This repeats until StopTalking sets Stopped or
' AddSentence finds nothing. The same form also handles startup and shutdown, the language menu,
' font size, update checks, the catalogue dialog and the registration state in the title bar.
Option Strict Off
Option Explicit On
Imports Spacejock
Imports SJVars.clsShared
Imports SJSpeech
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
    Private Const ProgName As String = "yRead3"
    ''' <summary>
    ''' Full path of a downloaded update, set by Updater_InstallFile; ShutDown runs it, if set,
    ''' after saving settings.
    ''' </summary>
    Private RunOnExit As String
    ''' <summary>
    ''' Point-size limits checked by the font buttons; each click moves one point inside 7 to 42.
    ''' </summary>
    Private Const MinFontSize As Short = 7
	Private Const MaxFontSize As Short = 42
    Private WithEvents Updater As frmUpdater
    Private WithEvents Talker As clsTalker
    Private WithEvents SpeechSettings As frmConfig
    ''' <summary>
    ''' Created and loaded once in frmMain_Load, then reused each time the catalogue is opened.
    ''' </summary>
    Private GUT As BrabeRen.frmCatalog
    ''' <summary>
    ''' Paused makes Play resume rather than restart; Stopped tells Talker_SpeakCompleted to clear
    ''' the queue instead of reading on.
    ''' </summary>
    Private Paused As Boolean
    Private Stopped As Boolean
    ''' <summary>
    ''' 0-based range of the sentence being spoken, SpeakEndPos exclusive; SpeakEndPos is also where
    ''' the following sentence begins.
    ''' </summary>
    Private SpeakStartPos As Integer
    Private SpeakEndPos As Integer
    Private CurrentPos As Integer
    ''' <summary>
    ''' Path as passed to LoadFile, before quotes are stripped; used by Reload and the window title.
    ''' </summary>
    Private LoadedFilename As String = ""


    ''' <summary>
    ''' Stores the voice picked in the config form and applies it at once if the engine exists.
    ''' </summary>
    Private Sub SpeechSettings_ChangedVoice(ByVal NewVoice As String) Handles SpeechSettings.ChangedVoice
        Try
            cSettings.sSet("LASTENGINE", NewVoice)
            If Talker IsNot Nothing Then
                Talker.SelectVoice(NewVoice)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SpeechSettings_ChangedPitch(ByVal NewPitch As Short) Handles SpeechSettings.ChangedPitch
        Try
            cSettings.sSet("Pitch", NewPitch)
            If Talker IsNot Nothing Then
                Talker.ChangePitch(NewPitch)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Private Sub mnuQuit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuQuit.Click
        ShutDown()
    End Sub

    ''' <summary>
    ''' Startup order matters: DataPath comes first because the log, settings and catalogue all live
    ''' there, and settings are loaded before anything reads them (language, voice, pitch, font
    ''' size, window position).
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LastEngine As String
        Dim frmSplash As New frmSplash
        Dim Pitch As Short
        Dim I As Short
        cDict = New clsDict()
        mnuReload.Enabled = False
        DataPath = cSpecialFolders.LocalAppFolderNoVersion
        cFile.MkMissingDir(DataPath)
        cLog.OverrideLogFilename(System.IO.Path.Combine(DataPath, "log.txt"))
        cLog.LogEvent("Program startup. " & My.Application.Info.AssemblyName & " " & cSubs.AppVersion, True)
        SETTINGS_FILE = System.IO.Path.Combine(DataPath, "yRead3.ini")
        ' Runs before LoadSettings, so files handed over from the program folder to DataPath are
        ' in place when the ini is read.
        ConvertBackwardsCompat()
        cSettings.LoadSettings(SETTINGS_FILE)
        frmSplash.Show()
        frmSplash.lblTitle.Text = "Loading language files"
        Application.DoEvents()
        Try
            mnuLang.DropDownItems.Clear()
            'as people add their language files, the names will appear in the languages menu and they will be able to be used.
            Dim Lang As New ToolStripMenuItem
            Lang.Text = "English"
            ' The Tag holds the index handed to cLang.SetLanguage: 0 for the built-in English
            ' item, 1 to LanguageCount for the others.
            Lang.Tag = 0
            mnuLang.DropDownItems.Add(Lang)
            AddHandler Lang.Click, AddressOf LanguageChange
            For I = 1 To cLang.LanguageCount
                Lang = New ToolStripMenuItem
                Lang.Text = cLang.LanguageTitle(I)
                Lang.Tag = I
                mnuLang.DropDownItems.Add(Lang)
                AddHandler Lang.Click, AddressOf LanguageChange

                ' Only items built in this loop are compared with the stored langID, so the
                ' English item starts unchecked.
                If Lang.Text = cSettings.sGet("langID", "English") Then
                    Lang.Checked = True
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            cLang.SetLanguage(cSettings.sGet("langID", "English"))
            cLang.TranslateForm(Me)
        Catch ex As Exception
            cLog.AddAction("Unable to set chosen language")
        End Try

        cLog.LogEvent("Initialising Talker", False)
        frmSplash.lblTitle.Text = "Initialising Talker"
        Application.DoEvents()
        Try
            ' If the speech class or the config form cannot be created, the message is shown and
            ' End stops the program, because nothing can be read without them.
            Talker = New clsTalker
        Catch ex As Exception
            MsgBox(".Net runtime 3.0 or later required for the speech engine.")
            cLog.LogEvent(".Net runtime 3.0 or later required for the speech engine.", False)
            frmSplash.Hide()
            End
        End Try

        Try
            SpeechSettings = New frmConfig
        Catch ex As Exception
            MsgBox(".Net runtime 3.0 or later required for the speech engine.")
            cLog.LogEvent(".Net runtime 3.0 or later required for the speech engine.", False)
            frmSplash.Hide()
            End
        End Try

        frmSplash.lblTitle.Text = "Initialising Speech Engine"
        Application.DoEvents()

        Try
            LastEngine = cSettings.sGet("LastEngine")
            If LastEngine <> "" Then Talker.SelectVoice(LastEngine)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
        Try
            ' Pitch defaults to 0 when no value is stored; a failure is logged and startup goes
            ' on.
            Pitch = cSettings.sGet("Pitch", 0)
            Talker.ChangePitch(Pitch)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
        Try
            ' Font size defaults to 14 points; an unreadable value leaves the designer font in
            ' place.
            RichTextBox1.Font = New System.Drawing.Font(RichTextBox1.Font.Name, CType(cSettings.sGet("Fontsize", 14), Single))
        Catch ex As Exception

        End Try
        ' With a file on the command line, that file is loaded and read at once and the saved
        ' window position is not restored; otherwise the window is restored and a welcome text is
        ' shown.
        If My.Application.CommandLineArgs.Count > 0 Then
            cLog.LogEvent("Command line set: loading " & My.Application.CommandLineArgs(0), False)
            LoadFile(My.Application.CommandLineArgs(0))
            cLog.LogEvent("Starting to read " & My.Application.CommandLineArgs(0), False)
            StartTalking()
        Else
            Call cSettings.ReadWindowSettings("Main", Me)
            RichTextBox1.Text = vbCrLf & "Welcome to yRead 3!" & vbCrLf & vbCrLf & "Keen to get started? Load a file and click Play to start reading, or use the Gutenberg Catalogue option under the Tools menu to find free reading material." & vbCrLf & vbCrLf & "Remember to visit the Contoso Labs home page: http://www.contoso.example"
        End If
        frmSplash.lblTitle.Text = "Loading PG Catalogue"
        Application.DoEvents()
        GUT = New BrabeRen.frmCatalog(DataPath, "YOUR_AFFILIATE_TAG")
        GUT.LoadCat()
        ' The updater gets the shared settings and log; the first automatic check waits for
        ' TimerUpdate.
        Updater = New frmUpdater(cSettings, cLog)
        ' TimerUpdate fires once, 5000 ms after startup, because TimerUpdate_Tick disables it.
        TimerUpdate.Enabled = True
        ' Sets Registered and the window title before the splash screen closes.
        CheckReg()
        frmSplash.Hide()
        Application.DoEvents()
        cLog.LogEvent("Startup Complete")
    End Sub
    ''' <summary>
    ''' Saves window and settings before the optional update file is started, then flushes the log
    ''' and ends the process; the log is written in both the error and the normal path.
    ''' </summary>
    Private Sub ShutDown()
        Try
            StopTalking()
            cSettings.StoreWindowSettings("Main", Me)
            cSettings.SaveSettings(SETTINGS_FILE)
            If RunOnExit <> "" Then cFile.RunFile(RunOnExit)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            cLog.WriteActionsToLog()
        End Try
        Try
            cLog.WriteActionsToLog()
        Catch

        End Try
        End
    End Sub

	''' <summary>
	''' Stopped is set before the engine is stopped, so a SpeakCompleted raised by that stop clears
	''' the queue instead of queuing the next sentence. Paused is cleared so the next Play starts
	''' over. The Finally block resets the buttons even if the engine call fails.
	''' </summary>
	Private Sub StopTalking()
        Stopped = True
        Paused = False
        Try
            Talker.StopSpeaking()
            Talker.Clear()
        Catch ex As Exception
            cLog.WriteActionsToLog()
        Finally
            ShowStoppedIcons()
        End Try
        cSubs.NormalMouse()
    End Sub
    ''' <summary>
    ''' When paused, Play resumes where speech paused. Otherwise speech is reset, and reading starts
    ''' from the caret. The caret moves back to 0 when it sits within the last five characters: with
    ''' 100 characters, a caret at 96 restarts at 0 while 94 reads from 94.
    ''' </summary>
    Private Sub StartTalking()
        Dim StartPos As Integer
        Try
            If Paused Then
                Call PauseUnpause()
                Exit Sub
            End If
            StopTalking()
        Catch ex As Exception
            cLog.WriteActionsToLog()
        End Try
        Try
            If RichTextBox1.SelectionStart >= RichTextBox1.TextLength - 5 Then
                RichTextBox1.Select(0, 0)
            Else
                RichTextBox1.Select(RichTextBox1.SelectionStart, 0)
            End If
        Catch ex As Exception
            cLog.WriteActionsToLog()
        End Try
        ' Reset only after StopTalking, which sets it to True; in the other order the first
        ' SpeakCompleted would end reading.
        Stopped = False
        Try
            cSubs.BusyBGmouse()
            ' The pronunciation list is reloaded on every Play, so SetPronunciation uses the list
            ' as it stands at that moment.
            cDict.LoadWords()
            StartPos = RichTextBox1.SelectionStart
            Talker.Clear()
            If AddSentence(StartPos) Then
                Try
                    Talker.Start()
                    tsbPause.Enabled = True
                    tsbStop.Enabled = True
                    tsbPlay.Enabled = False
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                    cSubs.NormalMouse()
                End Try
            End If
        Catch ex As Exception
            cLog.WriteActionsToLog()
        End Try
    End Sub
    ''' <summary>
    ''' Returns a 0-based exclusive end index, measured in the original text, for the sentence that
    ''' starts at StartLoc. Leading spaces and line breaks are removed first and counted in
    ''' SpacesOffset. The earliest terminator is then found: . : ! ? from StartLoc, a line break
    ''' from two characters later, or Chr(151) or Chr(150) followed by a quote. Each later match and
    ''' the running result are passed to cMath.SetToMin. Example: "  Hi. Bye." from 0 trims to "Hi.
    ''' Bye.", SpacesOffset is 2, "." is at 1-based 3, so the result is 5 and the sentence includes
    ''' the full stop.
    ''' </summary>
    Private Function EndOfSentence(ByVal TextToCheck As String, ByVal StartLoc As Integer) As Integer
        Try
            Dim TextOrig As String
            Dim LenOrig As Integer
            Dim SpacesOffset As Integer
            TextOrig = TextToCheck
            LenOrig = TextToCheck.Length
            TextToCheck = LTrim(TextToCheck)
            cText.RemoveAllCRLFFromStart(TextToCheck)
            TextToCheck = LTrim(TextToCheck)
            SpacesOffset = LenOrig - TextToCheck.Length
            ' InStr is 1-based, so StartLoc + 1 starts the search at the 0-based index StartLoc.
            If InStr(StartLoc + 1, TextToCheck, ".", CompareMethod.Text) > 0 Then
                EndOfSentence = InStr(StartLoc + 1, TextToCheck, ".")
            End If
            If InStr(StartLoc + 1, TextToCheck, ":", CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, ":"), EndOfSentence})
            End If
            If InStr(StartLoc + 1, TextToCheck, "!", CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, "!"), EndOfSentence})
            End If
            If InStr(StartLoc + 1, TextToCheck, "?", CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, "?"), EndOfSentence})
            End If
            ' Line breaks are looked for from two characters later, so a break right at the start
            ' does not end the sentence at once.
            If InStr(StartLoc + 3, TextToCheck, vbCr, CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 3, TextToCheck, vbCr), EndOfSentence})
            End If
            If InStr(StartLoc + 3, TextToCheck, vbLf, CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 3, TextToCheck, vbLf), EndOfSentence})
            End If
            If InStr(StartLoc + 1, TextToCheck, Chr(151) & "'", CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, Chr(151) & "'"), EndOfSentence})
            End If
            If InStr(StartLoc + 1, TextToCheck, Chr(150) & "'", CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, Chr(150) & "'"), EndOfSentence})
            End If
            If InStr(StartLoc + 1, TextToCheck, Chr(151) & Chr(34), CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, Chr(151) & Chr(34)), EndOfSentence})
            End If
            If InStr(StartLoc + 1, TextToCheck, Chr(150) & Chr(34), CompareMethod.Text) > 0 Then
                EndOfSentence = cMath.SetToMin(New Integer() {InStr(StartLoc + 1, TextToCheck, Chr(150) & Chr(34)), EndOfSentence})
            End If
            ' With no terminator the sentence runs to the end of the whole text.
            If EndOfSentence = 0 Then
                EndOfSentence = Len(TextOrig)
            Else
                EndOfSentence = EndOfSentence + SpacesOffset
            End If
        Catch ex As Exception
            cLog.WriteActionsToLog()
        End Try

    End Function

    ''' <summary>
    ''' Queues exactly one sentence starting at StartingFrom and selects it in the box. It returns
    ''' True when something was queued. It returns False when the end lies before the start, when
    ''' SetPronunciation returns Nothing, or when an exception is caught. StartTalking and
    ''' Talker_SpeakCompleted use that result to decide whether speech goes on.
    ''' </summary>
    Private Function AddSentence(ByVal StartingFrom As Integer) As Boolean
        Dim FoundSomeTextToSpeak As Boolean
        Try
            Dim SentenceToSpeak As String
            FoundSomeTextToSpeak = False
            SpeakStartPos = StartingFrom
            SpeakEndPos = EndOfSentence(RichTextBox1.Text, SpeakStartPos)

            If SpeakEndPos >= SpeakStartPos Then
                Dim TrimmedSomething As Boolean
                ' Moves the start past leading quote marks, apostrophes, line breaks and spaces,
                ' so the selection and the spoken text both begin at a word. Mid is 1-based, so
                ' SpeakStartPos + 1 reads the character at the 0-based index SpeakStartPos.
                Do
                    TrimmedSomething = False
                    If Mid(RichTextBox1.Text, SpeakStartPos + 1, 1) = Chr(34) Then SpeakStartPos = SpeakStartPos + 1 : TrimmedSomething = True
                    If Mid(RichTextBox1.Text, SpeakStartPos + 1, 1) = "'" Then SpeakStartPos = SpeakStartPos + 1 : TrimmedSomething = True
                    If Mid(RichTextBox1.Text, SpeakStartPos + 1, 1) = vbCr Then SpeakStartPos = SpeakStartPos + 1 : TrimmedSomething = True
                    If Mid(RichTextBox1.Text, SpeakStartPos + 1, 1) = vbLf Then SpeakStartPos = SpeakStartPos + 1 : TrimmedSomething = True
                    If Mid(RichTextBox1.Text, SpeakStartPos + 1, 1) = Chr(32) Then SpeakStartPos = SpeakStartPos + 1 : TrimmedSomething = True
                Loop While TrimmedSomething

                ' In a run of line breaks the sentence can end inside the run that was skipped, so
                ' its end is taken again from the new start and reading goes on past the run.
                If SpeakStartPos > SpeakEndPos Then SpeakEndPos = EndOfSentence(RichTextBox1.Text, SpeakStartPos)

                ' Selecting the range is what shows the reader the current sentence.
                RichTextBox1.SelectionStart = SpeakStartPos
                RichTextBox1.SelectionLength = SpeakEndPos - SpeakStartPos
                Try
                    SentenceToSpeak = RichTextBox1.Text.Substring(SpeakStartPos, SpeakEndPos - SpeakStartPos)
                    ' Fixed respellings run before the user dictionary: the program's name gets a
                    ' phonetic spelling, and "http:" and the slashes before "www" are removed, so
                    ' links are read as a bare address.
                    SentenceToSpeak = Replace(SentenceToSpeak, "yRead", "y reed", 1, -1, CompareMethod.Text)
                    SentenceToSpeak = Replace(SentenceToSpeak, "http:", " ")
                    SentenceToSpeak = Replace(SentenceToSpeak, "//www", "www")
                    SentenceToSpeak = Replace(SentenceToSpeak, "contoso", "con toso", 1, -1, CompareMethod.Text)
                    SentenceToSpeak = SetPronunciation(SentenceToSpeak)
                    If SentenceToSpeak Is Nothing Then
                        FoundSomeTextToSpeak = False
                    Else
                        ' The queue is cleared so that only this sentence is spoken before
                        ' SpeakCompleted fires.
                        Talker.Clear()
                        ' A chunk that ends on a line break gets a closing full stop, so it ends
                        ' like a sentence rather than on a bare break.
                        If SentenceToSpeak.EndsWith(vbCr) Or SentenceToSpeak.EndsWith(vbLf) Then
                            SentenceToSpeak = SentenceToSpeak & "."
                        End If
                        Talker.AddSentence(SentenceToSpeak)
                        FoundSomeTextToSpeak = True
                    End If
                Catch ex As Exception
                    cLog.WriteActionsToLog()
                End Try
            End If
        Catch ex As Exception
            cLog.WriteActionsToLog()
        End Try
        Return FoundSomeTextToSpeak
    End Function

    ''' <summary>
    ''' Toggles between pausing and continuing the engine. Both branches leave Pause and Stop
    ''' enabled and Play disabled, so while paused the Pause button is the one that resumes.
    ''' </summary>
    Private Sub PauseUnpause()
        If Not Paused Then
            Paused = True
            Try
                Talker.Pause()
            Catch ex As Exception
                cLog.WriteActionsToLog()
            Finally
                tsbPause.Enabled = True
                tsbStop.Enabled = True
                tsbPlay.Enabled = False
            End Try
        Else
            Paused = False
            Try
                Talker.Cont()
            Catch ex As Exception
                cLog.WriteActionsToLog()
            Finally
                tsbPause.Enabled = True
                tsbStop.Enabled = True
                tsbPlay.Enabled = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Applies each dictionary pair in order from 1 to WordCount, so a later pair sees the output
    ''' of earlier ones. On any error the input sentence comes back unchanged, since the result is
    ''' set before the loop.
    ''' </summary>
    Private Function SetPronunciation(ByVal Sentence As String) As String
        SetPronunciation = Sentence 'in case of error
        Try
            Dim i As Integer
            Dim wp As clsWordPair

            For i = 1 To cDict.WordCount
                wp = cDict.Words(i) 'cast
                Sentence = Replace(Sentence, wp.OriginalWord, wp.NewWord)
            Next
            SetPronunciation = Sentence
        Catch ex As Exception
            cLog.WriteActionsToLog()
        End Try
    End Function

    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a close by the user or by Windows shutdown runs ShutDown; other close reasons skip
        ' saving.
        If eventArgs.CloseReason = CloseReason.UserClosing Or eventArgs.CloseReason = CloseReason.WindowsShutDown Then
            ShutDown()
        End If
    End Sub

    ''' <summary>
    ''' Loads a file into the box and places the caret at the start of the book text. Files whose
    ''' name ends in "RTF" are tried as RTF first and fall back to plain text. Other files are
    ''' cleaned up: hard-wrapped Gutenberg text is unwrapped, HTML is converted to plain text, and
    ''' dashes and line breaks are normalised for EndOfSentence.
    ''' </summary>
    Private Sub LoadFile(ByVal Filename As String)
        Try
            RichTextBox1.Text = "Formatting text. Please wait..."
            Application.DoEvents()
            LoadedFilename = Filename
            Dim MYREADER As String = ""
            cSubs.BusyMouse()
            ' Quotes are stripped so that a quoted command-line path still opens.
            Filename = Replace(Filename, Chr(34), "")
            If Filename.ToUpper.EndsWith("RTF") Then 'this is an RTF file.
                Try
                    cFile.LoadTextFile(Filename, MYREADER, False)
                    RichTextBox1.Rtf = MYREADER
                Catch ex As Exception
                    RichTextBox1.Text = MYREADER
                End Try
            Else 'not RTF
                cFile.LoadTextFile(Filename, MYREADER, False)
                ' Paragraph breaks are kept and line wraps are joined: double CRLF goes to an LF
                ' placeholder, single CRLF becomes a space, and the placeholder becomes a double
                ' CRLF. So "one\r\ntwo\r\n\r\nNext" becomes "one two\r\n\r\nNext". Runs of spaces
                ' are then collapsed to one.
                If MYREADER.Contains("Project Gutenberg") Then
                    MYREADER = MYREADER.Replace(vbCrLf & vbCrLf, vbLf)
                    MYREADER = MYREADER.Replace(vbCrLf, " ")
                    MYREADER = MYREADER.Replace(vbLf, vbCrLf & vbCrLf)
                    While MYREADER.Contains("  ")
                        MYREADER = MYREADER.Replace("  ", " ")
                    End While
                End If
                Try
                    cHtml.HTMLToPlainText(MYREADER)
                Catch ex As Exception

                End Try


                ' "--" is replaced before "-", or a double hyphen would become two Chr(150).
                ' EndOfSentence treats either character followed by a quote as a sentence end.
                MYREADER = Replace(MYREADER, "--", " " & Chr(151))
                MYREADER = Replace(MYREADER, "-", Chr(150))
                ' Line breaks go in as LF, as the Windows box keeps them; Mono's would keep CRLF,
                ' which EndOfSentence and AddSentence do not expect.
                MYREADER = MYREADER.Replace(vbCrLf, vbLf)

                ' Text containing a backslash is tried as RTF, with plain text as the fallback if
                ' the box rejects it.
                If InStr(MYREADER, "\") > 0 Then
                    Try
                        RichTextBox1.Rtf = MYREADER
                    Catch ex As Exception
                        RichTextBox1.Text = MYREADER
                    End Try
                Else
                    RichTextBox1.Text = MYREADER
                End If
            End If
            MoveToBeginning()
            UpdateWindowTitle()
            ' The status label shows the file name and its word count; it is also the label that
            ' starts an update check when clicked.
            tsLabel1.Text = cFile.FileOnly(Filename) & " (" & cHtml.CalcWordCount(RichTextBox1.Text) & " words)"
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        cSubs.NormalMouse()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Puts the caret just after a Gutenberg header so reading skips the licence text. It looks for
    ''' the last "* START OF", then the last "*END*". If neither is found, the "*END*" lookup gives
    ''' 0 + 5, which is 5 or less, and the "A Project Gutenberg of Australia" line is tried. From
    ''' that point the next "***" is found and the caret goes three characters past its end. With no
    ''' marker the caret stays at 0.
    ''' </summary>
    Private Sub MoveToBeginning()
        Try
            Dim FileBeginning As Long
            Dim ActualBeginning As Long
            RichTextBox1.Select(0, 0)
            FileBeginning = InStrRev(RichTextBox1.Text, "* START OF")
            If FileBeginning = 0 Then FileBeginning = InStrRev(RichTextBox1.Text, "*END*") + 5
            If FileBeginning <= 5 Then FileBeginning = InStrRev(RichTextBox1.Text, "A Project Gutenberg of Australia")

            If FileBeginning > 0 Then
                ActualBeginning = InStr(FileBeginning, RichTextBox1.Text, "***", CompareMethod.Text)
                If ActualBeginning > 0 Then FileBeginning = ActualBeginning + 6
                RichTextBox1.Select(FileBeginning - 1, 0)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    Public Sub mnuCheckForUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCheckForUpdate.Click
        ' The timer is switched off so the automatic check does not also run after a manual one.
        TimerUpdate.Enabled = False
        CheckForUpdate(False, False)
    End Sub

    ''' <summary>
    ''' Shared Click handler for every language item. It relies on late binding (Option Strict Off)
    ''' to read Tag, Text and Checked from the sender. The item text is stored as LangID, which
    ''' frmMain_Load compares with menu titles at the next start.
    ''' </summary>
    Public Sub LanguageChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            cLang.SetLanguage(CInt(eventSender.tag))
            cSettings.sSet("LangID", eventSender.Text)
            cLang.TranslateForm(Me)

            'make sure that only one item is checked.
            For Each item As ToolStripMenuItem In mnuLang.DropDownItems
                item.Checked = False
            Next
            eventSender.checked = True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Drives the sentence chain. Unless stopped, the next sentence starts where the last one
    ''' ended. When AddSentence finds nothing more, the queue is cleared and the buttons go back to
    ''' the stopped state.
    ''' </summary>
    Private Sub Talker_SpeakCompleted() Handles Talker.SpeakCompleted
        If Stopped Then
            Talker.Clear()
        Else
            CurrentPos = SpeakEndPos
            If AddSentence(CurrentPos) Then
                Try
                    Talker.Start()
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)

                End Try
            Else
                Try
                    Talker.Clear()
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                End Try
                ShowStoppedIcons()
                cSubs.NormalMouse()
            End If
        End If
    End Sub

    Private Sub Talker_SpeakingWord(ByVal pos As Integer, ByVal Length As Integer, ByVal Word As String) Handles Talker.SpeakingWord
    End Sub

    ''' <summary>
    ''' Runs at most one automatic check per start. It is skipped when the updater's NoAutoCheck is
    ''' set, and DoCheckNow decides whether a check is due; SuppressForm True keeps the check in the
    ''' background.
    ''' </summary>
    Private Sub TimerUpdate_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdate.Tick
        TimerUpdate.Enabled = False
        If Not Updater.NoAutoCheck Then
            If Updater.DoCheckNow Then
                CheckForUpdate(True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Brings the config form in line with the stored voice and pitch, and re-applies the pitch to
    ''' the engine, before the form is shown.
    ''' </summary>
    Private Sub VoiceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoiceToolStripMenuItem.Click, tsbVoiceSettings.Click
        Dim CurrentEngine As String = ""
        Dim Pitch As Short = 0

        Try
            CurrentEngine = cSettings.sGet("LastEngine")
            If CurrentEngine <> "" Then
                SpeechSettings.SetToVoice(CurrentEngine)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            Pitch = cSettings.sGet("Pitch", 0)
            Talker.ChangePitch(Pitch)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            SpeechSettings.SetToPitch(Pitch)
            SpeechSettings.SetToVoice(CurrentEngine)
            SpeechSettings.Show()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub tsbPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPause.Click
        PauseUnpause()
    End Sub

    Private Sub tsbPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPlay.Click
        StartTalking()
    End Sub

    Private Sub tsbStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        StopTalking()
    End Sub

    ''' <summary>
    ''' Stopped state of the toolbar: only Play enabled. Events are pumped so the change shows
    ''' during long work.
    ''' </summary>
    Private Sub ShowStoppedIcons()
        tsbPause.Enabled = False
        tsbStop.Enabled = False
        tsbPlay.Enabled = True
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Speech is stopped before the dialog opens. The chosen folder is remembered for the next
    ''' Open, and Reload is only enabled once a file has been picked.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, tsbOpen.Click
        Dim Filename As String
        StopTalking()
        Filename = cFileSel.AskForFilename("Please select a file to open.", cSettings.sGet("Path", CurDir), "*.txt;*.text;*.html;*.htm;*.rtf")
        If Filename <> "" Then
            cSubs.BusyMouse()
            cSettings.sSet("Path", cFile.PathOnly(Filename))
            LoadFile(Filename)
            mnuReload.Enabled = True
        End If
        cSubs.NormalMouse()
    End Sub

    Private Sub mnuReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReload.Click
        If LoadedFilename <> "" Then
            StopTalking()
            LoadFile(LoadedFilename)
            cSubs.NormalMouse()
        End If
    End Sub

    Private Sub mnuPron_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPron.Click
        Dim LexForm As New frmLex
        LexForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The whole text is selected because RichTextBox changes fonts through the selection. If the
    ''' text holds mixed fonts, SelectionFont is Nothing, and the resulting error is caught and
    ''' logged. Afterwards the selection collapses with the caret at 0, so the next Play reads from
    ''' the top.
    ''' </summary>
    Private Sub DecreaseFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseFontSizeToolStripMenuItem.Click, tsbSmaller.Click
        Try
            RichTextBox1.SuspendLayout()
            RichTextBox1.SelectionStart = 0
            RichTextBox1.SelectionLength = Len(RichTextBox1.Text)
            If RichTextBox1.SelectionFont.SizeInPoints > MinFontSize Then

                RichTextBox1.SelectionFont = New Font(RichTextBox1.SelectionFont.Name, RichTextBox1.SelectionFont.SizeInPoints - 1)
                cSettings.sSet("Fontsize", RichTextBox1.SelectionFont.SizeInPoints)

            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        Finally
            RichTextBox1.SelectionLength = 0
            RichTextBox1.ResumeLayout()
        End Try

    End Sub

    Private Sub IncreaseFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseFontSizeToolStripMenuItem.Click, tsbBigger.Click
        Try
            RichTextBox1.SuspendLayout()
            RichTextBox1.SelectionStart = 0
            RichTextBox1.SelectionLength = Len(RichTextBox1.Text)
            ' At 42 points a click does nothing; below that the size grows by one point and the
            ' new size is saved.
            If RichTextBox1.SelectionFont.SizeInPoints < MaxFontSize Then
                RichTextBox1.SelectionFont = New Font(RichTextBox1.SelectionFont.Name, RichTextBox1.SelectionFont.SizeInPoints + 1)
                cSettings.sSet("Fontsize", RichTextBox1.SelectionFont.SizeInPoints)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        Finally
            RichTextBox1.SelectionLength = 0
            RichTextBox1.ResumeLayout()
        End Try

    End Sub

    Private Sub mnuyReadPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuyReadPage.Click
        cWWW.WebSiteVisit("http://www.contoso.example/yRead3.html")
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        cHelp.ShowHelpFile(App.Path & "\Help\Index.htm")
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frmAct As New frmAbout(cLog)
        frmAct.HideDonate()
        frmAct.Show()
    End Sub

    Private Sub ProjectGutenbergCatalogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectGutenbergCatalogToolStripMenuItem.Click, tsbGut.Click
        cSubs.BusyMouse()
        cDelay.DoEvents()
        ' Only a new Read hands a book back: the last one is cleared first.
        GUT.ResetPick()
        GUT.ShowDialog()
        ' Mono leaves this window disabled when a dialog ends by hiding itself, as the catalogue does.
        Me.Enabled = True
        Application.DoEvents()
        ' FileToRead is only non-empty when the user chose a book in this visit, because of
        ' ResetPick; the book is then loaded and read at once.
        If GUT.FileToRead <> "" Then
            LoadFile(GUT.FileToRead)
            StartTalking()
        End If
    End Sub

    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        cWWW.WebSiteVisit(e.LinkText)
        Application.DoEvents()
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Builds the version and details links for the stable or beta channel, picks the matching
    ''' download name, and hands DataPath to the updater as the download folder.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)
        Dim LinkVersion As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim LinkDetails As String = cWWW.GenDetailsLink(ProgName, Beta)
        Dim DLFilename As String
        If Beta Then
            DLFilename = "yRead3BetaUpd.exe"
        Else
            DLFilename = "yRead3Upd.exe"
        End If
        Updater.CheckForUpdate(SuppressForm, LinkVersion, LinkDetails, DLFilename, DataPath, My.Application.Info.Version.ToString, My.Application.Info.ProductName)
    End Sub

    'we've received notice that a new version is available
    Private Sub Updater_NewVersionAvailable(ByVal VersionString As String) Handles Updater.NewVersionAvailable
        tsLabel1.Text = VersionString & " is available. Click here for details."
    End Sub

    ''' <summary>
    ''' Logs the end of an update check.
    ''' </summary>
    Public Sub Updater_Finished() Handles Updater.Finished
        cLog.LogEvent("Updater has finished.")
    End Sub

    Public Sub Updater_Status(ByVal Message As String) Handles Updater.Status
    End Sub

    ''' <summary>
    ''' The update is not run here; ShutDown starts it as the program closes.
    ''' </summary>
    Public Sub Updater_InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String) Handles Updater.InstallFile
        RunOnExit = System.IO.Path.Combine(SaveToFolder, UpdateFilename)
    End Sub

    ''' <summary>
    ''' Clicking the status label runs a visible update check, whatever the label shows at the time.
    ''' </summary>
    Private Sub tsLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLabel1.Click
        CheckForUpdate(False, False)
    End Sub

    ''' <summary>
    ''' Each listed file is passed to cFile.MoveIfMissingAndDelete with the program folder as source
    ''' and DataPath as destination.
    ''' </summary>
    Private Sub ConvertBackwardsCompat()
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "yRead3.ini", DataPath)
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "GutFiles.txt", DataPath) 'not used in this version
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "GutIndex.all", DataPath) 'not used in this version
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "GutIndex.txt", DataPath) 'not used in this version
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "Catalogue.txt", DataPath) 'not used in this version
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "ls-R", DataPath) 'not used in this version
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "log.txt", DataPath)
        cFile.MoveIfMissingAndDelete(My.Application.Info.DirectoryPath, "yr3Dict.txt", DataPath)
    End Sub

    Private Sub CheckForBetaVersionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForBetaVersionToolStripMenuItem.Click
        TimerUpdate.Enabled = False
        CheckForUpdate(False, True)
    End Sub

    ''' <summary>
    ''' Pending log actions are written first, so the opened log is current.
    ''' </summary>
    Private Sub ViewLogFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogFileToolStripMenuItem.Click
        cLog.WriteActionsToLog()
        cFile.RunFile(cLog.CurrentLogFilename)
    End Sub

    Private Sub mnuLang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLang.Click

    End Sub

    ''' <summary>
    ''' Registration is read again from settings after the dialog closes, so the title and log show
    ''' whatever the dialog stored.
    ''' </summary>
    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Dim FRM As New frmReg(cLog, cSettings, "YR3", ProgName)
        FRM.ShowDialog()
        CheckReg()
        If Registered Then cLog.LogEvent("Registered to " & RegName)
    End Sub

    ''' <summary>
    ''' The name, serial and flag are reset first, so a failed decrypt or check leaves the program
    ''' unregistered. Both stored values are decrypted, cReg.PassedReg decides, and the title is
    ''' rebuilt.
    ''' </summary>
    Private Sub CheckReg()
        RegName = ""
        RegSerial = ""
        Registered = False
        Try
            RegName = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegName", ""))
            RegSerial = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegSer", ""))
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            If cReg.PassedReg("YR3", RegName, RegSerial) Then
                Registered = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        UpdateWindowTitle()
    End Sub

    ''' <summary>
    ''' Builds the title from the program name, the loaded file name and the registration state, for
    ''' example "yRead3 - book.txt (Unregistered Version)".
    ''' </summary>
    Private Sub UpdateWindowTitle()
        Me.Text = ProgName
        If LoadedFilename <> "" Then Me.Text = Me.Text & " - " & cFile.FileOnly(LoadedFilename)
        If Registered Then
            Me.Text = Me.Text & " (Registered Version)"
        Else
            Me.Text = Me.Text & " (Unregistered Version)"
        End If
    End Sub


End Class
