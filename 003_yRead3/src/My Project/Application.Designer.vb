Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.yRead3.frmMain
        End Sub

    End Class

End Namespace
