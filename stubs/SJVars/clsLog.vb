' Stand-in for the maker's shared library (SJVars), written from its callers in this project:
' the program's log. AddAction buffers lines until WriteActionsToLog; LogEvent writes at once.
Imports System.Reflection

Namespace SJVars

    Public Class clsLog
        Private LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log.txt")
        Private ReadOnly Actions As New List(Of String)

        Public ReadOnly Property CurrentLogFilename As String
            Get
                Return LogFile
            End Get
        End Property

        Public Sub OverrideLogFilename(Filename As String)
            LogFile = Filename
        End Sub

        Public Sub AddAction(Text As String, Optional Detail As String = "")
            SyncLock Actions
                Actions.Add(Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Text & If(Detail = "", "", " (" & Detail & ")"))
            End SyncLock
        End Sub

        Public Sub AddAction(Text As String, Method As MethodBase)
            AddAction(Text, If(Method Is Nothing, "", Method.DeclaringType.Name & "." & Method.Name))
        End Sub

        Public Sub AddAction(ex As Exception, Method As MethodBase)
            AddAction(ex.Message, Method)
        End Sub

        Public Sub AddAction(Err As ErrObject, Method As MethodBase)
            AddAction("Error " & Err.Number & ": " & Err.Description, Method)
        End Sub

        ''' <summary>Appends the buffered AddAction lines to the log file and empties the buffer.</summary>
        Public Sub WriteActionsToLog()
            SyncLock Actions
                If Actions.Count = 0 Then Exit Sub
                File.AppendAllLines(LogFile, Actions)
                Actions.Clear()
            End SyncLock
        End Sub

        ''' <summary>Writes a line to the log file at once; NewSession puts a blank line before it.</summary>
        Public Sub LogEvent(Text As String, Optional NewSession As Boolean = False)
            File.AppendAllText(LogFile, If(NewSession, vbCrLf, "") & Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Text & vbCrLf)
        End Sub
    End Class

End Namespace
