' Stand-in for the maker's shared library (Spacejock), written from its callers in this project:
' message pumping, sorting, downloads through the proxy from frmProxy, and the browser.
Imports System.Net
Imports SJVars

Namespace Spacejock

    Public Class cDelay
        ''' <summary>Lets pending window messages run.</summary>
        Public Shared Sub DoEvents()
            Application.DoEvents()
        End Sub
    End Class

    Public Class clsArray
        Private ReadOnly cLog As clsLog

        Public Sub New(Log As clsLog)
            cLog = Log
        End Sub

        ''' <summary>Sorts in place in ordinal order, the order of VB's binary string comparisons.</summary>
        Public Sub SortStrings(ByRef Strings() As String)
            Array.Sort(Strings, StringComparer.Ordinal)
        End Sub
    End Class

    Public Class clsInternet
        Private ReadOnly cLog As clsLog

        Public Sub New(Log As clsLog)
            cLog = Log
        End Sub

        ''' <summary>
        ''' Downloads URL to DestFile through the proxy saved by frmProxy, when one is set. With
        ''' Overwrite False an existing file is kept. False, logged, on a failure.
        ''' </summary>
        Public Function DownloadFile(Settings As clsSettings, URL As String, DestFile As String, Optional Overwrite As Boolean = True) As Boolean
            If Not Overwrite AndAlso File.Exists(DestFile) Then Return True
            Try
                Using Client As New WebClient()
                    Client.Proxy = frmProxy.GetProxy(Settings)
                    Client.DownloadFile(URL, DestFile)
                End Using
                Return True
            Catch ex As Exception
                cLog.AddAction(ex.Message & ": " & URL, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function
    End Class

    Public Class clsWww
        Private ReadOnly cLog As clsLog

        Public Sub New(Log As clsLog)
            cLog = Log
        End Sub

        ''' <summary>Opens URL in the user's browser.</summary>
        Public Sub WebSiteVisit(URL As String)
            clsShared.cFile.RunFile(URL)
        End Sub

        ''' <summary>The update server's address: the setting "UpdateServer", by default the maker's site.</summary>
        Private Function UpdateServer() As String
            Return clsShared.cSettings.sGet("UpdateServer", "http://www.contoso.example/").TrimEnd("/"c) & "/"
        End Function

        ''' <summary>Where the update server keeps the newest version number of Program.</summary>
        Public Function GenVersionLink(Program As String, Beta As Boolean) As String
            Return UpdateServer() & Program & If(Beta, "Beta", "") & "Version.txt"
        End Function

        ''' <summary>Where the update server keeps the details of Program's newest version.</summary>
        Public Function GenDetailsLink(Program As String, Beta As Boolean) As String
            Return UpdateServer() & Program & If(Beta, "Beta", "") & "Details.txt"
        End Function
    End Class

    Public Class clsAmazon
        Private ReadOnly cLog As clsLog

        Public Sub New(Log As clsLog)
            cLog = Log
        End Sub

        ''' <summary>Searches for Title, among books only when BooksOnly, carrying the associate tag.</summary>
        Public Sub SeekOnAmazon(Title As String, BooksOnly As Boolean, AssociatesID As String)
            Dim URL As String = "https://www.amazon.com/s?k=" & Uri.EscapeDataString(Title.Trim()) & If(BooksOnly, "&i=stripbooks", "") & "&tag=" & Uri.EscapeDataString(AssociatesID)
            Call New clsWww(cLog).WebSiteVisit(URL)
        End Sub
    End Class

    ''' <summary>The Proxy Setup dialog: address and port, kept in the settings. An empty address is no proxy.</summary>
    Public Class frmProxy
        Inherits Form

        Private ReadOnly Settings As clsSettings
        Friend ReadOnly txtAddress As New TextBox With {.Left = 90, .Top = 12, .Width = 200}
        Friend ReadOnly txtPort As New TextBox With {.Left = 90, .Top = 42, .Width = 60}

        Public Sub New(Settings As clsSettings, Log As clsLog)
            Me.Settings = Settings
            Text = "Proxy Setup"
            ClientSize = New Size(310, 115)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            txtAddress.Text = Settings.sGet("ProxyAddress")
            txtPort.Text = Settings.sGet("ProxyPort")
            Dim cmdOK As New Button With {.Text = "OK", .Left = 130, .Top = 78, .DialogResult = DialogResult.OK}
            Dim cmdCancel As New Button With {.Text = "Cancel", .Left = 215, .Top = 78, .DialogResult = DialogResult.Cancel}
            AddHandler cmdOK.Click, Sub()
                                        Settings.sSet("ProxyAddress", txtAddress.Text.Trim())
                                        Settings.sSet("ProxyPort", txtPort.Text.Trim())
                                    End Sub
            Controls.AddRange({New Label With {.Text = "Address", .Left = 12, .Top = 15, .Width = 75}, txtAddress,
                               New Label With {.Text = "Port", .Left = 12, .Top = 45, .Width = 75}, txtPort, cmdOK, cmdCancel})
            AcceptButton = cmdOK
            CancelButton = cmdCancel
            clsShared.cLang.TranslateForm(Me)
        End Sub

        ''' <summary>The proxy the settings name, or Nothing for a direct connection.</summary>
        Friend Shared Function GetProxy(Settings As clsSettings) As IWebProxy
            Dim Address As String = Settings.sGet("ProxyAddress")
            If Address = "" Then Return Nothing
            Dim Port As String = Settings.sGet("ProxyPort")
            Return New WebProxy(Address & If(Port = "", "", ":" & Port))
        End Function
    End Class

End Namespace
