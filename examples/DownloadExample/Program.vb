' Asks the update server named in app.config for a new build of prjNseindaCorpAnnoun, the
' program installed beside this example, and prints what Download returns.
Module Program
    Sub Main()
        Console.WriteLine(New Download.DownloadNewExe().Download("prjNseindaCorpAnnoun"))
    End Sub
End Module
