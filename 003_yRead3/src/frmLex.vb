Option Strict Off
Option Explicit On
Imports SJVars
''' <summary>
''' The Pronunciations dialog: lists the pairs of cDict. Add and Edit go through frmWordPair, and
''' every change is saved to DictFile at once, so the next Play uses it.
''' </summary>
Friend Class frmLex
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmLex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cDict.LoadWords()
        FillList()
        clsShared.cLang.TranslateForm(Me)
    End Sub

    Private Sub FillList()
        Dim wp As clsWordPair
        lvWords.Items.Clear()
        For i As Integer = 1 To cDict.WordCount
            wp = cDict.Words(i)
            lvWords.Items.Add(wp.OriginalWord).SubItems.Add(wp.NewWord)
        Next
    End Sub

    ''' <summary>
    ''' Shows frmWordPair and returns True when it was closed with OK and a word given. Cancelled
    ''' starts True, so closing the dialog any other way counts as Cancel.
    ''' </summary>
    Private Function AskWordPair(ByVal wp As clsWordPair) As Boolean
        Dim WordPair As New frmWordPair
        WordPair.Text1.Text = wp.OriginalWord
        WordPair.Text2.Text = wp.NewWord
        WordPair.Cancelled = True
        WordPair.ShowDialog()
        ' Mono leaves this window disabled when a dialog ends by hiding itself, as frmWordPair does.
        Me.Enabled = True
        If Not WordPair.Cancelled And WordPair.Text1.Text <> "" Then
            wp.OriginalWord = WordPair.Text1.Text
            wp.NewWord = WordPair.Text2.Text
            AskWordPair = True
        End If
        WordPair.Dispose()
    End Function

    Private Sub SaveAndShow()
        cDict.SaveWords()
        FillList()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim wp As New clsWordPair
        If AskWordPair(wp) Then
            cDict.Words.Add(wp)
            SaveAndShow()
        End If
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click, lvWords.DoubleClick
        If lvWords.SelectedIndices.Count = 0 Then Exit Sub
        ' List rows count from 0, the Collection from 1.
        If AskWordPair(cDict.Words(lvWords.SelectedIndices(0) + 1)) Then SaveAndShow()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lvWords.SelectedIndices.Count = 0 Then Exit Sub
        cDict.Words.Remove(lvWords.SelectedIndices(0) + 1)
        SaveAndShow()
    End Sub
End Class
