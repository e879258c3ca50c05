<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLex
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents lvWords As System.Windows.Forms.ListView
    Public WithEvents clmWord As System.Windows.Forms.ColumnHeader
    Public WithEvents clmSaidAs As System.Windows.Forms.ColumnHeader
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdEdit As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lvWords = New System.Windows.Forms.ListView()
        Me.clmWord = New System.Windows.Forms.ColumnHeader()
        Me.clmSaidAs = New System.Windows.Forms.ColumnHeader()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvWords
        '
        Me.lvWords.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmWord, Me.clmSaidAs})
        Me.lvWords.FullRowSelect = True
        Me.lvWords.HideSelection = False
        Me.lvWords.Location = New System.Drawing.Point(12, 12)
        Me.lvWords.MultiSelect = False
        Me.lvWords.Name = "lvWords"
        Me.lvWords.Size = New System.Drawing.Size(300, 240)
        Me.lvWords.TabIndex = 0
        Me.lvWords.View = System.Windows.Forms.View.Details
        '
        'clmWord
        '
        Me.clmWord.Text = "Word"
        Me.clmWord.Width = 140
        '
        'clmSaidAs
        '
        Me.clmSaidAs.Text = "Said as"
        Me.clmSaidAs.Width = 140
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(324, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(80, 26)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "Add"
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(324, 44)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(80, 26)
        Me.cmdEdit.TabIndex = 2
        Me.cmdEdit.Text = "Edit"
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(324, 76)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(80, 26)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Text = "Delete"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(324, 226)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(80, 26)
        Me.cmdClose.TabIndex = 4
        Me.cmdClose.Text = "Close"
        '
        'frmLex
        '
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(416, 264)
        Me.Controls.Add(Me.lvWords)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmLex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pronunciations"
        Me.ResumeLayout(False)

    End Sub
End Class
