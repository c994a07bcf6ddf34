Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MobilEtiketBas.MobilEtiketMain
        End Sub
    End Class
End Namespace
