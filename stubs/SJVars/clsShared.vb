' Stand-in for the maker's shared library (SJVars), written from its callers in this project:
' the shared objects the parts reach through clsShared, and the small helpers among them.
Imports System.Text.RegularExpressions
Imports Spacejock

Namespace SJVars

    Public Class clsShared
        Public Shared cLog As New clsLog
        Public Shared cSettings As New clsSettings
        Public Shared cFile As New clsFile
        Public Shared cLang As New clsLang
        Public Shared cText As New clsText
        Public Shared cHtml As New clsHtml
        Public Shared cMath As New clsMath
        Public Shared cSubs As New clsSubs
        Public Shared cSpecialFolders As New clsSpecialFolders
        Public Shared cFileSel As New clsFileSel
        Public Shared cWWW As New clsWww(cLog)
        Public Shared cHelp As New clsHelp
        Public Shared cDecrypt As New clsDecrypt
        Public Shared cReg As New clsReg
        Public Shared App As New clsApp
    End Class

    Public Class clsText
        Public Function RemoveDblSpaces(Text As String) As String
            Do While Text.Contains("  ")
                Text = Text.Replace("  ", " ")
            Loop
            Return Text
        End Function

        Public Function StringContains(Text As String, Part As String) As Boolean
            Return InStr(Text, Part, CompareMethod.Text) > 0
        End Function

        Public Sub RemoveAllCRLFFromStart(ByRef Text As String)
            Text = Text.TrimStart(ControlChars.Cr, ControlChars.Lf)
        End Sub
    End Class

    Public Class clsHtml
        Public Function Enclose(Text As String, Before As String, After As String) As String
            Return Before & Text & After
        End Function

        ''' <summary>
        ''' Turns HTML into its text: scripts and styles dropped, block ends made line breaks, tags
        ''' removed and entities decoded. Text with no HTML tags is left alone.
        ''' </summary>
        Public Sub HTMLToPlainText(ByRef Text As String)
            If Not Regex.IsMatch(Text, "<(html|body|p|br|div|h[1-6])[\s>/]", RegexOptions.IgnoreCase) Then Exit Sub
            Dim s As String = Regex.Replace(Text, "<(script|style|head)[^>]*>.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "\s+", " ")
            s = Regex.Replace(s, "<br\s*/?>|</(p|div|h[1-6]|li|tr|title)\s*>", vbCrLf & vbCrLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            s = Net.WebUtility.HtmlDecode(s)
            s = Regex.Replace(s, " *(\r\n *){3,}", vbCrLf & vbCrLf)
            Text = Regex.Replace(s, "\r\n ", vbCrLf).Trim()
        End Sub

        Public Function CalcWordCount(Text As String) As Integer
            Return Regex.Matches(Text, "\S+").Count
        End Function
    End Class

    Public Class clsMath
        ''' <summary>The smallest value above 0, or 0 when there is none.</summary>
        Public Function SetToMin(Values() As Integer) As Integer
            Dim Found = Values.Where(Function(v) v > 0)
            Return If(Found.Any(), Found.Min(), 0)
        End Function
    End Class

    Public Class clsSubs
        Public Sub BusyMouse()
            Cursor.Current = Cursors.WaitCursor
        End Sub

        Public Sub BusyBGmouse()
            Cursor.Current = Cursors.AppStarting
        End Sub

        Public Sub NormalMouse()
            Cursor.Current = Cursors.Default
        End Sub

        Public Function AppVersion() As String
            Return Application.ProductVersion
        End Function
    End Class

    Public Class clsSpecialFolders
        ''' <summary>The per-user data folder of the running program, without its version.</summary>
        Public ReadOnly Property LocalAppFolderNoVersion As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.ProductName)
            End Get
        End Property
    End Class

    Public Class clsFileSel
        ''' <summary>An open-file dialog; "" when cancelled.</summary>
        Public Function AskForFilename(Title As String, Folder As String, Filter As String) As String
            Using Dialog As New OpenFileDialog With {.Title = Title, .InitialDirectory = Folder, .Filter = "Files (" & Filter & ")|" & Filter & "|All files|*.*"}
                If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.FileName
            End Using
            Return ""
        End Function
    End Class

    Public Class clsHelp
        Public Sub ShowHelpFile(HelpFile As String)
            clsShared.cWWW.WebSiteVisit(HelpFile.Replace("\"c, Path.DirectorySeparatorChar))
        End Sub
    End Class

    Public Class clsApp
        ''' <summary>The program's folder, without a closing separator.</summary>
        Public ReadOnly Property Path As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
            End Get
        End Property
    End Class

    ''' <summary>Registration is a licence check this stand-in keeps in force: it decodes nothing.</summary>
    Public Class clsDecrypt
        Public Function DecryptWithUnwrapW(Text As String) As String
            Return ""
        End Function
    End Class

    ''' <summary>Stands in for the licence check: it always refuses.</summary>
    Public Class clsReg
        Public Function PassedReg(Code As String, RegName As String, RegSerial As String) As Boolean
            Return False
        End Function
    End Class

End Namespace
