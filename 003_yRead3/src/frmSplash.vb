Option Strict Off
Option Explicit On
Friend Class frmSplash
    Inherits System.Windows.Forms.Form
    Private Sub frmSplash_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        lblCopyright.Text = "(c) " & Format(Now, "yyyy") & " Contoso Labs"
        lblTitle.Text = "Initialising Speech Engine..."
        lblSAPIver.Text = "Using .NET 3.0"
        ' Pumps pending messages so the new label text can paint even if the UI thread stays busy
        ' afterwards.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub Picture1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint

    End Sub
End Class
