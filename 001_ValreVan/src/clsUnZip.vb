Imports ICSharpCode.SharpZipLib.Zip
Imports SJVars

''' <summary>
''' Unpacks a whole zip. Entries keep the folders stored with them, under the output folder.
''' </summary>
Public Class clsUnZip

    Private mvarZipfilename As String

    Public Sub New(Zipfile As String)
        mvarZipfilename = Zipfile
    End Sub

    Public Function UnPackAll(OutputFolder As String) As Boolean
        ' Unpack every entry to OutputFolder, returning True if the operation succeeded

        Try
            Dim fz As New FastZip()
            fz.ExtractZip(mvarZipfilename, OutputFolder, Nothing)
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Return False
        End Try
    End Function

End Class
