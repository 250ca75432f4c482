Imports Microsoft.Win32

Public Class fRegistration
    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        Try
            Dim objReg As New RegistrationOnWeb
            ' Both boxes hold encrypted text, which is decrypted only for the check; the encrypted
            ' forms are what get stored.
            If objReg.CheckActivationEquality(DecryptText(txtSerialNo.Text), DecryptText(txtActivationCode.Text), CompanyDetails.MemberCode) Then
                ' sREG_COMP is appended right after the root name, so it needs its own leading
                ' backslash for a valid key path.
                Registry.SetValue("HKEY_CURRENT_USER" & sREG_COMP & "\Version", "Serialno", txtSerialNo.Text)
                Registry.SetValue("HKEY_CURRENT_USER" & sREG_COMP & "\Version", "ActNo", txtActivationCode.Text)
                Me.Close()
            Else
                MsgBox("Incorrect Activation Code", vbCritical)
                ' Only the code is cleared, so the user retypes it against the same serial.
                txtActivationCode.Text = String.Empty
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
