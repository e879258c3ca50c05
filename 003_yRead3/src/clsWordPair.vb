Option Strict Off
Option Explicit On
''' <summary>
''' One pronunciation: OriginalWord as written in the text, NewWord as it is to be said.
''' </summary>
Friend Class clsWordPair
    Public OriginalWord As String
    Public NewWord As String
End Class
