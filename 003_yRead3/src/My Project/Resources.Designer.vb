Namespace My.Resources

    ''' <summary>The program's images, from My Project\Resources.resx.</summary>
    Friend Module Resources

        Friend ReadOnly Property ResourceManager As New Global.System.Resources.ResourceManager("yRead3.Resources", GetType(Resources).Assembly)

        Private Function GetImage(Name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(Name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property yR_Open As Global.System.Drawing.Bitmap = GetImage("yR_Open")
        Friend ReadOnly Property yR_Play As Global.System.Drawing.Bitmap = GetImage("yR_Play")
        Friend ReadOnly Property yR_Pause As Global.System.Drawing.Bitmap = GetImage("yR_Pause")
        Friend ReadOnly Property yR_Stop As Global.System.Drawing.Bitmap = GetImage("yR_Stop")
        Friend ReadOnly Property yR_Settings As Global.System.Drawing.Bitmap = GetImage("yR_Settings")
        Friend ReadOnly Property yR_Bigger As Global.System.Drawing.Bitmap = GetImage("yR_Bigger")
        Friend ReadOnly Property yR_Smaller As Global.System.Drawing.Bitmap = GetImage("yR_Smaller")

    End Module

End Namespace
