Imports System.Net
Imports System.IO
Imports System.Threading


''' <summary>
''' Fetches a newer build of an executable, plus its .xml and .pdb companions, from the server named
''' by the UpdateServerUrl app setting. Each file is saved beside the running assembly with "New"
''' added to its name and ".txt" kept. Download drives the flow: it fetches the .exe.txt through
''' DownloadFiles, and only if that reports a changed file does it fetch the companions. It then
''' removes leftover ...Old files and runs autoupdate.bat hidden, waiting for it to finish.
''' </summary>
Public Class DownloadNewExe

    Private Function GetDownloadSize(URL As String) As Long
        Dim DownloadSize As Long
        Try

            Dim TxtContent As String
            Dim arrTxtContent As Array
            Using browser = New WebClient
                Using stream = New StreamReader(browser.OpenRead(URL))
                    TxtContent = stream.ReadToEnd()

                End Using
            End Using

            ' The whole response text is split on "|" and only its first field is read.
            arrTxtContent = Split(TxtContent, "|")
            Dim FileName As String = arrTxtContent.GetValue(0)



        Catch ex As Exception
            Throw
        End Try
        Return DownloadSize
    End Function

    Public Function Download(ByVal exeName As String) As Boolean
        Try

            Dim dirString As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' For exeName App and setting S, the source is S + "App/App.exe.txt" and the target is
            ' <dir>\AppNew.exe.txt.
            Dim filePath As String = dirString + "\" + exeName + "New.exe.txt"
            Dim updateServer As String = ConfigurationManager.AppSettings("UpdateServerUrl")
            ' Any exception from DownloadFiles, for the exe or either companion, lands in the
            ' Catch below, which returns False and skips the batch file.
            Dim result = DownloadFiles(updateServer + exeName + "/" + exeName + ".exe.txt", filePath)
            If (result) Then
                Dim xmlUrl As String = updateServer + exeName + "/" + exeName + ".xml.txt"
                Dim pdbUrl As String = updateServer + exeName + "/" + exeName + ".pdb.txt"
                Dim xmlFilePath As String = dirString + "\" + exeName + "New.xml.txt"
                Dim pdbFilePath As String = dirString + "\" + exeName + "New.pdb.txt"
                DownloadFiles(xmlUrl, xmlFilePath)
                DownloadFiles(pdbUrl, pdbFilePath)

                Thread.Sleep(3000)
                If File.Exists(dirString + "/" + exeName + "Old.exe") Then
                    File.Delete(dirString + "\" + exeName + "Old.exe")
                End If
                If File.Exists(dirString + "/" + exeName + "Old.pdb") Then
                    File.Delete(dirString + "\" + exeName + "Old.pdb")
                End If
                If File.Exists(dirString + "/" + exeName + "Old.xml") Then
                    File.Delete(dirString + "\" + exeName + "Old.xml")
                End If
                ' With True as the wait argument, Shell blocks until autoupdate.bat exits, so True
                ' means the script has finished.
                Shell(dirString + "\autoupdate.bat", vbHide, True)
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            Return False
        End Try


    End Function

    Private Function DownloadFiles(ByVal url As String, ByVal destinationPath As String) As Boolean


        Try

            Dim dirString As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' Stripping ".txt" from the URL's file name gives the local installed copy, so
            ' ".../App.exe.txt" maps to <dir>\App.exe.
            Dim filepath = dirString + "\" + Path.GetFileName(url.Replace(".txt", ""))
            Dim fe As New IO.FileInfo(filepath)
            ' Only the exe gets the size check below; companion files are always kept once
            ' downloaded.
            If fe.Name.ToUpper().Contains(".EXE") Then
                If File.Exists(destinationPath) Then
                    File.Delete(destinationPath)
                End If

                Using client As New WebClient()
                    client.Headers.Add("User-Agent", "Mozilla/4.0 (compatible; MSIE 8.0)")
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls
                    ' Wait() blocks until the file is written, and a failed transfer surfaces here
                    ' as an exception.
                    client.DownloadFileTaskAsync(New Uri(url), destinationPath).Wait()
                    While client.IsBusy
                    End While
                End Using

                Dim di As New IO.FileInfo(destinationPath)
                ' A download the same length as the local exe counts as no update, so it is
                ' deleted and False is returned. Any other length returns True.
                If fe.Length = di.Length Then IO.File.Delete(destinationPath) : Return False Else Return True
            Else
                Using client As New WebClient()
                    client.Headers.Add("User-Agent", "Mozilla/4.0 (compatible; MSIE 8.0)")
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls
                    client.DownloadFileTaskAsync(New Uri(url), destinationPath).Wait()
                    While client.IsBusy
                    End While
                End Using
                Return True
            End If

        Catch ex As Exception

            Throw

        End Try

    End Function
End Class
