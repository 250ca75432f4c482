Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.prjNseindaCorpAnnoun.Form3
        End Sub
    End Class
End Namespace
