Imports System.IO
Imports Microsoft.Win32
Imports System.Text
Imports System.Security.Cryptography
Imports System.Windows.Forms.Application
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Configuration


''' <summary>
''' Holds the process-wide registration state. RegistrationOnWeb fills CompanyDetails and
''' RegistryDetails and reads them back, and ReadAccessControl loads the g and s prefixed fields
''' from the access-control row.
''' </summary>
Module RegistrationMod
    Public aModuleName As String
    Public CompanyDetails As sCompDetails
    Public RegistryDetails As sRegistryDetails
    Public sQuery As StringBuilder
    Public Const sREG_COMP As String = "\Software\ZALBETOR\NseindiaCorpAnn"
    Public ExpiryFails As Boolean
    Public RegistrationFails As Boolean
    Public VersionFails As Boolean
    Public gSerialno As String
    Public gActivationNo As String
    Public sCV As String
    Public sprdfrom As String
    Public sPrdTo As String
    Public gstrCompany As String
    Public gContactPerson As String
    ''' <summary>
    ''' Restricts the tb_AccessControl query in ReadAccessControl to this product's rows.
    ''' </summary>
    Public Const iSoftwareID As Integer = 5
    ''' <summary>
    ''' This is read once, when the module is first used.
    ''' </summary>
    Public ReadOnly habotCons As String = ConfigurationManager.ConnectionStrings("habotCons").ConnectionString
    ''' <summary>
    ''' Reverses EncryptText by subtracting the matching key character's code from each character's
    ''' code. For characters with codes 0 to 255 a round trip gives back the input: a code of 65
    ''' with a key code of 200 encrypts to 265 And 255 = 9, and decrypts to 9 - 200 = -191, which
    ''' And 255 gives 65.
    ''' </summary>
    Public Function DecryptText(ByVal strText As String) As String
        Try

       
        Dim strDKey As String
        Dim i As Integer
        Dim strTempChar As Integer
        Dim strVal As String = String.Empty
        strDKey = "YOUR_CIPHER_KEY"
            If Not strDKey.Length = 0 Then
                For i = 1 To Len(strText)
                    strTempChar = Asc(Mid$(strText, i, 1))
                    ' The key index is i Mod length + 1, so the first text character uses the
                    ' key's second character and the wrap lands on the first. EncryptText must use
                    ' the same offset for the round trip to hold.
                    strTempChar -= Asc(Mid$(strDKey, i Mod Len(strDKey) + 1, 1))

                    ' The mask turns negative differences into the 0 to 255 range before Chr is
                    ' applied.
                    strVal = strVal & Chr(strTempChar And &HFF)
                Next i
            Else
                strVal = strText
            End If
            Return strVal
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds each key character's code to the text character's code and keeps the low 8 bits. The
    ''' result can hold non-printing characters, so it is written to files and compared as a raw
    ''' string.
    ''' </summary>
    Public Function EncryptText(ByVal strText As String) As String
        Try
            Dim strDKey As String
            Dim i As Integer
            Dim strTempChar As Integer
            Dim strVal As String = String.Empty
            strDKey = "YOUR_CIPHER_KEY"
            If strDKey.Length <> 0 Then
                For i = 1 To Len(strText)
                    strTempChar = Asc(Mid$(strText, i, 1))
                    ' The sum can pass 255, and the And &HFF on the next line wraps it back into
                    ' range.
                    strTempChar = strTempChar + Asc(Mid$(strDKey, i Mod Len(strDKey) + 1, 1))
                    strVal = strVal & Chr(strTempChar And &HFF)
                Next i
            Else
                strVal = strText
            End If
            Return strVal
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends a new-registration notice containing the member code and serial number over SMTP on
    ''' port 587 with SSL. The body includes CompanyDetails.CompanyName, so that field must be
    ''' filled before this is called.
    ''' </summary>
    Public Sub SendEmailToEltevia(ByVal MemberCode As String, ByVal SerialNo As String)
        Dim smtp As New SmtpClient
        Try
            With smtp
                .Credentials = New System.Net.NetworkCredential("YOUR_SMTP_USER", "YOUR_SMTP_PASSWORD")
                .Port = 587
                .Host = "smtp.gmail.com"
                .EnableSsl = True
            End With
            Dim Sendermsg As New System.Net.Mail.MailMessage
            Sendermsg.From = New System.Net.Mail.MailAddress("info@vendor.example", "Eltevia Registration")
            Sendermsg.To.Add("sales@vendor.example")
            Sendermsg.CC.Add("owner@vendor.example")
            ' The subject and body carry the application's ProductName and the current local time.
            Sendermsg.Subject = "New Client Registration for " & Application.ProductName & " : " & MemberCode & "  (" & Date.Now.ToString("dd-MMM-yyyy hh:mm") & ")"
            Sendermsg.Body = "Dear Sir/Madam," & vbCrLf & vbCrLf & vbCrLf & "New Client Registration for the Software : " & Application.ProductName & vbCrLf & vbCrLf & "Vender Code : " & MemberCode & vbCrLf & "SerialNo : " & SerialNo & vbCrLf & vbCrLf & vbCrLf & "Many Thanks" & vbCrLf & vbCrLf & CompanyDetails.CompanyName & vbCrLf & Date.Now.ToString("dd-MMM-yyyy hh:mm")
            smtp.Send(Sendermsg)
            smtp = Nothing
        Catch ex As Exception
            ' A bare Throw rethrows the send failure with its original stack trace to the caller.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the file in append mode, so each call adds one more encrypted line to
    ''' StartupPath\aModuleName.inf and never overwrites the file. CheckRegistrationOnWeb deletes
    ''' this same file when the server has no access row.
    ''' </summary>
    Public Sub WriteSerialNoCodeActivationCode(ByVal Registration_ActivationCode As String)
        Try
            Using objFS As New StreamWriter(Application.StartupPath & "\" & aModuleName & ".inf", True)
                objFS.WriteLine(EncryptText(Registration_ActivationCode))
                Call objFS.Close()
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' ExpiryDate holds the decrypted toDate and SignupDate holds the server's date.
    ''' CheckRegistrationOnWeb compares the two with CDate.
    ''' </summary>
    Public Structure sRegistryDetails
        Dim Serialno As String
        Dim ActivationNo As String
        Dim Version As String
        Dim SignupDate As String
        Dim ExpiryDate As String
        Dim CompanyName As String
        Dim ContactPerson As String
    End Structure
    ''' <summary>
    ''' MemberCode, SerialNo and ActNo must be set before the checks in RegistrationOnWeb, which use
    ''' them as lookup keys and match values.
    ''' </summary>
    Public Structure sCompDetails
        Public ID As Integer
        Public NACHCode As String
        Public IFSCCODE As String
        Public IsActive As Integer
        Public ServerDate As String
        Public PdfID As Integer
        Public CompanyName As String
        Public Address As String
        Public ContactNo As String
        Public ColorCode As String
        Public MemberCodeID As Integer
        Public MemberCode As String
        Public VendoreAccessID As Integer
        Public PdfBalance As Integer
        Public PdfRecharge As Integer
        Public ActNo As String
        Public SerialNo As String

    End Structure
End Module
