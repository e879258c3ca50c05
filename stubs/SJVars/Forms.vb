' Stand-in for the maker's shared library (Spacejock), written from its callers in this project:
' the About box, the registration dialog (a licence check that always refuses) and a client for
' the maker's update server, which a setting ("UpdateServer") can point at a local server.
Imports System.Net
Imports System.Reflection
Imports SJVars

Namespace Spacejock

    ''' <summary>A plain About box: the program's name, version and copyright, from its assembly.</summary>
    Public Class frmAbout
        Inherits Form

        Private ReadOnly lblDonate As New Label With {.Text = "If you find this program useful, please consider a donation.", .Left = 12, .Top = 90, .Width = 330}

        Public Sub New(Log As clsLog)
            Dim Info As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
            Dim Copyright = Info.GetCustomAttribute(Of AssemblyCopyrightAttribute)()
            Text = "About " & Application.ProductName
            ClientSize = New Size(360, 160)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            Dim cmdOK As New Button With {.Text = "OK", .Left = 268, .Top = 122}
            AddHandler cmdOK.Click, Sub() Close()
            Controls.AddRange({New Label With {.Text = Application.ProductName & " " & Application.ProductVersion, .Left = 12, .Top = 15, .Width = 330, .Font = New Font(Font.FontFamily, 12)},
                               New Label With {.Text = If(Copyright Is Nothing, "", Copyright.Copyright), .Left = 12, .Top = 50, .Width = 330}, lblDonate, cmdOK})
            AcceptButton = cmdOK
        End Sub

        Public Sub HideDonate()
            lblDonate.Visible = False
        End Sub
    End Class

    ''' <summary>
    ''' Takes a name and a serial and hands them to the licence check, which refuses them all:
    ''' nothing is stored.
    ''' </summary>
    Public Class frmReg
        Inherits Form

        Friend ReadOnly txtName As New TextBox With {.Left = 70, .Top = 12, .Width = 220}
        Friend ReadOnly txtSerial As New TextBox With {.Left = 70, .Top = 42, .Width = 220}

        Public Sub New(Log As clsLog, Settings As clsSettings, Code As String, Program As String)
            Text = "Register " & Program
            ClientSize = New Size(310, 115)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            Dim cmdOK As New Button With {.Text = "OK", .Left = 130, .Top = 78}
            Dim cmdCancel As New Button With {.Text = "Cancel", .Left = 215, .Top = 78, .DialogResult = DialogResult.Cancel}
            AddHandler cmdOK.Click, Sub()
                                        If clsShared.cReg.PassedReg(Code, txtName.Text, txtSerial.Text) Then
                                            DialogResult = DialogResult.OK
                                        Else
                                            Log.AddAction("Registration refused for " & txtName.Text)
                                            MsgBox(clsShared.cLang.GetTranslation("Sorry, that name and serial number are not valid."))
                                        End If
                                    End Sub
            Controls.AddRange({New Label With {.Text = "Name", .Left = 12, .Top = 15, .Width = 55}, txtName,
                               New Label With {.Text = "Serial", .Left = 12, .Top = 45, .Width = 55}, txtSerial, cmdOK, cmdCancel})
            AcceptButton = cmdOK
            CancelButton = cmdCancel
            clsShared.cLang.TranslateForm(Me)
        End Sub
    End Class

    ''' <summary>
    ''' Asks the update server for the newest version and, on the user's go, downloads it. Checks
    ''' run once a day unless the setting NoAutoCheck is True.
    ''' </summary>
    Public Class frmUpdater
        Inherits Form

        Public Event NewVersionAvailable(VersionString As String)
        Public Event Status(Message As String)
        Public Event Finished()
        Public Event InstallFile(SaveToFolder As String, UpdateFilename As String)

        Private ReadOnly Settings As clsSettings
        Private ReadOnly cLog As clsLog
        Friend ReadOnly txtDetails As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Left = 12, .Top = 12, .Width = 376, .Height = 200}
        Friend ReadOnly cmdDownload As New Button With {.Text = "Download", .Left = 212, .Top = 222, .Enabled = False}
        Private DownloadURL, SaveToFolder, UpdateFilename As String

        Public Sub New(Settings As clsSettings, Log As clsLog)
            Me.Settings = Settings
            cLog = Log
            Text = "Check for Update"
            ClientSize = New Size(400, 257)
            StartPosition = FormStartPosition.CenterScreen
            Dim cmdClose As New Button With {.Text = "Close", .Left = 300, .Top = 222}
            AddHandler cmdClose.Click, Sub() Hide()
            AddHandler cmdDownload.Click, Sub() Download()
            Controls.AddRange({txtDetails, cmdDownload, cmdClose})
        End Sub

        Public ReadOnly Property NoAutoCheck As Boolean
            Get
                Return Settings.sGet("NoAutoCheck", "False").Equals("True", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>True when no check has run today.</summary>
        Public ReadOnly Property DoCheckNow As Boolean
            Get
                Return Settings.sGet("LastUpdateCheck") <> Today.ToString("yyyy-MM-dd")
            End Get
        End Property

        Private Sub ShowStatus(Message As String)
            txtDetails.Text = Message
            RaiseEvent Status(Message)
        End Sub

        Public Sub CheckForUpdate(SuppressForm As Boolean, LinkVersion As String, LinkDetails As String, DLFilename As String, DataPath As String, Version As String, Product As String)
            Settings.sSet("LastUpdateCheck", Today.ToString("yyyy-MM-dd"))
            cmdDownload.Enabled = False
            If Not SuppressForm Then Show() : BringToFront()
            ShowStatus("Checking for a new version of " & Product)
            Try
                Using Client As New WebClient With {.Proxy = frmProxy.GetProxy(Settings)}
                    Dim Newest As String = Client.DownloadString(LinkVersion).Trim()
                    If New Version(Newest) > New Version(Version) Then
                        RaiseEvent NewVersionAvailable(Product & " " & Newest)
                        ShowStatus(Product & " " & Newest & " is available." & vbCrLf & vbCrLf & Client.DownloadString(LinkDetails))
                        DownloadURL = LinkVersion.Substring(0, LinkVersion.LastIndexOf("/"c) + 1) & DLFilename
                        SaveToFolder = DataPath
                        UpdateFilename = DLFilename
                        cmdDownload.Enabled = True
                    Else
                        ShowStatus("You have the newest version of " & Product & " (" & Version & ").")
                    End If
                End Using
            Catch ex As Exception
                cLog.AddAction(ex.Message & ": " & LinkVersion, MethodBase.GetCurrentMethod())
                ShowStatus("Unable to check for updates: " & ex.Message)
            End Try
            RaiseEvent Finished()
        End Sub

        Private Sub Download()
            cmdDownload.Enabled = False
            ShowStatus("Downloading " & DownloadURL)
            Dim cInet As New clsInternet(cLog)
            If cInet.DownloadFile(Settings, DownloadURL, Path.Combine(SaveToFolder, UpdateFilename)) Then
                ShowStatus("Downloaded " & UpdateFilename & ". It will be started when you close the program.")
                RaiseEvent InstallFile(SaveToFolder, UpdateFilename)
            Else
                ShowStatus("Unable to download " & DownloadURL)
            End If
            RaiseEvent Finished()
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            ' Hidden, not closed, so the program can check again.
            If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : Hide()
            MyBase.OnFormClosing(e)
        End Sub
    End Class

End Namespace
