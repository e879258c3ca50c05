Option Strict Off
Option Explicit On
''' <summary>
''' Shared constants for an associates ID and the dictionary file name.
''' </summary>
Module modConst

    Public Const AssociatesID As String = "YOUR-ASSOCIATES-ID"
    Public Const DictFile As String = "yr3Dict.txt"

End Module
