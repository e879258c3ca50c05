Option Strict Off
Option Explicit On
Imports SJVars
''' <summary>
''' The pronunciation list, kept in DictFile in DataPath as one "word=said as" line a pair. Words
''' is a Collection, so it counts from 1. A missing file is an empty list.
''' </summary>
Friend Class clsDict
    Public Words As New Collection

    Public ReadOnly Property WordCount() As Integer
        Get
            Return Words.Count
        End Get
    End Property

    Private Function DictPath() As String
        Return System.IO.Path.Combine(DataPath, DictFile)
    End Function

    Public Sub LoadWords()
        Dim Pos As Integer
        Dim wp As clsWordPair
        Words.Clear()
        If Not clsShared.cFile.FileExists(DictPath()) Then Exit Sub
        For Each Line As String In clsShared.cFile.TextFileIntoArray(DictPath())
            Pos = InStr(Line, "=")
            If Pos > 1 Then
                wp = New clsWordPair
                wp.OriginalWord = Left(Line, Pos - 1)
                wp.NewWord = Mid(Line, Pos + 1)
                Words.Add(wp)
            End If
        Next
    End Sub

    Public Sub SaveWords()
        Dim Lines As New System.Text.StringBuilder
        For Each wp As clsWordPair In Words
            Lines.AppendLine(wp.OriginalWord & "=" & wp.NewWord)
        Next
        clsShared.cFile.WriteTextFile(DictPath(), Lines.ToString, False)
    End Sub
End Class
