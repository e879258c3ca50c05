' Stand-in for the maker's shared library (SJSpeech), a device stand-in for the speech engine:
' it writes each text it would speak to standard output and takes a short time per sentence.

Namespace SJSpeech

    Public Class clsTalker
        Public Event SpeakCompleted()
        Public Event SpeakingWord(pos As Integer, Length As Integer, Word As String)

        Public Shared ReadOnly Voices() As String = {"Default voice", "Second voice"}
        Private ReadOnly Queue As New Queue(Of String)
        Private Current As String
        Private Voice As String = Voices(0)
        Private Pitch As Short
        ' A window timer, so SpeakCompleted is raised on the window's thread.
        Private WithEvents SpeechTimer As New Timer With {.Interval = 250}

        Public Sub AddSentence(Text As String)
            Queue.Enqueue(Text)
        End Sub

        Public Sub Clear()
            Queue.Clear()
        End Sub

        ''' <summary>Speaks the next queued sentence, unless one is being spoken.</summary>
        Public Sub Start()
            If Current IsNot Nothing OrElse Queue.Count = 0 Then Exit Sub
            Current = Queue.Dequeue()
            Say(Current)
            SpeechTimer.Start()
        End Sub

        Private Sub SpeechTimer_Tick(sender As Object, e As EventArgs) Handles SpeechTimer.Tick
            SpeechTimer.Stop()
            Current = Nothing
            RaiseEvent SpeakCompleted()
            Start()
        End Sub

        Public Sub Pause()
            SpeechTimer.Stop()
        End Sub

        Public Sub Cont()
            If Current IsNot Nothing Then SpeechTimer.Start()
        End Sub

        ''' <summary>Cuts the sentence being spoken short; SpeakCompleted is raised for it.</summary>
        Public Sub StopSpeaking()
            SpeechTimer.Stop()
            If Current Is Nothing Then Exit Sub
            Current = Nothing
            RaiseEvent SpeakCompleted()
        End Sub

        Public Sub Say(Text As String)
            Console.WriteLine("Speaking (" & Voice & ", pitch " & Pitch & "): " & Text)
            For Each Word As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Text, "\S+")
                RaiseEvent SpeakingWord(Word.Index, Word.Length, Word.Value)
            Next
        End Sub

        Public Sub SelectVoice(Name As String)
            If Voices.Contains(Name) Then Voice = Name
        End Sub

        Public Sub ChangePitch(NewPitch As Short)
            Pitch = NewPitch
        End Sub
    End Class

    ''' <summary>Speech Settings: a voice list and a pitch; a change by the user raises an event.</summary>
    Public Class frmConfig
        Inherits Form

        Public Event ChangedVoice(NewVoice As String)
        Public Event ChangedPitch(NewPitch As Short)

        Friend ReadOnly lstVoices As New ListBox With {.Left = 12, .Top = 12, .Width = 260, .Height = 80}
        Friend ReadOnly udPitch As New NumericUpDown With {.Left = 60, .Top = 102, .Width = 60, .Minimum = -10, .Maximum = 10}
        Private Setting As Boolean

        Public Sub New()
            Text = "Speech Settings"
            ClientSize = New Size(284, 170)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            lstVoices.Items.AddRange(clsTalker.Voices)
            Dim cmdClose As New Button With {.Text = "Close", .Left = 197, .Top = 135}
            AddHandler cmdClose.Click, Sub() Hide()
            AddHandler lstVoices.SelectedIndexChanged, Sub() If Not Setting AndAlso lstVoices.SelectedItem IsNot Nothing Then RaiseEvent ChangedVoice(CStr(lstVoices.SelectedItem))
            AddHandler udPitch.ValueChanged, Sub() If Not Setting Then RaiseEvent ChangedPitch(CShort(udPitch.Value))
            Controls.AddRange({lstVoices, New Label With {.Text = "Pitch", .Left = 12, .Top = 104, .Width = 45}, udPitch, cmdClose})
            SJVars.clsShared.cLang.TranslateForm(Me)
        End Sub

        Public Sub SetToVoice(Name As String)
            Setting = True
            lstVoices.SelectedItem = Name
            Setting = False
        End Sub

        Public Sub SetToPitch(Pitch As Short)
            Setting = True
            udPitch.Value = Math.Max(udPitch.Minimum, Math.Min(udPitch.Maximum, Pitch))
            Setting = False
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            ' Hidden, not closed, so the program can show it again.
            If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Hide()
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
