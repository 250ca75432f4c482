''' <summary>
''' Registers this installation online. Loading the form builds a serial from a GUID, records the
''' plain serial through WriteSerialNoCodeActivationCode and displays only its encrypted form.
''' Register passes the trimmed inputs and that encrypted serial to
''' ElteviaDataLayer.AddSoftwareVendor, then disposes the form.
''' </summary>
Public Class fRegistrationOnWeb
    Private Sub fRegistrationOnWeb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblStatus.Text = String.Empty
        txtMemberCode.Focus()
        Try
            ' A GUID without dashes gives 32 uppercase hex characters.
            gSerialno = Guid.NewGuid.ToString.Replace("-", "").ToUpper
            Call WriteSerialNoCodeActivationCode(gSerialno)
            gSerialno = EncryptText(gSerialno)
            txtSerialNo.Text = gSerialno
        Catch ex As Exception
            ' After showing the error, End terminates the whole application.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            End
        End Try
    End Sub
    Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click
        Try
            Dim objDatLayr As New ElteviaDataLayer
            lblStatus.Text = "Registering ..."
            CompanyDetails.CompanyName = txtCompanyName.Text.Trim
            objDatLayr.AddSoftwareVendor(txtMemberCode.Text.Trim, txtCompanyName.Text.Trim, txtContactName.Text.Trim, txtSerialNo.Text.Trim)
            MsgBox("Registered Successfully" + vbNewLine + vbNewLine + "Please contact " + Application.CompanyName + vbNewLine + vbNewLine + _
              "Send your Registration Code:  " + txtMemberCode.Text.Trim + " for Activation", MsgBoxStyle.Information)
            lblStatus.Text = "Done"
            ' Runs only when registration did not throw; on error the form stays open for another
            ' attempt.
            Me.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
