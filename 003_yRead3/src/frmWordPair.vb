' Dialog that speaks two typed words in lower case through a clsTalker made on load. It reports
' through Cancelled how it was dismissed, and it hides instead of closing so Cancelled can still
' be read.
Option Strict Off
Option Explicit On
Imports SJSpeech
Imports SJVars
Friend Class frmWordPair
    Inherits System.Windows.Forms.Form

#Region "Module level variable declarations"
    
    Private WithEvents Talker As clsTalker
    ''' <summary>
    ''' True after Cancel or a failed talker creation, and False after OK.
    ''' </summary>
    Public Cancelled As Boolean

#End Region

#Region "Click Handlers"
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Cancelled = False
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmWordPair_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' If creating the talker throws, the form marks itself cancelled and hides, and it
            ' skips translating its text.
            Talker = New clsTalker
        Catch ex As Exception
            Cancelled = True
            Me.Hide()
            Return
        End Try
        clsShared.cLang.TranslateForm(Me)
    End Sub

#End Region

#Region "Speech Handlers"
    Private Sub cmdTestOrig_Click(sender As Object, e As EventArgs) Handles cmdTestOrig.Click
        ' The null-conditional call makes both test buttons do nothing when Talker was never
        ' created.
        Talker?.Say(LCase(Text1.Text))
    End Sub

    Private Sub cmdTestNew_Click(sender As Object, e As EventArgs) Handles cmdTestNew.Click
        Talker?.Say(LCase(Text2.Text))
    End Sub
#End Region

End Class
