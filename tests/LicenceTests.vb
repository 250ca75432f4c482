Imports System.Data.SqlClient
Imports System.IO
Imports prjNseindaCorpAnnoun
Imports Xunit

Public Class LicenceTests

    <Fact>
    Public Sub CheckRegistrationOnWebThrowsWhenTheLicenceDatabaseRefuses()
        ' Passes only if a SqlException escapes, so CheckRegistrationOnWeb must not swallow
        ' database errors.
        Assert.Throws(Of SqlException)(Sub() Call New RegistrationOnWeb().CheckRegistrationOnWeb())
    End Sub

    <Fact>
    Public Sub WrongActivationKeyIsRefused()
        ' A dashless, upper-cased GUID gives a 32-character hex serial, like the ones the
        ' registration screen makes.
        Dim serial As String = Guid.NewGuid.ToString.Replace("-", "").ToUpper
        ' This call omits the member code that the registration form passes as a third argument.
        Assert.False(New RegistrationOnWeb().CheckActivationEquality(serial, "0000000000000000"))
    End Sub

    <Fact>
    Public Sub KeyCheckReadsTheMD5DigestAsHex()
        ' Pins both the digest and the uppercase X2 encoding.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", New CMD5Cls().MD5("abc"))
    End Sub

    <Fact>
    Public Sub SerialAndDateComeBackThroughEncryptAndDecrypt()
        For Each plain As String In {"3F2504E04F8941D39A0C0305E82C3301", "14-Dec-2026"}
            Dim cipher As String = RegistrationMod.EncryptText(plain)
            ' Guards against a round trip that passes only because the text was left unchanged.
            Assert.NotEqual(plain, cipher)
            Assert.Equal(plain, RegistrationMod.DecryptText(cipher))
        Next
    End Sub

    <Fact>
    Public Sub RegistrationScreenWritesANewEncryptedSerialAndShowsIt()
        ' aModuleName names the .inf file the screen writes beside the application.
        RegistrationMod.aModuleName = "LicenceTests"
        Dim infPath As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "LicenceTests.inf")
        ' Deleting first ensures the file read below is the one the screen writes on Show.
        File.Delete(infPath)
        Try
            Using screen As New fRegistrationOnWeb
                screen.Show()
                Dim lines As String() = File.ReadAllLines(infPath)
                Assert.Single(lines)
                ' The file holds the encrypted serial, and the screen shows that encrypted form.
                Assert.Equal(lines(0), screen.txtSerialNo.Text)
                ' Decrypted, it is 32 characters, the length of a dashless GUID.
                Assert.Equal(32, RegistrationMod.DecryptText(lines(0)).Length)
            End Using
        Finally
            File.Delete(infPath)
        End Try
    End Sub
End Class
