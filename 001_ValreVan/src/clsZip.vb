Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Zip.Compression
Imports SJVars

''' <summary>
''' Builds a new zip from a list of full file paths. Entry names are relative to RootDirectory.
''' </summary>
Public Class clsZip

    Private mvarFilesWithPaths As New Collection
    Private mvarZipfilename As String
    Private mvarRootDirectory As String  '' Specifies a root directory from which to calculate paths in the zip file

    Public Event ZipProgress(Current As Integer, TotalToZip As Integer)
    Public Event Message(Statusstring As String)
    Dim cDelay As New Spacejock.cDelay

    Public Sub New()
    End Sub

    Public Sub Setup()
        ' Reset files list and zip file name
        mvarFilesWithPaths.Clear()
        mvarZipfilename = ""
    End Sub

    Public Sub AddMatchingFiles(SourceFolder As String, ValidExtensions As String, Optional Recursed As Boolean = False)
        ' Add matching files to the zip files list, searching recursively from the Source Folder if required

        Dim FilesOnly As New Collection
        Dim FileRow As String

        If Recursed Then
            clsShared.cFile.FillFilesRecursed(SourceFolder, ValidExtensions, FilesOnly)
        Else
            clsShared.cFile.FillFiles(SourceFolder, ValidExtensions, FilesOnly)
        End If

        For Each FileRow In FilesOnly
            ' Listed names are joined to SourceFolder so the list always holds full paths.
            mvarFilesWithPaths.Add(IO.Path.Combine(SourceFolder, FileRow))
        Next FileRow
    End Sub

    Public Sub AddSingleFile(FileWithPath As String)
        ' Add a specific file to the zip file list. The file should have a path name
        If FileWithPath IsNot Nothing Then mvarFilesWithPaths.Add(FileWithPath)
    End Sub

    Public Property RootDirectory As String
        Get
            Return mvarRootDirectory
        End Get
        Set(value As String)
            mvarRootDirectory = value
        End Set
    End Property

    Public Function MakeZipFile() As Integer
        '' Make zip file from files in the list,
        '' returning 0 if the operation succeeded
        '' or a non-zero number if it failed.

        If mvarZipfilename = "" Then
            clsShared.cLog.AddAction("Attempting to zip, but zipfile not set!")
            Return 1
        End If

        ' Create the target folder first, because File.Create fails when the folder is missing.
        clsShared.cFile.MkMissingDir(clsShared.cFile.PathOnly(mvarZipfilename))

        If ZipFiles(mvarFilesWithPaths, mvarZipfilename) Then
            Return 0
        Else
            ' Both a missing zip name and a failed zip return 1, so the caller cannot tell them
            ' apart.
            Return 1
        End If
    End Function

    Public Property ZipFilename As String
        Get
            Return mvarZipfilename
        End Get
        Set(value As String)
            mvarZipfilename = value
        End Set
    End Property

    Public Function ZipFolder(SourceDir As String, TargetZip As String) As Boolean
        ' Zip all files in
        ' folder 'SourceDir' to 'TargetZip'

        ZipFolder = False
        Dim FileRow As String
        Dim FilesOnly As New Collection
        Dim FilesWithFullPath As New Collection

        If SourceDir.Length = 0 Then
            clsShared.cLog.AddAction("Unable to zip ... Source folder not specified")
            Exit Function
        End If

        If Not clsShared.cFile.FolderExists(SourceDir) Then
            clsShared.cLog.AddAction("Unable to zip ... Directory not found")
            Exit Function
        End If

        Try
            ' Fill file collection
            SourceDir = clsShared.cFile.AddSlashIfMissing(SourceDir)

            ' Only files directly in SourceDir are taken, without recursing.
            clsShared.cFile.FillFiles(SourceDir, "*.*", FilesOnly)
            For Each FileRow In FilesOnly
                FilesWithFullPath.Add(SourceDir & FileRow)
            Next FileRow

            ZipFolder = ZipFiles(FilesWithFullPath, TargetZip)

        Catch ex As Exception
            ZipFolder = False
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    Public Function ZipFiles(colFilesWithPaths As Collection, TargetZip As String) As Boolean
        ' Zip files in Collection 'Files' to 'TargetZip'

        ZipFiles = False

        Dim zos As ZipOutputStream = Nothing
        Dim nfilename As String = ""
        Dim FileRow As String = ""
        Dim Counter As Integer
        Dim TotalFiles = colFilesWithPaths.Count

        If (TargetZip.Length = 0) Then
            clsShared.cLog.AddAction("No name specified", "Zip file name error")
            Exit Function
        End If

        If colFilesWithPaths.Count = 0 Then
            clsShared.cLog.AddAction("Trying to zip an empty file list!")
            Exit Function
        End If

        Try
            Dim zt As ZipNameTransform = New ZipNameTransform(mvarRootDirectory)

            ' Create a zip output stream
            zos = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(System.IO.File.Create(TargetZip))

            ' Deal with collection contents
            zos.SetLevel(9)         ' Set compression to maximum (0-9)

            For Each FileRow In colFilesWithPaths
                Counter += 1

                ' Missing files are skipped but still counted, so progress always reaches
                ' TotalFiles.
                If clsShared.cFile.FileExists(FileRow) Then

                    nfilename = zt.TransformFile(FileRow)

                    ' Now read the file to zip and write to the zip output stream
                    Dim FStream As System.IO.FileStream = System.IO.File.OpenRead(FileRow)
                    Try
                        ' The whole file is read into one array sized from an Integer. A length
                        ' beyond the Integer range throws, the error is logged below and the loop
                        ' moves on to the next file.
                        Dim buffer(CInt(FStream.Length) - 1) As Byte
                        FStream.Read(buffer, 0, buffer.Length)
                        Dim newEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(nfilename)
                        newEntry.DateTime = clsShared.cFile.FileDate(FileRow)
                        ' Size is set before PutNextEntry so the entry header carries the real
                        ' length.
                        newEntry.Size = FStream.Length
                        zos.PutNextEntry(newEntry)
                        zos.Write(buffer, 0, buffer.Length)
                    Catch ex As Exception
                        clsShared.cLog.AddAction("Zip error. File over 2gb in size?", System.Reflection.MethodBase.GetCurrentMethod())
                    End Try
                    ' This runs whether or not the read or write succeeded, so each source file is
                    ' released.
                    FStream.Close()
                End If
                RaiseEvent ZipProgress(Counter, TotalFiles)
            Next
            zos.Finish()
            zos.Close()

            ZipFiles = True
        Catch ex As Exception
            ZipFiles = False
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            If zos IsNot Nothing Then
                ' Finish and Close release the target file. The archive may hold only the entries
                ' written before the error.
                zos.Finish()
                zos.Close()
            End If
        End Try
    End Function

    Public Function Zip(Zipfile As String, FileToZip As String) As Boolean
        ' Zip a single file to a zipfile
        Setup()
        ZipFilename = Zipfile
        AddSingleFile(FileToZip)
        If MakeZipFile() = 0 Then Return True Else Return False
    End Function

    Public Function AddFileToZip(ExistingZipfile As String, FileToZip As String) As Boolean
        ' Add a file to an existing zip file
        Dim existingZip As ZipFile = Nothing

        Try
            ' With no archive present, this falls back to building a new one with the single file.
            If Not clsShared.cFile.FileExists(ExistingZipfile) Then
                ' Zipfile doesn't exist, so just create it
                Return Zip(ExistingZipfile, FileToZip)
            Else
                ' Zipfile exists, so update the existing file
                existingZip = New ZipFile(ExistingZipfile) With {
                    .NameTransform = New ZipNameTransform(clsShared.cFile.PathOnly(ExistingZipfile))
                }

                existingZip.BeginUpdate()
                existingZip.Add(FileToZip)
                existingZip.CommitUpdate()
                existingZip.Close()
                Return True
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' Close releases the archive, dropping the unfinished update.
            If existingZip IsNot Nothing Then existingZip.Close()
            Return False
        End Try
    End Function
End Class
