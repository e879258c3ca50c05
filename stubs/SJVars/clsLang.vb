' Stand-in for the maker's shared library (SJVars), written from its callers in this project:
' translation. Each file Languages/<Title>.txt beside the program is one language, one
' "English text=translated text" line a phrase; with none chosen, text stays English.
Imports System.Runtime.CompilerServices

Namespace SJVars

    Public Class clsLang
        Private ReadOnly Phrases As New Dictionary(Of String, String)
        ' For each translated control or menu item: the English text and the text last shown.
        Private ReadOnly Shown As New ConditionalWeakTable(Of Object, String())

        Private Function LanguageFiles() As String()
            Dim Folder As String = Path.Combine(clsShared.App.Path, "Languages")
            If Not Directory.Exists(Folder) Then Return New String() {}
            Dim Files() As String = Directory.GetFiles(Folder, "*.txt")
            Array.Sort(Files, StringComparer.OrdinalIgnoreCase)
            Return Files
        End Function

        Public Function LanguageCount() As Integer
            Return LanguageFiles().Length
        End Function

        ''' <summary>The title of language Index, counted from 1.</summary>
        Public Function LanguageTitle(Index As Integer) As String
            Return Path.GetFileNameWithoutExtension(LanguageFiles()(Index - 1))
        End Function

        ''' <summary>Chooses a language by its title or its index; 0, or a title with no file, is English.</summary>
        Public Sub SetLanguage(Language As Object)
            Phrases.Clear()
            Dim Files() As String = LanguageFiles()
            For i As Integer = 1 To Files.Length
                If CStr(Language) = CStr(i) OrElse String.Equals(CStr(Language), LanguageTitle(i), StringComparison.OrdinalIgnoreCase) Then
                    For Each Line As String In File.ReadAllLines(Files(i - 1))
                        Dim Pos As Integer = Line.IndexOf("="c)
                        If Pos > 0 Then Phrases(Line.Substring(0, Pos)) = Line.Substring(Pos + 1)
                    Next
                End If
            Next
        End Sub

        Public Function GetTranslation(Text As String) As String
            Dim Result As String = Nothing
            Return If(Text IsNot Nothing AndAlso Phrases.TryGetValue(Text, Result), Result, Text)
        End Function

        ''' <summary>Translates the form's title, its controls and its menu items; text boxes keep their contents.</summary>
        Public Sub TranslateForm(Form As Form)
            Translate(Form)
        End Sub

        Private Sub Translate(Item As Object)
            If Not TypeOf Item Is TextBoxBase Then
                Dim Texts() As String = Shown.GetValue(Item, Function(o) New String() {CStr(o.Text), CStr(o.Text)})
                ' Text that the program changed since the last translation is the new English text.
                If CStr(Item.Text) <> Texts(1) Then Texts(0) = CStr(Item.Text)
                Texts(1) = GetTranslation(Texts(0))
                Item.Text = Texts(1)
            End If
            If TypeOf Item Is ToolStrip Then
                For Each Child As ToolStripItem In CType(Item, ToolStrip).Items
                    Translate(Child)
                Next
            ElseIf TypeOf Item Is ToolStripDropDownItem Then
                For Each Child As ToolStripItem In CType(Item, ToolStripDropDownItem).DropDownItems
                    Translate(Child)
                Next
            End If
            If TypeOf Item Is Control Then
                For Each Child As Control In CType(Item, Control).Controls
                    Translate(Child)
                Next
            End If
        End Sub
    End Class

End Namespace
