' Adds files to an existing zip archive with SharpZipLib's update mode, and creates the archive
' through clsZip when it cannot be opened. OpenZip sets ZipFileO and the ZipOpen flag, which
' AddOrUpdateFile and CloseZip check before touching the archive. AddOrUpdateMultipleFiles opens
' the archive, queues every file inside one update, raises progress and message events, and closes
' it at the end. Callers of AddOrUpdateFile must call OpenZip first and CloseZip afterwards.
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports SJVars

Public Class clsUpdate

    Dim ZipFileO As ZipFile
    ''' <summary>
    ''' Set only by a successful OpenZip and cleared by CloseZip, so the other methods use ZipFileO
    ''' only while it holds an open archive.
    ''' </summary>
    Dim ZipOpen As Boolean

    Public Event UpdateProgress(Current As Integer, TotalToZip As Integer)
    Public Event Message(Statusstring As String)

    Public Function OpenZip(ZipfileWithPath As String) As Boolean
        ' Load the zip file and open for update

        ZipFileO = Nothing

        ' A missing or unreadable archive throws here; the exception is logged, ZipFileO stays
        ' Nothing and the function returns False.
        Try
            ZipFileO = New ZipFile(ZipfileWithPath)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        If ZipFileO IsNot Nothing Then
            OpenZip = True
            ZipOpen = True
        End If

    End Function

    Public Function AddOrUpdateFile(FileToUpdate As String) As Boolean
        ' Add a file or update it into a zip. Zip must be open

        AddOrUpdateFile = False

        If ZipOpen Then
            Try


                Dim pathonly As String = clsShared.cFile.PathOnly(FileToUpdate)

                ' Stripping the file's own folder stores the entry by file name only, so
                ' C:\data\a.txt becomes a.txt.
                ZipFileO.NameTransform = New ZipNameTransform(pathonly)
                ' Each call commits its own update, which is why the batch method is preferred for
                ' several files.
                ZipFileO.BeginUpdate()
                ZipFileO.Add(FileToUpdate)
                ZipFileO.CommitUpdate()

                AddOrUpdateFile = True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If

    End Function

    Public Function AddOrUpdateMultipleFiles(ZipFile As String, RootFolder As String, ByRef FileCol As Collection) As Boolean
        ' Create a new zip file if it doesn't exist, then update the files to it.
        ' Use this instead of multiple individul calls to AddOrUpdateFile

        AddOrUpdateMultipleFiles = False

        If FileCol.Count = 0 Then
            AddOrUpdateMultipleFiles = False
            Exit Function
        End If

        Try
            ' A failed open is treated as a missing archive, so clsZip builds it from the first
            ' file and it is then reopened for update.
            If Not OpenZip(ZipFile) Then
                ' Zip doesn't exist, so create it with the first file
                Dim Zip As New clsZip
                Zip.Setup()
                Zip.ZipFilename = ZipFile
                Zip.RootDirectory = RootFolder
                ' Collection indexes start at 1, so this is the first file.
                Zip.AddSingleFile(FileCol(1))
                Zip.MakeZipFile()

                ' Now reopen in update mode
                If Not OpenZip(ZipFile) Then
                    AddOrUpdateMultipleFiles = False
                    Exit Function
                End If
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            Dim FileRow As String
            Dim CurFile As Integer = 0
            Dim TotalFiles As Integer = FileCol.Count

            If TotalFiles > 0 Then
                ' Entries are named relative to RootFolder, so with C:\site the file sub\p.htm is
                ' stored as sub/p.htm.
                ZipFileO.NameTransform = New ZipNameTransform(RootFolder)
                ZipFileO.BeginUpdate()
                For Each FileRow In FileCol
                    CurFile += 1
                    ZipFileO.Add(IO.Path.Combine(RootFolder, FileRow))
                    ' Progress counts files queued, not written; the data is written at
                    ' CommitUpdate.
                    RaiseEvent UpdateProgress(CurFile, TotalFiles)
                Next
                RaiseEvent Message("Committing Zip changes")
                ZipFileO.CommitUpdate()
                RaiseEvent Message("Zip operation complete")
            End If

            AddOrUpdateMultipleFiles = True
        Catch ex As Exception
            RaiseEvent Message(ex.Message)
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' Runs after success or failure, so the archive is released either way.
        CloseZip()
    End Function

    Public Function CloseZip() As Boolean
        ' Close zip

        CloseZip = False

        If ZipOpen Then
            Try
                ZipFileO.Close()
                CloseZip = True
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Finally
                ' Cleared even when Close throws, so later calls do not use the old archive.
                ZipOpen = False
            End Try
        End If

    End Function

End Class
