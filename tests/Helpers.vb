Imports System.Net
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs test code on one window thread with a message loop, as the program runs, answers the
''' dialogs it opens, and gives each test a data folder of its own.
''' </summary>
Public Module UI
    Private Host As Form
    ''' <summary>Where the fake desktop opener (xdg-open) writes what it was asked to open.</summary>
    Public ReadOnly OpenedList As String = Path.Combine(NewFolder(), "opened.txt")

    Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", NewFolder())
        Dim Bin As String = NewFolder()
        File.WriteAllText(Path.Combine(Bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & OpenedList & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Bin, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim Ready As New ManualResetEvent(False)
        Dim Created As Form = Nothing
        ' The thread must not touch this module's fields while its Sub New runs.
        Dim Pump As New Thread(Sub()
                                   Created = New Form()
                                   Dim Handle As IntPtr = Created.Handle
                                   Ready.Set()
                                   Application.Run()
                               End Sub)
        Pump.SetApartmentState(ApartmentState.STA)
        Pump.IsBackground = True
        Pump.Start()
        Ready.WaitOne()
        Host = Created
    End Sub

    Public Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "yRead3Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder & Path.DirectorySeparatorChar
    End Function

    ''' <summary>Runs Action on the window thread, passing on what it throws.</summary>
    Public Sub Run(Action As Action)
        Dim Failure As Exception = Nothing
        Host.Invoke(Sub()
                        Try
                            Action()
                        Catch ex As Exception
                            Failure = ex
                        End Try
                    End Sub)
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>Lets window messages run until Done, or until the time is up.</summary>
    Public Function WaitFor(Done As Func(Of Boolean), Optional Seconds As Double = 10) As Boolean
        Dim Till As Date = Now.AddSeconds(Seconds)
        Do Until Done() OrElse Now > Till
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return Done()
    End Function

    ''' <summary>Runs Action; each modal dialog it opens meanwhile is handed to Answer once.</summary>
    Public Sub WithDialogs(Answer As Action(Of Form), Action As Action)
        Dim Seen As New HashSet(Of Form)
        Dim Failure As Exception = Nothing
        Dim Watch As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler Watch.Tick, Sub()
                                   For Each Dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal AndAlso Not Seen.Contains(f)).ToList()
                                       Seen.Add(Dialog)
                                       ' Answered from the dialog's own loop, so a dialog it opens is watched too.
                                       Dialog.BeginInvoke(Sub()
                                                              Try
                                                                  Answer(Dialog)
                                                              Catch ex As Exception
                                                                  If Failure Is Nothing Then Failure = ex
                                                                  Dialog.Close()
                                                              End Try
                                                          End Sub)
                                   Next
                               End Sub
        Watch.Start()
        Try
            Action()
        Finally
            Watch.Stop()
        End Try
        If Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>Runs Action, answering its message boxes in turn, and returns their texts.</summary>
    Public Function Answering(Action As Action, ParamArray Answers() As DialogResult) As List(Of String)
        Dim Texts As New List(Of String)
        WithDialogs(Sub(Dialog)
                        Texts.Add(CStr(Field(Dialog, "msgbox_text")))
                        Dialog.DialogResult = Answers(Math.Min(Texts.Count, Answers.Length) - 1)
                    End Sub, Action)
        Return Texts
    End Function

    ''' <summary>What the desktop opener was asked to open since the last call.</summary>
    Public Function Opened() As String
        WaitFor(Function() File.Exists(OpenedList), 3)
        Thread.Sleep(200)
        If Not File.Exists(OpenedList) Then Return ""
        Dim Text As String = File.ReadAllText(OpenedList)
        File.Delete(OpenedList)
        Return Text
    End Function

    ''' <summary>Clicks a button or menu item, wherever it stands.</summary>
    Public Sub Click(Item As Object)
        CallPrivate(Item, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>A field or property the form keeps to itself.</summary>
    Public Function Field(Target As Object, Name As String) As Object
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim Found As FieldInfo = Target.GetType().GetField(Name, Flags)
        Return If(Found IsNot Nothing, Found.GetValue(Target), Target.GetType().GetProperty(Name, Flags).GetValue(Target))
    End Function

    ''' <summary>The controls of a form, at any depth.</summary>
    Public Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Calls a member the form keeps to itself, as its own events do.</summary>
    Public Function CallPrivate(Target As Object, Name As String, ParamArray Args() As Object) As Object
        Return Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Target, Args)
    End Function

End Module

''' <summary>A small web server on 127.0.0.1 serving a folder's files; it answers as a proxy too.</summary>
Public Class LocalServer
    Implements IDisposable

    Public ReadOnly Root As String = NewFolder()
    Public ReadOnly Requests As New List(Of String)
    Private ReadOnly Listener As New Sockets.TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        Listener.Start()
        Call New Thread(AddressOf Serve) With {.IsBackground = True}.Start()
    End Sub

    Public ReadOnly Property URL As String
        Get
            Return "http://127.0.0.1:" & CType(Listener.LocalEndpoint, IPEndPoint).Port & "/"
        End Get
    End Property

    Private Sub Serve()
        Do
            Dim Client As Sockets.TcpClient
            Try
                Client = Listener.AcceptTcpClient()
            Catch
                Exit Sub
            End Try
            Using Client
                Dim Stream As Stream = Client.GetStream()
                Dim Reader As New StreamReader(Stream)
                Dim Target As String = Reader.ReadLine().Split(" "c)(1)
                Do While Reader.ReadLine() <> ""
                Loop
                SyncLock Requests
                    Requests.Add(Target)
                End SyncLock
                Dim Local As String = Path.Combine(Root, Uri.UnescapeDataString(New Uri(New Uri(URL), Target).AbsolutePath.TrimStart("/"c)))
                Dim Body() As Byte = If(File.Exists(Local), File.ReadAllBytes(Local), New Byte() {})
                Dim Head() As Byte = Text.Encoding.ASCII.GetBytes(If(File.Exists(Local), "HTTP/1.0 200 OK", "HTTP/1.0 404 Not Found") & vbCrLf & "Content-Length: " & Body.Length & vbCrLf & vbCrLf)
                Stream.Write(Head, 0, Head.Length)
                Stream.Write(Body, 0, Body.Length)
            End Using
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Stop()
    End Sub
End Class
