Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.GPS_Hoehe.Form1
        End Sub
    End Class
End Namespace
