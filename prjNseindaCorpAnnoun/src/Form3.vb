' Polls on a timer, and on each tick drives a browser by simulated keystrokes: it loads the
' corporate-announcements JSON feed, picks a PDF link from it and opens that link only if it
' differs from the one opened last. Both browser paths share the temp file holding the last opened
' link, so the value survives restarts of the program. Each fetch stops the timer while it runs
' and restarts it in Finally, so a new tick cannot begin mid-run, even while the confirmation box
' is open. The start button sets the interval and starts polling, the stop button disables it, and
' the Activated handler loads registration details once.
Imports System.IO
Imports System.Threading
Imports System.Threading.Thread
Public Class Form3

    ''' <summary>
    ''' Holds only the last opened PDF URL as plain text; each fetch reads it first and overwrites
    ''' it after opening a new link.
    ''' </summary>
    Dim pdffilePathName As String = "C:\\temp\\nseannounce.temp"

    Private Sub OpenPdfUrlFireFox()
        Try
            ' Stopping first keeps a tick from firing while keys are being sent; Finally restarts
            ' the timer even when this run throws.
            Timer1.Stop()
            Dim lastOpenpdfPathName = ""
            ' With no file yet the comparison value stays empty, so any found URL counts as new.
            If File.Exists(pdffilePathName) Then
                lastOpenpdfPathName = File.ReadAllText(pdffilePathName)
            End If
            Dim nseapiurlstring As String = "https://www.nseindia.com/api/corporate-announcements?index=equities"
            ' Keystrokes go to whichever window has focus, so the one-second sleeps give the
            ' browser time to open and load before the paste and Enter.
            Shell(txtFF_ChromePath.Text, AppWinStyle.NormalFocus)
            System.Threading.Thread.Sleep(1000)
            Clipboard.Clear()
            Clipboard.SetText(nseapiurlstring)
            SendKeys.Send("^v")
            SendKeys.Send("{ENTER}")
            System.Threading.Thread.Sleep(1000)
            'END opening URL on firefox

            'SEARCH Json portion in FF
            Dim jsDataArr As String()
            ' The Tab count is user-set so that focus reaches the viewer's search box before
            ' ".pdf" is typed there.
            For m = 1 To NmSearchPoints.Value
                SendKeys.Send("{TAB}")
            Next
            SendKeys.Send(".pdf")
            SendKeys.Send("{ENTER}")
            'NAVIGATE
            For m = 1 To 3
                SendKeys.Send("{TAB}")
            Next
            SendKeys.Send("{DOWN}")

            ' SendWait makes each key finish before the clipboard is read.
            SendKeys.SendWait("^{HOME}")
            SendKeys.SendWait("^+{END}")
            SendKeys.SendWait("^c")
            Dim copiedText As String = Clipboard.GetText

            ' Line index 2 is taken as a tab-separated key and quoted value: for
            ' key<TAB>"abc.pdf", Split(vbTab)(1) gives "abc.pdf" and Substring(1, len-2) drops the
            ' quotes to abc.pdf.
            jsDataArr = Split(Clipboard.GetText, vbCrLf)
            ' Copied text containing "Resource" is treated as an error page: the window is closed
            ' with Alt+F4 and nothing is recorded.
            If copiedText.Contains("Resource") Then
                SendKeys.Send("%{F4}")
            Else
                Dim pdfurlString As String = jsDataArr(2).Split(vbTab)(1)
                pdfurlString = pdfurlString.Substring(1, pdfurlString.Length - 2)

                ' The comparison ignores case; only a new URL is opened in a new tab, saved and
                ' added to the list.
                If pdfurlString.ToLower.Equals(lastOpenpdfPathName.ToLower) = False Then
                    SendKeys.Send("^t")
                    Clipboard.Clear()
                    Clipboard.SetText(pdfurlString)
                    SendKeys.SendWait("^v")
                    SendKeys.Send("{ENTER}")
                    System.Threading.Thread.Sleep(1000)
                    File.WriteAllText(pdffilePathName, pdfurlString)
                    ListBox1.Items.Add(pdfurlString)
                    ' If a search term is set, Ctrl+F looks for it in the opened document.
                    If Not String.IsNullOrEmpty(txtSearchFF.Text) Then
                        SendKeys.Send("^f")
                        SendKeys.SendWait(txtSearchFF.Text)
                        SendKeys.Send("{ENTER}")
                    End If

                    ' The modal box holds this tick until OK is clicked, and the timer stays
                    ' stopped meanwhile.
                    MessageBox.Show("Press Ok to continue ...", "Continue..", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    SendKeys.Send("%{F4}")
                End If
            End If
        Catch ex As Exception
            ' Passes the error to the Tick handler, which shows it; Finally still restarts the
            ' timer.
            Throw
        Finally
            Timer1.Start()
        End Try
    End Sub

    Private Sub OpenPdfUrlChrome()
        Try
            Timer1.Stop()
            Dim lastOpenpdfPathName = ""
            If File.Exists(pdffilePathName) Then
                lastOpenpdfPathName = File.ReadAllText(pdffilePathName)
            End If


            'GO to NseAPIurl
            Dim nseapiurlstring As String = "https://www.nseindia.com/api/corporate-announcements?index=equities"
            ' Chrome's location is fixed here; the path box is used only by the Firefox run.
            Shell("C:\Program Files\Google\Chrome\Application\chrome.exe", AppWinStyle.NormalFocus)
            System.Threading.Thread.Sleep(1000)
            Clipboard.Clear()
            Clipboard.SetText(nseapiurlstring)
            SendKeys.Send("^v")
            SendKeys.Send("{ENTER}")
            System.Threading.Thread.Sleep(1000)

            'Copy JSon data to variable
            Clipboard.Clear()
            ' Copies the raw JSON page; an empty clipboard means nothing loaded, so the window is
            ' closed.
            SendKeys.Send("^a")
            SendKeys.SendWait("^c")

            Dim searchPdfUrl As String = ""
            Dim pdfFound As Boolean = False
            Dim strj = Clipboard.GetText()
            If String.IsNullOrEmpty(strj) Then
                SendKeys.Send("%{F4}")
            Else
                ' Each "}," between records becomes "};" so the split on ";" yields one piece per
                ' object, and a single piece means there is no list to search.
                strj = strj.Replace("},", "};")
                Dim arrjdata = strj.Split(";")
                If arrjdata.Length <= 1 Then
                    SendKeys.Send("%{F4}")
                Else
                    For Index = 0 To arrjdata.Length - 1
                        ' Takes the fourth comma field and then its fourth quote-separated part:
                        ' "k":"v" splits on quotes into "", k, :, v, "", so index 3 is v.
                        searchPdfUrl = arrjdata(Index).Split(",")(3).Split(""""c)(3) 'Link(Pdf portion)
                        ' The first record whose link contains the trimmed keyword, ignoring case,
                        ' and whose extension is exactly ".pdf" wins; an empty keyword matches any
                        ' such link.
                        If searchPdfUrl.ToLower.Contains(txtKeyword.Text.ToLower.Trim) AndAlso Path.GetExtension(searchPdfUrl).Equals(".pdf") Then
                            pdfFound = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If pdfFound Then
                If searchPdfUrl.ToLower.Equals(lastOpenpdfPathName.ToLower) = False Then
                    SendKeys.Send("{TAB}")
                    SendKeys.Send("{TAB}")
                    ' Pasted, not typed, as in the Firefox run: SendKeys reads + ^ % ~ ( ) { } as keys.
                    Clipboard.Clear()
                    Clipboard.SetText(searchPdfUrl)
                    SendKeys.SendWait("^v")
                    SendKeys.Send("{ENTER}")
                    System.Threading.Thread.Sleep(1000)
                    ' Saving after opening makes the next tick compare against this link.
                    File.WriteAllText(pdffilePathName, searchPdfUrl)
                    ListBox1.Items.Add(searchPdfUrl)
                    If Not String.IsNullOrEmpty(txtSearchFF.Text) Then
                        SendKeys.Send("^f")
                        SendKeys.SendWait(txtSearchFF.Text)
                        SendKeys.Send("{ENTER}")
                    End If

                    MessageBox.Show("Press Ok to continue ...", "Continue..", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    SendKeys.Send("%{F4}")
                End If
            Else
                SendKeys.Send("%{F4}")
            End If
        Catch ex As Exception
            Throw
        Finally
            Timer1.Start()
        End Try
    End Sub

    ''' <summary>
    ''' The browser option is read on every tick, so a switch applies to the next fetch.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            'Check browser if Chrome
            If optChrome.Checked Then
                OpenPdfUrlChrome()
            Else
                OpenPdfUrlFireFox()
            End If
        Catch ex As Exception
            ' The fetch method's Finally has already restarted the timer, so polling continues
            ' after the message.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' A keyword is required only for Chrome; the Firefox path is checked only when the
            ' keyword is empty, which choosing Firefox always makes it.
            If String.IsNullOrEmpty(txtKeyword.Text) Then
                If optChrome.Checked Then
                    MsgBox("Please enter keyword to search")
                    txtKeyword.Focus()
                    Exit Sub
                ElseIf optFirefox.Checked AndAlso String.IsNullOrEmpty(txtFF_ChromePath.Text.Trim) Then
                    MsgBox("Please enter firefox path")
                    txtFF_ChromePath.Focus()
                    Exit Sub
                End If

            End If
            Timer1.Enabled = True
            ' Seconds become milliseconds, e.g. 30 gives 30000, and the first fetch comes one
            ' interval after the start.
            Timer1.Interval = CInt(NumericSecs.Value * 1000)
            Timer1.Start()
            ' The search box stays locked while polling until a browser option changes.
            txtSearchFF.Enabled = False
        Catch ex As Exception
            Timer1.Stop()
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Timer1.Enabled = False
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Handles both options, so a single handler sets the boxes whichever one changes.
    ''' </summary>
    Private Sub optFirefox_CheckedChanged(sender As Object, e As EventArgs) Handles optFirefox.CheckedChanged, optChrome.CheckedChanged
        If optFirefox.Checked = True Then
            txtKeyword.ReadOnly = True
            txtKeyword.Enabled = False
            txtKeyword.Text = String.Empty
            txtFF_ChromePath.Enabled = True
        Else
            txtKeyword.ReadOnly = False
            txtKeyword.Enabled = True
            txtFF_ChromePath.Enabled = False
        End If
        txtSearchFF.Enabled = True
    End Sub
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Tag = ""
    End Sub
    Private Sub Form3_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Tag marks a completed load, so later activations skip the file read and the web
            ' check.
            If Me.Tag = "Activated" Then Exit Sub
            RegistrationMod.aModuleName = Process.GetCurrentProcess().MainModule.ModuleName
            ' The .inf file beside the executable, named after the module, holds the serial number
            ' and then the activation number; a missing second line gives an empty string.
            If IO.File.Exists(Application.StartupPath & "\" & RegistrationMod.aModuleName & ".inf") Then
                Using Reader As StreamReader = New StreamReader(Application.StartupPath & "\" & RegistrationMod.aModuleName & ".inf")
                    Dim sLine As String = ""
                    sLine = Reader.ReadLine
                    RegistrationMod.CompanyDetails.SerialNo = sLine
                    sLine = Reader.ReadLine
                    RegistrationMod.CompanyDetails.ActNo = If(sLine Is Nothing, String.Empty, sLine)
                End Using
            End If
            Dim myR As RegistrationOnWeb = New RegistrationOnWeb
            myR.CheckRegistrationOnWeb()
            ' The title shows RegistryDetails.ExpiryDate, read after CheckRegistrationOnWeb has
            ' run.
            Me.Text = My.Application.Info.Title & " (Expiry on " & RegistrationMod.RegistryDetails.ExpiryDate & ")"
            ' Tag is set only after success, so a failed attempt is retried on the next
            ' activation.
            Me.Tag = "Activated"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
