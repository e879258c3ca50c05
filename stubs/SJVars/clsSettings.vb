' Stand-in for the maker's shared library (SJVars), written from its callers in this project:
' the program's settings, key=value lines in one file, keys case-insensitive.

Namespace SJVars

    Public Class clsSettings
        Private ReadOnly Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Function sGet(Key As String, Optional DefaultValue As String = "") As String
            Dim Value As String = Nothing
            Return If(Values.TryGetValue(Key, Value), Value, DefaultValue)
        End Function

        Public Sub sSet(Key As String, Value As String)
            Values(Key) = Value
        End Sub

        ''' <summary>Reads key=value lines; a missing file leaves the settings as they are.</summary>
        Public Sub LoadSettings(Filename As String)
            If Not File.Exists(Filename) Then Exit Sub
            For Each Line As String In File.ReadAllLines(Filename)
                Dim Pos As Integer = Line.IndexOf("="c)
                If Pos > 0 Then Values(Line.Substring(0, Pos)) = Line.Substring(Pos + 1)
            Next
        End Sub

        Public Sub SaveSettings(Filename As String)
            File.WriteAllLines(Filename, Values.Select(Function(kv) kv.Key & "=" & kv.Value))
        End Sub

        ''' <summary>
        ''' Puts the window back where StoreWindowSettings left it; KeepOnScreen moves it onto the
        ''' screen's working area when it would fall outside.
        ''' </summary>
        Public Sub ReadWindowSettings(Name As String, Form As Form, Optional KeepOnScreen As Boolean = False)
            Dim Width As Integer = CInt(sGet(Name & "Width", "0"))
            If Width <= 0 Then Exit Sub
            Dim Bounds As New Rectangle(CInt(sGet(Name & "Left", "0")), CInt(sGet(Name & "Top", "0")), Width, CInt(sGet(Name & "Height", CStr(Form.Height))))
            If KeepOnScreen AndAlso Not Screen.GetWorkingArea(Bounds).Contains(Bounds) Then
                Dim Area As Rectangle = Screen.GetWorkingArea(Bounds)
                Bounds.Size = New Size(Math.Min(Bounds.Width, Area.Width), Math.Min(Bounds.Height, Area.Height))
                Bounds.Location = New Point(Math.Max(Area.Left, Math.Min(Bounds.Left, Area.Right - Bounds.Width)), Math.Max(Area.Top, Math.Min(Bounds.Top, Area.Bottom - Bounds.Height)))
            End If
            Form.StartPosition = FormStartPosition.Manual
            Form.Bounds = Bounds
        End Sub

        Public Sub StoreWindowSettings(Name As String, Form As Form)
            Dim Bounds As Rectangle = If(Form.WindowState = FormWindowState.Normal, Form.Bounds, Form.RestoreBounds)
            sSet(Name & "Left", CStr(Bounds.Left))
            sSet(Name & "Top", CStr(Bounds.Top))
            sSet(Name & "Width", CStr(Bounds.Width))
            sSet(Name & "Height", CStr(Bounds.Height))
        End Sub

        Public Sub ReadColumnSettings(Name As String, List As ListView)
            For i As Integer = 0 To List.Columns.Count - 1
                Dim Width As String = sGet(Name & "Col" & i)
                If Width <> "" Then List.Columns(i).Width = CInt(Width)
            Next
        End Sub

        Public Sub StoreColumnSettings(Name As String, List As ListView)
            For i As Integer = 0 To List.Columns.Count - 1
                sSet(Name & "Col" & i, CStr(List.Columns(i).Width))
            Next
        End Sub
    End Class

End Namespace
